''' <summary>
''' Holds the input and solver data for a valve junction with three pipes. Its percent open picks,
''' by interpolation in a four-series table, a flow coefficient for each of the two split pipes; the
''' class also keeps transient, event, sizing and display settings. Input arrives from the edit grid
''' (FillJctTypeGrid, then CopyJctTypeDataFromGrid), from ChangeJctSpecificParams or from
''' ParseJctTypeData, and BuildJctTypeData writes the fields in the order ParseJctTypeData reads
''' them back. When the grid or API path changes percent open or the table, CvKv1 and CvKv2 are
''' re-interpolated, which also refreshes Cv1Solver and Cv2Solver, and the grid copy and the parser
''' then derive the parent junction's special condition from those coefficients.
''' SetupInitialSolverData copies the user values into the Steady and Solver fields before a run,
''' and the numeric IDs of jctthreewayvalvelistItems are shared by grid rows, popup lines and model
''' display parameters.
''' </summary>
Friend Class ThreeWayValve

    ''' <summary>
    ''' Coefficient form, read through LossType: the grid, popup and display code show 0 as "Cv" and
    ''' 7 as "Kv". SetupInitialSolverData treats 0 as Cv input and every other value as Kv input.
    ''' </summary>
    Private mvarLossType As Integer
    '-----------------------------------------------------------
    'Pct Open Information
    '-----------------------------------------------------------
    Public PctOpen As Single '"Percent Open" value
    ''' <summary>
    ''' AddOpenPct fills the series in this order: 1 is the pipe #1 coefficient, 2 its area, 3 the
    ''' pipe #2 coefficient and 4 its area. That is why CvKv1 and CvKv2 are always interpolated from
    ''' columns 1 and 3.
    ''' </summary>
    Private mvarOpenPctInfo As RawDataSet 'data where open PCT is x-values, Pipe 1 CV/KV Pipe 2 Cv/Kv and two areas are data series
    ''' <summary>
    ''' Split pipe #1 coefficient in the form LossType selects. InitializeJctType sets it to -1,
    ''' which the display code treats as unspecified, while UpdateSpecCond reads 0 as that pipe
    ''' being closed. Assign it through CvKv1 so that Cv1Solver follows.
    ''' </summary>
    Private mvarCvKv1 As Single
    ''' <summary>
    ''' Split pipe #2 coefficient, with the same -1 and 0 meanings as mvarCvKv1; assign it through
    ''' CvKv2 so that Cv2Solver follows.
    ''' </summary>
    Private mvarCvKv2 As Single
    '-----------------------------------------------------------
    'Loss Multiplier Information
    '-----------------------------------------------------------
    Private mvarLossMultipliers As RawDataSet 'data where Increase Diam. is x-values and the resulting loss multipliers are a single data series
    '-----------------------------------------------------------
    'Transient Data
    '-----------------------------------------------------------
    Private mvarTransientData() As RawDataSet 'Time, Open Pct
    ''' <summary>
    ''' SteadyTransientConsistent treats 1 as relative data, whose value at the initial time must be
    ''' exactly 100. The display code prints "Yes" (absolute data) only for 0.
    ''' </summary>
    Public PctDependentValues As Integer '0=PctOpen absolute form, 1=PctOpen relative
    ''' <summary>
    ''' Any value other than 0 makes SteadyTransientConsistent skip its checks. A value of 1 or more
    ''' makes SetupInitialSolverData clear TransientExists.
    ''' </summary>
    Private mvarTransientSpecialCondition As Integer '0=None, 1=Ignore transient, 2=Infinite Pipe, -1=N/A
    ''' <summary>
    ''' Stored as Integer but exposed through the Boolean RepeatTransient property, and Visual Basic
    ''' converts True to -1 on assignment. Setting the property therefore keeps the -1 convention
    ''' that GetTransientTextData tests with "= -1".
    ''' </summary>
    Private mvarRepeatTransient() As Integer '-1=Repeat this data at ends, 0=no repeat
    ''' <summary>
    ''' The displays use 0 for start time, 1 for a single event, 2 for cyclic dual events and 3 for
    ''' sequential dual events. Values of 2 and above bring in the second event and the second
    ''' transient data set.
    ''' </summary>
    Public AbsoluteTime As Integer    '0=use time from start of simulation, >0 use defined events
    '-----------------------------------------------------------
    'Event Data
    '-----------------------------------------------------------
    Private mvarEventParameter() As Integer
    ''' <summary>
    ''' Like every Event array, this one has slots 0 and 1 (first and second event), sized in New. A
    ''' negative EventParameter marks that event as undefined. When EventParameter is 31, this
    ''' operator is instead a multi-condition number, looked up as "M" plus three digits.
    ''' </summary>
    Private mvarEventOperator() As Integer
    Private mvarEventValue() As Single
    Private mvarEventValueUnits() As String
    Private mvarEventFirstLocation() As Integer   '0=location is Junction or last 0 index in PipeObjIndex()
    '                                             '1=first val in PipeObjIndex()
    '                                             '2=second val in PipeObjIndex()
    Private mvarEventFirstObject() As Integer
    Private mvarEventSecondLocation() As Integer
    Private mvarEventSecondObject() As Integer
    '-----------------------------------------------------------
    'Constraint Data
    '-----------------------------------------------------------
    Private mvarOptimizeFlag As Integer
    ''' <summary>
    ''' Count of names in mvarConstraintName, which is 1-based: slot 0 is unused and the array is
    ''' redimensioned to exactly this upper bound on every add or remove.
    ''' </summary>
    Private mvarNumConstraints As Integer
    Private mvarConstraintName() As String
    ''' <summary>
    ''' Cost library description. InitializeJctType sets it to "NA"; BuildJctTypeData writes it
    ''' through RemoveFluidComma and ParseJctTypeData reads it back through AddFluidComma.
    ''' </summary>
    Public JctCostDBDesc As String
    '-----------------------------------------------------------
    'Model Display Parameters
    '-----------------------------------------------------------
    Private mvarNumMDParameters As Integer 'number of defined Model Display Parameters
    ''' <summary>
    ''' 1-based list whose order is the display order; slot 0 is unused. MDParamIndex searches it
    ''' and SetJctTypeMDParam grows or shrinks it.
    ''' </summary>
    Private mvarMDParameters() As Integer 'Array of Model Display parameter IDs
    ''' <summary>
    ''' Filled by MakeTempJctTypeMDSettings and replayed by ResetJctTypeMDToTempSettings; set to
    ''' Nothing when the snapshot is discarded or the object terminates.
    ''' </summary>
    Private mvarMDStore As DynamicArray 'used to temporarily store Model display parameter IDs when switching to/from custom junction types
    '-----------------------------------------------------------
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasCostData As Boolean
    Public JctHasConstraints As Boolean
    Public JctTypeName As String
    ''' <summary>
    ''' Set to 8 at construction; BuildJctTypeScenarioData uses it as both data versions when no
    ''' scenario application number is given.
    ''' </summary>
    Public JctTypeVerNum As Integer
    Public ValveTypeSupportsOpenPct As Boolean

    Public JctSupportsSpecialCondition As Boolean
    Public JctHasEvents As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctDirectionalType As Boolean
    Public JctSupportsReferencePressure As Boolean
    ''' <summary>
    ''' Index into JctObj. UpdateSpecCond does nothing while it is 0, and the
    ''' TransientSpecialCondition setter mirrors its value only when it is positive.
    ''' </summary>
    Public ParentJctIndex As Integer
    ''' <summary>
    ''' JctConnectionsOK resynchronises this to the parent's actual pipe count on each check.
    ''' </summary>
    Public NumJctTypePipes As Integer
    ''' <summary>
    ''' Set to 3 at construction and handed back to callers by InitializeJctType.
    ''' </summary>
    Private mvarMaxNumPipes As Integer 'Maximum Number of pipes allowed in this Junction Type
    ''' <summary>
    ''' FillJctTypePopUp sets this to the index of the last line it filled, because the array it
    ''' returns has 41 slots regardless of use.
    ''' </summary>
    Public NumJctTypePopUpLines As Integer 'Number of Lines returned in Mouse over popup
    ''' <summary>
    ''' Written by TransferSolverValuesToUser before a solver percent is shown, and copied back into
    ''' PctOpen when that method is called with ResetFlag.
    ''' </summary>
    Private mvarStoredPctOpen As Single 'used to store the Open Pct. while a solver value is shown

    ''' <summary>
    ''' Number of entries in the parallel arrays mvarPropDefString (label) and mvarPropDefStatus (1
    ''' defined, 0 undefined). GetPropertyDefinedString(-2) resets it to 0 with room for ten
    ''' entries.
    ''' </summary>
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    '----------------------------------------------------------------------------------------------------
    'STEADY SOLVER VARIABLES
    '----------------------------------------------------------------------------------------------------
    Public TransientExists As Boolean           'set if there is at least one change in loss parameter during the transient

    ''' <summary>
    ''' SteadyCV1/2 and SteadyKV1/2 hold both forms of each split pipe coefficient.
    ''' SetupInitialSolverData converts them from the user value once and zeroes them for closed
    ''' branches.
    ''' </summary>
    Public SteadyCV1 As Single
    Public SteadyCV2 As Single
    Public SteadyKV1 As Single
    Public SteadyKV2 As Single
    ''' <summary>
    ''' SetupInitialSolverData sets SteadyK1 and SteadyK2 to -1 when the matching branch coefficient
    ''' is zero, that is, when the branch is closed.
    ''' </summary>
    Public SteadyK1 As Single
    Public SteadyK2 As Single
    '-------------------------------------------------------------
    Public PctOpenSolver As Single
    Public Cv1Solver As Single
    Public Cv2Solver As Single
    Public Kv1Solver As Single
    Public Kv2Solver As Single
    '-------------------------------------------------------------
    Public K1Solver As Single
    Public K2Solver As Single
    '----------------------------------------------------------------------------------------------------
    'TRANSIENT SOLVER VARIABLES
    '----------------------------------------------------------------------------------------------------
    Public StartIndex As Integer            'where to start searching for last interval

    ''' <summary>
    ''' Running flow totals for the two split pipes, kept as volume and mass pairs; no method of
    ''' this class writes them.
    ''' </summary>
    Public OutputVolFlowAcc1 As Single      'Integrated vol flow
    Public OutputMassFlowAcc1 As Single      'Integrated mass flow
    Public OutputVolFlowAcc2 As Single      'Integrated vol flow
    Public OutputMassFlowAcc2 As Single      'Integrated mass flow
    '-------------------------------------------------------------
    Private mvarEventFirstObjectIndex() As Integer
    Private mvarEventSecondObjectIndex() As Integer
    ''' <summary>
    ''' Scenario name per data group, indexes 0 to 17; SetDataOrigin maps scenario slot numbers onto
    ''' indexes 2 to 17.
    ''' </summary>
    Private mvarDataOrigin() As String
    Private mvarDataOriginDisplay() As String
    '---------------------------------------------------------------------------------
    Private Enum jctthreewayvalvelistItems
        ''' <summary>
        ''' These IDs are reused as grid RowData, popup ParameterType and model display IDs.
        ''' FillJctTypeGrid, FillJctTypeMDGrid, GetMDParameterValue and LoadJctTypeMDHeader use the
        ''' literal numbers 101 to 118 rather than the names, so renumbering a member breaks those
        ''' matches.
        ''' </summary>
        jctthreewayvalvelistSpecialCondition = 101

        jctthreewayvalvelistOpenPct = 102
        jctthreewayvalvelistOpenPctInfo = 103
        jctthreewayvalvelistCv1Value = 104
        jctthreewayvalvelistCv2Value = 105
        jctthreewayvalvelistOptFlag = 106
        jctthreewayvalvelistOptConstraint = 107
        jctthreewayvalvelistLossMultipliers = 108
        jctthreewayvalvelistCostDBDesc = 109

        jctthreewayvalvelistFirstTransientData = 110
        jctthreewayvalvelistSecondTransientData = 111
        jctthreewayvalvelistPctValues = 112
        jctthreewayvalvelistTransientSpecialCondition = 113
        jctthreewayvalvelistRepeatTransient = 114
        jctthreewayvalvelistAbsoluteTime = 115
        jctthreewayvalvelistFirstEvent = 116
        jctthreewayvalvelistSecondEvent = 117
        jctthreewayvalvelistLossType = 118
    End Enum
    '---------------------------------------------------------------------------------
    Private lossMultDiamUnitFactor As Single
    ''' <summary>
    ''' LossMultiplierValue returns this only while automated sizing is in use and the value is
    ''' positive. ClearAllLossMultipliers and InitializeJctType reset it to 1.
    ''' </summary>
    Private mvarLossMultiplierValue As Single 'value specified at initial analysis/design
    '---------------------------------------------------------------------------------
    Private LoadFlag As Boolean
    ''' <summary>
    ''' Copies from SourceJct's valve only the values whose grid row has its column-1 box checked.
    ''' It dispatches on the row's RowData, which holds the list IDs FillJctTypeGrid wrote. Table
    ''' and transient rows clear the local data set before copying, so old points cannot mix with
    ''' new ones. Coefficient values are never copied directly; they are re-derived from the copied
    ''' percent and table afterwards.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        Dim CopyOKFlag As Boolean = False
        ' Saving the previous flag lets this run inside another load without ending that load's
        ' LoadFlag state early.
        Dim PrevLoadFlag As Boolean = LoadFlag
        LoadFlag = True

        ' Set by either the percent row or the table row, because a change to either one
        ' invalidates the interpolated coefficients.
        Dim ChangeOpenPct As Boolean
        '--------------------------------------------------------------
        With SourceJct.JThreeWayValve
            ' RowData(i) is compared against the enum values, so each row must carry the same
            ' number FillJctTypeGrid gave it.
            For i = 0 To GEGrid.Rows - 1
                If GEGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    Select Case GEGrid.RowData(i)
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistLossType
                            LossType = .LossType
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistOpenPct
                            PctOpen = .PctOpen
                            ChangeOpenPct = True
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistOpenPctInfo
                            ' Clearing first resets the table to four empty series with "None"
                            ' units, so CopyMeFrom starts from the layout AddOpenPct expects.
                            ClearAllOpenPctData(False)
                            mvarOpenPctInfo.CopyMeFrom(.OpenPctInfo)
                            ChangeOpenPct = True
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistLossMultipliers
                            ClearAllLossMultipliers(False)
                            mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                            ' The copied table may carry different diameter units, so the
                            ' feet-to-table factor is recomputed straight after the copy.
                            SetLossMultDiamUnitFactor()
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistOptFlag
                            OptimizeFlag = .OptimizeFlag
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistFirstTransientData
                            Call ClearAllTransientData(0, False)
                            Call TransientData(0).CopyMeFrom(.TransientData(0))
                            ' The percent form travels with either transient table, because it
                            ' decides whether the table values are absolute or relative to steady
                            ' state.
                            PctDependentValues = .PctDependentValues
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistSecondTransientData
                            Call ClearAllTransientData(1, False)
                            Call TransientData(1).CopyMeFrom(.TransientData(1))
                            PctDependentValues = .PctDependentValues
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistTransientSpecialCondition
                            TransientSpecialCondition = .TransientSpecialCondition
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistRepeatTransient
                            ' One "Repeat Transient" grid row stands for both data sets, so both
                            ' flags are copied together.
                            RepeatTransient(0) = .RepeatTransient(0)
                            RepeatTransient(1) = .RepeatTransient(1)
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistAbsoluteTime
                            AbsoluteTime = .AbsoluteTime
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistFirstEvent
                            ' A checked event row copies all eight fields of that event slot as a
                            ' unit, so location, object and units stay consistent with the
                            ' parameter.
                            EventParameter(0) = .EventParameter(0)
                            EventOperator(0) = .EventOperator(0)
                            EventValue(0) = .EventValue(0)
                            EventValueUnits(0) = .EventValueUnits(0)
                            EventFirstLocation(0) = .EventFirstLocation(0)
                            EventFirstObject(0) = .EventFirstObject(0)
                            EventSecondLocation(0) = .EventSecondLocation(0)
                            EventSecondObject(0) = .EventSecondObject(0)
                        Case jctthreewayvalvelistItems.jctthreewayvalvelistSecondEvent
                            EventParameter(1) = .EventParameter(1)
                            EventOperator(1) = .EventOperator(1)
                            EventValue(1) = .EventValue(1)
                            EventValueUnits(1) = .EventValueUnits(1)
                            EventFirstLocation(1) = .EventFirstLocation(1)
                            EventFirstObject(1) = .EventFirstObject(1)
                            EventSecondLocation(1) = .EventSecondLocation(1)
                            EventSecondObject(1) = .EventSecondObject(1)
                    End Select
                End If
            Next i
        End With
        ' Cleared before the recompute below and then set back to the caller's saved value.
        LoadFlag = False
        '--------------------------------------------------------------
        If ChangeOpenPct And PctOpen >= 0 And mvarOpenPctInfo.NumDataPoints > 0 Then
            CvKv1 = OpenPctInfo.GetInterpolatedValue(PctOpen, 1, True, False, 0)
            CvKv2 = OpenPctInfo.GetInterpolatedValue(PctOpen, 3, True, False, 0)
        End If
        ' Runs after the coefficients are final, so a coefficient interpolated to zero closes that
        ' branch on the parent junction.
        Call UpdateSpecCond()
        LoadFlag = PrevLoadFlag
        Return CopyOKFlag
    End Function
    '---------------------------------------------------------------------------------
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon)
        If EXE_Mode Then On Error Resume Next
        Dim UnspecString As String
        Dim Row As Integer
        Dim AddFlag As Boolean
        Dim SepString As String
        '---------------------------------------------------------------------------------
        If Not DecimalSymbol = GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            SepString = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            SepString = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        UnspecString = "Unspecified"
        '----------------------------------
        With GEGrid
            'see if we need to remove Inlet Elevation/Outlet Elevation rows inherited from JctType Unknown
            For Row = 0 To .Rows - 1
                ' Rows inherited from the generic junction layout are adjusted by their column-3
                ' label: "Inlet Elevation" becomes "Elevation" and "Outlet Elevation" is removed,
                ' since this type shows a single elevation.
                Select Case .TextMatrix(Row, 3)
                    Case "Inlet Elevation"
                        .TextMatrix(Row, 3) = "Elevation"
                    Case "Outlet Elevation"
                        .RemoveItem(Row)
                End Select
            Next Row
        End With
        '-------------------------------------
        AddFlag = AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0, False, False)
        ' Only loss types 0 and 7 produce a Loss Model row; any other value adds no row under the
        ' header.
        Select Case LossType
            Case 0
                AddFlag = AddCheckBoxGridRow(GEGrid, "Loss Model", "Cv", 0, 118, "", False, "")
            Case 7
                AddFlag = AddCheckBoxGridRow(GEGrid, "Loss Model", "Kv", 0, 118, "", False, "")
        End Select
        '-------------------------------------

        If PctOpen >= 0 Then
            ' The -1 set by InitializeJctType, or any other negative value, is shown as
            ' "Unspecified" instead.
            AddFlag = AddCheckBoxGridRow(GEGrid, "Actual Percent Open", ToSTR(PctOpen), 0, 102, "", False, "")
        Else
            AddFlag = AddCheckBoxGridRow(GEGrid, "Actual Percent Open", UnspecString, 0, 102, "", False, "")
        End If

        '-------------------------------------
        AddFlag = AddCheckBoxGridRow(GEGrid, "Open Percentage Data", "Apply New Table", 0, 103, "", False, "")
        '-------------------------------------
        If XTSEnabled Then
            ' Every transient row below sits behind XTSEnabled, so without it none of the IDs 110
            ' to 117 can be checked or copied.
            AddFlag = AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)

            ' A negative EventParameter (the -1 default) is shown as "Undefined"; otherwise
            ' GetEventText supplies the label.
            If mvarEventParameter(0) < 0 Then
                AddFlag = AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 116, "", False, "")
            Else
                AddFlag = AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, 116, "", False, "")
            End If

            If mvarEventParameter(1) < 0 Then
                AddFlag = AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 117, "", False, "")
            Else
                AddFlag = AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, 117, "", False, "")
            End If

            ' Only codes 0 to 3 have labels; any other AbsoluteTime value adds no Transient
            ' Initiation row.
            Select Case AbsoluteTime
                Case 0
                    AddFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 115, "", False, "")
                Case 1
                    AddFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 115, "", False, "")
                Case 2
                    AddFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 115, "", False, "")
                Case 3
                    AddFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 115, "", False, "")
            End Select

            ' A set counts as present only when YDataVaries(1) reports changing Y data, so a table
            ' holding one constant value still shows "None".
            If mvarTransientData(0).YDataVaries(1) Then
                AddFlag = AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 110, "", False, "")
            Else
                AddFlag = AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 110, "", False, "")
            End If

            If mvarTransientData(1).YDataVaries(1) Then
                AddFlag = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 111, "", False, "")
            Else
                AddFlag = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 111, "", False, "")
            End If

            ' The two flags are Integers combined with Or, so a nonzero value in either one, such
            ' as -1, shows "Yes".
            If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                AddFlag = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 114, "", False, "")
            Else
                AddFlag = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 114, "", False, "")
            End If

            '----------------------------------------------------------
            Select Case TransientSpecialCondition
                ' Only codes 0 and 1 get a row here; 2 (infinite pipe) and -1 (not applicable) add
                ' none.
                Case 0
                    AddFlag = AddCheckBoxGridRow(GEGrid, "No Transient Special Condition", "None", 0, 113, "", False, "")
                Case 1
                    AddFlag = AddCheckBoxGridRow(GEGrid, "Ignore Transient Data", "Ignore Transient Data", 0, 113, "", False, "")
            End Select
        End If
        '-------------------------------------
        AddFlag = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
        ' The shared junction rows are inserted between the Optional header and the special
        ' condition row, so the special condition is the last optional row.
        Call Parent.FillEditGridJctCommon(GEGrid, Parent, False)
        ' Codes 0, 1, 3 and 4 are the ones shown; 3 and 4 close one split pipe and 1 closes all
        ' pipes, matching what UpdateSpecCond derives from zero coefficients.
        Select Case Parent.SpecialCondition
            Case 0
                AddFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101, "", False, "")
            Case 3
                AddFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "Split Pipe #1 Closed", 0, 101, "", False, "")
            Case 4
                AddFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "Split Pipe #2 Closed", 0, 101, "", False, "")
            Case 1
                AddFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "All Pipes Closed", 0, 101, "", False, "")
        End Select
        '-------------------------------------
        If ShowFullCostInfo() Then
            ' The Cost Report row reads "Included" only for OptimizeFlag 2; every other flag value
            ' is shown as "Not Included".
            AddFlag = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case mvarOptimizeFlag
                Case 2
                    AddFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 106, "", False, "")
                Case Else
                    AddFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 106, "", False, "")
            End Select
        End If
    End Function
    ''' <summary>
    ''' Linear search through the 1-based name list that returns True on the first exact match. The
    ''' match index is written to ConstraintIndex, which is left unchanged when nothing matches.
    ''' </summary>
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer
        FindConstraint = False
        For Index = 1 To mvarNumConstraints
            If mvarConstraintName(Index) = ConstraintName Then
                FindConstraint = True
                ConstraintIndex = Index
                Exit For
            End If
        Next Index
    End Function
    ''' <summary>
    ''' Removes the name at the 1-based ConstraintIndex, which the caller normally obtains from
    ''' FindConstraint. Later names each move down one slot, then the count drops and the array
    ''' shrinks to the new bound.
    ''' </summary>
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer

        ' Example: names A, B, C with index 2. The loop copies C into slot 2 and leaves Index at
        ' 3, slot 3 is blanked, and the count becomes 2, leaving A, C.
        If ConstraintIndex < mvarNumConstraints Then
            For Index = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(Index) = mvarConstraintName(Index + 1)
            Next Index
        End If
        mvarConstraintName(Index) = ""
        mvarNumConstraints = mvarNumConstraints - 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
    End Function


    ''' <summary>
    ''' Reverse lookup of the open-percent table: it finds the percent that gives LocalCV in series
    ''' YColumn (1 for pipe #1, 3 for pipe #2). Points whose coefficient or percent is not above
    ''' GetSpecialOutputFlags(0, True) are left out. The remaining points are bracketed and the
    ''' result comes from Interpolate_Y; every failure returns GetSpecialOutputFlags(3, False) as a
    ''' no-result flag.
    ''' </summary>
    Public Function GetOpenPctFromCV(ByRef LocalCV As Single, Optional ByRef YColumn As Integer = 1) As Single
        If EXE_Mode Then On Error Resume Next
        Dim LocalArrayCV() As Single, NumPoints As Integer, LoopIndex As Integer
        Dim LocalArrayOpenPct() As Single, Low1 As Integer, High1 As Integer
        '----------------------------------------------------------------------------
        If mvarOpenPctInfo.NumDataPoints < 2 Then
            ' At least two table points are needed to form an interpolation interval.
            GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
            Exit Function
        End If
        ' A coefficient below the same lower bound used to filter table points cannot be matched,
        ' so the flag is returned.
        If LocalCV < GetSpecialOutputFlags(0, True) Then
            GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
            Exit Function
        End If
        '---------------------------
        With mvarOpenPctInfo
            ' The local arrays are 1-based and packed: NumPoints counts only accepted points, so
            ' gaps left by filtered rows disappear.
            NumPoints = 0
            ReDim LocalArrayCV(.NumDataPoints)
            ReDim LocalArrayOpenPct(.NumDataPoints)
            For LoopIndex = 1 To .NumDataPoints
                ' Both the coefficient and the percent must pass the bound, so a 0% row with a
                ' zero coefficient, or any unset row, is dropped.
                If .YValue(LoopIndex, YColumn) > GetSpecialOutputFlags(0, True) And .XValue(LoopIndex) > GetSpecialOutputFlags(0, True) Then
                    NumPoints = NumPoints + 1
                    LocalArrayCV(NumPoints) = .YValue(LoopIndex, YColumn)
                    LocalArrayOpenPct(NumPoints) = .XValue(LoopIndex)
                End If
            Next LoopIndex
        End With
        '-------------------------------------------------------------------------
        If NumPoints < 2 Then
            ' Filtering can leave fewer than the two points needed for an interval.
            GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
            Exit Function
        End If
        ' search for closest data point
        If NearRealNumbers(LocalCV, LocalArrayCV(1), 0.99999) Then
            GetOpenPctFromCV = LocalArrayOpenPct(1)
            Exit Function
        End If
        If NearRealNumbers(LocalCV, LocalArrayCV(NumPoints), 0.99999) Then
            GetOpenPctFromCV = LocalArrayOpenPct(NumPoints)
            Exit Function
        End If
        '---------------------------

        If LocalArrayCV(1) <= LocalArrayCV(NumPoints) Then
            If LocalCV < LocalArrayCV(1) Then
                Low1 = 1 : High1 = 2
            ElseIf LocalCV > LocalArrayCV(NumPoints) Then
                Low1 = NumPoints - 1
                High1 = NumPoints
            Else
                Low1 = -1
                ' Finds the first point whose coefficient exceeds LocalCV. Example: coefficients
                ' 5, 20, 40 at 10, 50, 100 percent with LocalCV 30: index 2 (20) fails, index 3
                ' (40) matches, so the bracket is points 2 and 3.
                For LoopIndex = 2 To NumPoints
                    If LocalCV < LocalArrayCV(LoopIndex) Then
                        Low1 = LoopIndex - 1
                        High1 = LoopIndex
                        Exit For
                    End If
                Next LoopIndex
            End If
        Else
            ' Descending tables search downward from the next-to-last point. Example: coefficients
            ' 40, 20, 5 with LocalCV 30: index 2 (20) fails, index 1 (40) matches, so Low1 = 1 and
            ' High1 = 2.
            If LocalCV < LocalArrayCV(NumPoints) Then
                Low1 = NumPoints - 1
                High1 = NumPoints
            ElseIf LocalCV > LocalArrayCV(1) Then
                Low1 = 1
                High1 = 2
            Else
                Low1 = -1
                For LoopIndex = NumPoints - 1 To 1 Step -1
                    If LocalCV < LocalArrayCV(LoopIndex) Then
                        Low1 = LoopIndex
                        High1 = LoopIndex + 1
                        Exit For
                    End If
                Next LoopIndex
            End If
        End If

        ' Low1 stays -1 only when the in-range search found no bracketing point.
        If Low1 < 1 Then
            GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
        Else
            ' Interpolate_Y takes LocalCV, the two bracketing coefficients and their two percents;
            ' for the ascending example those are 20 and 40 with 50 and 100.
            GetOpenPctFromCV = Interpolate_Y(LocalCV, LocalArrayCV(Low1), LocalArrayCV(High1), LocalArrayOpenPct(Low1), LocalArrayOpenPct(High1))
        End If
    End Function


    ''' <summary>
    ''' Maps a coefficient in series YColumn1 to the value in series YColumn2 of the same row. With
    ''' the defaults that is the pipe #1 coefficient (column 1) to the pipe #1 area (column 2). It
    ''' follows the same flag, filter and end-point rules as GetOpenPctFromCV, but it turns a
    ''' descending table into an ascending one so that a single upward search is enough.
    ''' </summary>
    Public Function GetAreaFromCV(ByRef LocalCV As Single, Optional ByRef YColumn1 As Integer = 1, Optional ByRef YColumn2 As Integer = 2) As Single
        If EXE_Mode Then On Error Resume Next
        Dim LocalArrayCV() As Single, NumPoints As Integer, LoopIndex As Integer
        Dim LocalArrayAreas() As Single, Low1 As Integer, High1 As Integer
        '----------------------------------------------------------------------------
        If mvarOpenPctInfo.NumDataPoints < 2 Then
            GetAreaFromCV = GetSpecialOutputFlags(3, False)
            Exit Function
        End If

        ' Coefficients below the GetSpecialOutputFlags(0, True) bound cannot be matched.
        If LocalCV < GetSpecialOutputFlags(0, True) Then
            GetAreaFromCV = GetSpecialOutputFlags(3, False)
            Exit Function
        End If
        '---------------------------
        With mvarOpenPctInfo
            NumPoints = 0
            ReDim LocalArrayCV(.NumDataPoints)
            ReDim LocalArrayAreas(.NumDataPoints)
            For LoopIndex = 1 To .NumDataPoints
                ' Unlike GetOpenPctFromCV, the filter tests the two Y series and not the percent,
                ' so a row with a valid coefficient and area is kept even at 0%.
                If .YValue(LoopIndex, YColumn1) > GetSpecialOutputFlags(0, True) And .YValue(LoopIndex, YColumn2) > GetSpecialOutputFlags(0, True) Then
                    NumPoints = NumPoints + 1
                    LocalArrayCV(NumPoints) = .YValue(LoopIndex, YColumn1)
                    LocalArrayAreas(NumPoints) = .YValue(LoopIndex, YColumn2)
                End If
            Next LoopIndex
        End With

        '---------------------------
        If NumPoints < 2 Then
            GetAreaFromCV = GetSpecialOutputFlags(3, False)
            Exit Function
        End If
        ' search for closest data point
        If NearRealNumbers(LocalCV, LocalArrayCV(1), 0.99999) Then
            GetAreaFromCV = LocalArrayAreas(1)
            Exit Function
        End If
        If NearRealNumbers(LocalCV, LocalArrayCV(NumPoints), 0.99999) Then
            GetAreaFromCV = LocalArrayAreas(NumPoints)
            Exit Function
        End If

        '---------------------------
        If LocalArrayCV(1) > LocalArrayCV(NumPoints) Then
            ' Integer division means an odd-length list leaves its middle element in place, which
            ' is already where it belongs.
            For LoopIndex = 1 To NumPoints \ 2
                SwapSingle(LocalArrayCV(LoopIndex), LocalArrayCV(NumPoints - LoopIndex + 1))
                SwapSingle(LocalArrayAreas(LoopIndex), LocalArrayAreas(NumPoints - LoopIndex + 1))
            Next LoopIndex
        End If
        '---------------------------
        If LocalCV < LocalArrayCV(1) Then
            ' Out-of-range values use the first or last pair, so Interpolate_Y works on an end
            ' interval.
            Low1 = 1 : High1 = 2
        ElseIf LocalCV > LocalArrayCV(NumPoints) Then
            Low1 = NumPoints - 1
            High1 = NumPoints
        Else
            Low1 = -1
            For LoopIndex = 2 To NumPoints
                If LocalCV < LocalArrayCV(LoopIndex) Then
                    Low1 = LoopIndex - 1
                    High1 = LoopIndex
                    Exit For
                End If
            Next LoopIndex
        End If
        '---------------------------
        If Low1 < 1 Then
            ' -1 means the search found no point above LocalCV inside the range.
            GetAreaFromCV = GetSpecialOutputFlags(3, False)
        Else
            ' Returns the area interpolated linearly in coefficient between the two bracketing
            ' points.
            GetAreaFromCV = Interpolate_Y(LocalCV, LocalArrayCV(Low1), LocalArrayCV(High1), LocalArrayAreas(Low1), LocalArrayAreas(High1))
        End If
    End Function

    ''' <summary>
    ''' Only the GSC parameter 0 path acts, for the All and GSC value types. It passes the
    ''' fractional solver value scaled back to a percent, the inverse of the division in
    ''' GetSolverValueInUserUnits.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeAll, solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    ' A fraction of 0.25 becomes 25 here before it reaches SetSolverLossValue.
                    Case 0 : Call SetSolverLossValue(ValueToSet * 100.0!)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The setter mirrors the value onto the parent junction object, so both places report the same
    ''' transient special condition.
    ''' </summary>
    Public Property TransientSpecialCondition() As Integer
        Get
            Return mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' Mirroring is skipped while the valve has no parent index, for example during
            ' InitializeJctType on an unattached object.
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property
    ''' <summary>
    ''' Replacing the multiplier table recomputes the diameter unit factor, because the new table
    ''' may use different X units.
    ''' </summary>
    Public Property LossMultipliers() As RawDataSet
        Get
            Return mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            mvarLossMultipliers = Value
            Call SetLossMultDiamUnitFactor()
        End Set
    End Property
    ''' <summary>
    ''' Sizing level code. The display code shows 2 as cost report only, 3 as cost used in sizing
    ''' and 5 as sized; ChangeJctSpecificParams refuses any change while the flag is -1.
    ''' </summary>
    Public Property OptimizeFlag() As Integer
        Get
            Return mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = Value
        End Set
    End Property
    Public ReadOnly Property NumConstraints() As Integer
        Get
            Return mvarNumConstraints
        End Get
    End Property
    ''' <summary>
    ''' Default, 1-based indexed property; any index outside 1 to NumConstraints returns an empty
    ''' string rather than failing.
    ''' </summary>
    Default Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            ' Index 0 is excluded because slot 0 is never filled.
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property
    '------------------------------------------------------------
    'Model Display Parameters
    '------------------------------------------------------------
    Public ReadOnly Property NumMDParams() As Integer
        Get
            Return mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' 1-based; any index outside 1 to NumMDParams returns 0.
    ''' </summary>
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            MDParam = 0
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property
    '------------------------------------------------------------
    Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            ' Index 0 is the first transient set and 1 the second; New sizes the array to exactly
            ' these two slots, and no bounds check is made here.
            Return mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Reading converts the stored integer to Boolean, so any nonzero value reads as True.
    ''' </summary>
    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            Return mvarRepeatTransient(Index)
        End Get
        Set(ByVal Value As Boolean)
            ' Writing True stores -1, the value GetTransientTextData tests for.
            mvarRepeatTransient(Index) = Value
        End Set
    End Property

    '------------------------------------------------------------
    '   Event Data
    '------------------------------------------------------------

    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            ' Like every Event property here, index 0 is the first event and 1 the second; no
            ' bounds check is made.
            Return mvarEventParameter(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventParameter(Index) = Value
        End Set
    End Property

    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            Return mvarEventOperator(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventOperator(Index) = Value
        End Set
    End Property

    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            Return mvarEventValue(Index)
        End Get
        Set(ByVal Value As Single)
            mvarEventValue(Index) = Value
        End Set
    End Property

    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            Return mvarEventValueUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarEventValueUnits(Index) = Value
        End Set
    End Property

    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstLocation(Index) = Value
        End Set
    End Property

    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObject(Index) = Value
        End Set
    End Property

    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondLocation(Index) = Value
        End Set
    End Property

    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObject(Index) = Value
        End Set
    End Property

    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObjectIndex(Index) = Value
        End Set
    End Property
    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObjectIndex(Index) = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------

    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            ' Same exact-name search as FindConstraint, but it returns the 1-based position
            ' directly and uses 0 for no match.
            If EXE_Mode Then On Error Resume Next
            Dim iConstraint As Integer
            GetConstraintIndexForJunction = 0

            For iConstraint = 1 To mvarNumConstraints
                If mvarConstraintName(iConstraint) = ConstraintName Then
                    GetConstraintIndexForJunction = iConstraint
                    Exit For
                End If
            Next iConstraint
        End Get
    End Property
    '---------------------------------------------------------------------------------
    Public ReadOnly Property LossMultiplierValue() As Single
        Get
            ' Outside automated sizing the multiplier is always 1. Inside it, a stored value that
            ' is zero or negative also falls back to 1.
            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0 Then LossMultiplierValue = mvarLossMultiplierValue Else LossMultiplierValue = 1.0!
            Else
                LossMultiplierValue = 1.0!
            End If
        End Get
    End Property
    ''' <summary>
    ''' Assigning a new table does not re-interpolate CvKv1 and CvKv2; callers that swap tables must
    ''' recompute the coefficients themselves.
    ''' </summary>
    Public Property OpenPctInfo() As RawDataSet
        Get
            Return mvarOpenPctInfo
        End Get
        Set(ByVal Value As RawDataSet)
            ' Stores the reference that is passed in, so later edits made through that reference
            ' show up here too.
            mvarOpenPctInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' Writing a coefficient also overwrites Cv1Solver, so a user-side change immediately replaces
    ''' the solver's pipe #1 value whatever LossType is.
    ''' </summary>
    Public Property CvKv1() As Single
        Get
            Return mvarCvKv1
        End Get
        Set(ByVal Value As Single)
            mvarCvKv1 = Value
            ' Cv1Solver receives the raw value even when LossType means Kv; SetupInitialSolverData
            ' later reassigns Cv1Solver from the converted SteadyCV1.
            Cv1Solver = mvarCvKv1
        End Set
    End Property
    Public Property CvKv2() As Single
        Get
            Return mvarCvKv2
        End Get
        Set(ByVal Value As Single)
            mvarCvKv2 = Value
            Cv2Solver = mvarCvKv2
        End Set
    End Property

    ''' <summary>
    ''' API path for changing one valve parameter. It returns chngerrNone on success,
    ''' chngerrParamValueInvalid for rejected values and chngerrInvalidParamID for any other
    ''' parameter. Numeric changes are first applied to a copy through ChangeIntegerValue or
    ''' ChangeSingleValue, and the result is committed only after its range check passes.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, _
                                            ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        If EXE_Mode Then On Error Resume Next
        Dim tmpSingleParam As Single
        Dim tmpIntParam As Integer
        Dim ReturnCode As ChangeObjErrorEnum = ChangeObjErrorEnum.chngerrNone
        Select Case PrameterID
            '--------------------------------------------------------------------------------------------------------------------------------
            Case ChangeParamsEnum.prmPipeSpecialCond
                ' Codes 0, 3 and 4 are accepted and everything else is rejected, including 1 (all
                ' closed). The code is only validated here and is not stored.
                Select Case NewIntParam
                    Case 0, 3, 4
                        ReturnCode = ChangeObjErrorEnum.chngerrNone
                    Case Else
                        ReturnCode = ChangeObjErrorEnum.chngerrParamValueInvalid
                End Select
                Return ReturnCode
            Case ChangeParamsEnum.prmPipeOptLevel
                ' A flag of -1 means sizing does not apply to this valve, so any change is
                ' refused.
                If OptimizeFlag <> -1 Then
                    tmpIntParam = OptimizeFlag
                    Call ChangeIntegerValue(ChangeCode, NewIntParam, tmpIntParam, ReturnCode)
                    Select Case ReturnCode
                        Case ChangeObjErrorEnum.chngerrNone
                            Select Case tmpIntParam
                                ' Only 0, 2 and 3 are accepted here, so a value of 5 (sized)
                                ' cannot be set through this path.
                                Case 0, 2, 3
                                    OptimizeFlag = tmpIntParam
                                Case Else
                                    ReturnCode = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End Select
                    End Select
                Else
                    ReturnCode = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
                Return ReturnCode
                '--------------------------------------------------------------------------------------------------------------------------------
            Case ChangeParamsEnum.prmJctThreeWayValveOpenPercentage
                ' The change code is applied to a copy, so PctOpen is untouched if the result
                ' turns out invalid.
                tmpSingleParam = PctOpen
                Call ChangeSingleValue(ChangeCode, NewSingleParam, tmpSingleParam, ReturnCode)
                Select Case ReturnCode
                    Case ChangeObjErrorEnum.chngerrNone
                        ' A negative result is rejected and PctOpen keeps its old value.
                        If tmpSingleParam >= 0 Then
                            PctOpen = tmpSingleParam
                        Else
                            ReturnCode = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                        ' The coefficients are recomputed from whatever PctOpen now holds, so a
                        ' rejected change simply refreshes them from the old percent.
                        If PctOpen >= 0 And mvarOpenPctInfo.NumDataPoints > 0 Then
                            CvKv1 = OpenPctInfo.GetInterpolatedValue(PctOpen, 1, True, False, 0)
                            CvKv2 = OpenPctInfo.GetInterpolatedValue(PctOpen, 3, True, False, 0)
                        End If

                End Select
                Return ReturnCode
                '--------------------------------------------------------------------------------------------------------------------------------
            Case Else
                ' Any parameter not handled above is reported as an invalid ID for this junction
                ' type.
                ReturnCode = ChangeObjErrorEnum.chngerrInvalidParamID
                Return ReturnCode
        End Select
    End Function
    ''' <summary>
    ''' Passes fields 2, 3 and 4 of a comma-separated type data string to NullFieldInString, one
    ''' after another, and returns the result. The input string is not modified.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next
        RemoveNonCustomData = InString
        ' Each call works on the previous result, so the three nulling steps build on one another.
        RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, 2, sepTypeEnum.SepTypeComma)
        Dim iIndex As Integer = 3
        RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, iIndex, sepTypeEnum.SepTypeComma)
        RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, iIndex + 1, sepTypeEnum.SepTypeComma)
    End Function


    ''' <summary>
    ''' Looks up the loss multiplier for a diameter given in feet by interpolating series 1 of the
    ''' multiplier table. Values below GetSpecialOutputFlags(0, True) return the flag from
    ''' GetSpecialOutputFlags(3, False), other negatives are clamped to 0, and all else is returned
    ''' as is.
    ''' </summary>
    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single
        If EXE_Mode Then On Error Resume Next
        Dim Mult As Single
        Dim LocalDiam As Single
        ' The diameter is converted to the table's X units first. Example: with a factor of 12, a
        ' diameter of 0.5 ft is looked up at X = 6.
        LocalDiam = lossMultDiamUnitFactor * LocalDiamFt
        Mult = mvarLossMultipliers.GetInterpolatedValue(LocalDiam, 1, True, False, 0)
        ' The flag check comes before the negative clamp, so only values between the bound and
        ' zero become 0.
        If Mult < GetSpecialOutputFlags(0, True) Then
            GetLossMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
        ElseIf Mult < 0 Then
            GetLossMultiplierFromDiameter = 0
        Else
            GetLossMultiplierFromDiameter = Mult
        End If
    End Function

    ''' <summary>
    ''' Recomputes the feet-to-table factor from the multiplier table's X units, using 1 when those
    ''' units are not recognised. It must run after any change to the table or its units.
    ''' </summary>
    Public Sub SetLossMultDiamUnitFactor()
        With mvarLossMultipliers
            ' UnitsExist decides whether Convert_From_Feet can be applied to the stored units.
            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1.0!
            End If
        End With
    End Sub
    ''' <summary>
    ''' Appends a trimmed constraint name at the next 1-based slot. Null or empty names are ignored.
    ''' No duplicate check is made, so FindConstraint returns the first of any repeated names.
    ''' </summary>
    Public Sub AddConstraint(ByRef Name As String)
        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(Name) Then Return
        mvarNumConstraints = mvarNumConstraints + 1
        ' ReDim Preserve grows the array to exactly the new count, keeping earlier names.
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim
    End Sub
    ''' <summary>
    ''' Adds one table row: percent Pct as the X value, with pipe #1 coefficient, pipe #1 area, pipe
    ''' #2 coefficient and pipe #2 area as series 1 to 4.
    ''' </summary>
    Public Sub AddOpenPct(ByRef Pct As Single, ByRef LocalCv1 As Single, ByRef Area1 As Single, ByRef LocalCv2 As Single, ByRef Area2 As Single)
        If EXE_Mode Then On Error Resume Next
        Dim iRet As Integer
        With mvarOpenPctInfo
            ' The first call passes -2 and each later call passes the value the previous call
            ' returned, so all four series values are added against the same percent.
            iRet = .AddXYData(Pct, LocalCv1, 1, -2, False)
            iRet = .AddXYData(Pct, Area1, 2, iRet, False)
            iRet = .AddXYData(Pct, LocalCv2, 3, iRet, False)
            iRet = .AddXYData(Pct, Area2, 4, iRet, False)
        End With
    End Sub
    ''' <summary>
    ''' Makes the parent's three pipes match Pipe1, Pipe2 and Pipe3 in that order. A mismatch at any
    ''' position removes all pipes and re-adds the three in sequence, so the order, and with it
    ''' which pipe is split pipe #1 or #2, is rebuilt exactly.
    ''' </summary>
    Public Sub SetPipeOrder(ByRef Parent As JunctionCommon, ByRef Pipe1 As Integer, ByRef Pipe2 As Integer, ByRef Pipe3 As Integer)
        Dim iRet As Integer
        Dim PipeMisMatch As Boolean
        PipeMisMatch = False
        ' Example: parent pipes 5, 7, 9 with requested 5, 9, 7. Position 2 differs, so all pipes
        ' are removed and 5, 9, 7 are added.
        If Parent.PipeNumber(1) <> Pipe1 Then
            PipeMisMatch = True
        ElseIf Parent.PipeNumber(2) <> Pipe2 Then
            PipeMisMatch = True
        ElseIf Parent.PipeNumber(3) <> Pipe3 Then
            PipeMisMatch = True
        End If
        If PipeMisMatch Then
            Call Parent.RemoveAllPipes(False, False)
            iRet = Parent.AddPipe(Pipe1, -1, False, False)
            iRet = Parent.AddPipe(Pipe2, -1, False, False)
            iRet = Parent.AddPipe(Pipe3, -1, False, False)
        End If
    End Sub
    ''' <summary>
    ''' Empties the constraint list; the array keeps slots 0 and 1 so that later ReDim Preserve
    ''' calls have an array to grow.
    ''' </summary>
    Public Sub ClearConstraints()
        mvarNumConstraints = 0
        ReDim mvarConstraintName(1)
    End Sub
    ''' <summary>
    ''' Iterator over the property check entries filled by JctConnectionsOK, JctPropertiesOK and
    ''' CheckDataConsistency. PrevLineNumber -2 resets the list, any other negative value returns in
    ''' PrevLineNumber the count of entries whose status equals ReturnStatus, and a value of 0 or
    ''' more returns the next matching entry after that index. ReturnStatus 2 matches every entry.
    ''' Each successful step returns the entry's index in PrevLineNumber, and 0 with an empty string
    ''' means no more entries.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, _
                                        ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        If EXE_Mode Then On Error Resume Next
        Dim Localindex As Integer
        Dim NumDefined As Integer

        ' The reset allocates room for ten entries. JctConnectionsOK and JctPropertiesOK write
        ' without resizing and between them add at most ten (one plus nine).
        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10), mvarPropDefStatus(10)
            Exit Sub
        End If
        ' Example: statuses 1, 0, 1 and ReturnStatus 0. A count call returns 1; a call with 0
        ' returns entry 2 as "label = Undefined" with PrevLineNumber 2; a call with 2 finds
        ' nothing and returns 0.
        If PrevLineNumber < 0 Then
            Localindex = 1
        Else
            Localindex = PrevLineNumber + 1
        End If
        ' Starting past the end means iteration is finished.
        If Localindex > mvarNumPropDefs Then
            PrevLineNumber = 0
            DefinedString = ""
        Else
            NumDefined = 0
            For Localindex = Localindex To mvarNumPropDefs
                ' In count mode, matches are only tallied and the loop runs to the end.
                If mvarPropDefStatus(Localindex) = ReturnStatus Or ReturnStatus = 2 Then
                    If PrevLineNumber < 0 Then
                        NumDefined = NumDefined + 1
                    Else
                        If DefinitionOnly Then
                            DefinedString = mvarPropDefString(Localindex)
                        Else
                            If mvarPropDefStatus(Localindex) = 0 Then
                                DefinedString = mvarPropDefString(Localindex) & " = Undefined"
                            Else
                                DefinedString = mvarPropDefString(Localindex) & " = Defined"
                            End If
                        End If
                        PrevLineNumber = Localindex
                        Exit For
                    End If
                ElseIf Localindex = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    ' When the last entry is reached without a match, this signals the end of
                    ' iteration.
                    PrevLineNumber = 0
                    DefinedString = ""
                End If
            Next Localindex
            ' Count mode hands the tally back through PrevLineNumber.
            If PrevLineNumber < 0 Then
                PrevLineNumber = NumDefined
                DefinedString = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restores the model display list from the snapshot taken by MakeTempJctTypeMDSettings,
    ''' re-adding each stored ID in order. With ClearTempOnly it only discards the snapshot.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim iParam As Integer
        ' Discarding the snapshot without restoring is used once the temporary settings are no
        ' longer needed.
        If ClearTempOnly Then
            mvarMDStore = Nothing
            Exit Sub
        End If
        ' The list is emptied first so that the re-add through SetJctTypeMDParam rebuilds the
        ' exact stored order without keeping current IDs.
        Call ClearAllJctTypeMDParams()
        With mvarMDStore
            For iParam = 1 To .NumElements
                Call SetJctTypeMDParam(.Element(iParam), True)
            Next iParam
        End With
    End Sub

    ''' <summary>
    ''' Snapshots the current model display IDs into a new DynamicArray, so
    ''' ResetJctTypeMDToTempSettings can restore them after a switch to or from a custom junction
    ''' type.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error Resume Next
        Dim iParam As Integer
        ' Any earlier snapshot is replaced rather than added to.
        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        For iParam = 1 To mvarNumMDParameters
            Call mvarMDStore.AddElement(mvarMDParameters(iParam), -1)
        Next iParam
    End Sub

    ''' <summary>
    ''' Replaces this valve's model display list with the one held by the shared AllJctTypeObj
    ''' valve, in the same order.
    ''' </summary>
    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error Resume Next
        Dim iMD As Integer
        ' MDParam is read index by index, so the copy keeps the template's 1-based order.
        With AllJctTypeObj.JThreeWayValve
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For iMD = 1 To mvarNumMDParameters
                mvarMDParameters(iMD) = .MDParam(iMD)
            Next iMD
        End With
    End Sub
    ''' <summary>
    ''' Appends one tab-prefixed cell for model display parameter ParamNum to the clipboard text.
    ''' Transient IDs append nothing when XTSEnabled is off, matching LoadJctTypeMDHeader, which
    ''' also adds no column for them, so the cells stay under their headers.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        If EXE_Mode Then On Error Resume Next
        Dim OutString As String
        Dim LoopIndex As Integer
        '--------------------------------------------------------------------------
        Select Case ParamNum
            ' Loss types other than 0 and 7 append nothing, not even the tab.
            Case 118
                If LossType = 0 Then
                    ClipSB.Append(vbTab & "Cv")
                ElseIf LossType = 7 Then
                    ClipSB.Append(vbTab & "Kv")
                End If
            Case 102
                If PctOpen >= 0 Then
                    ClipSB.Append(vbTab & ToSTR(PctOpen))
                Else
                    ClipSB.Append(vbTab)
                End If
            ' Unspecified (negative) coefficients still append the tab, leaving an empty cell so
            ' the columns stay aligned.
            Case 104
                If mvarCvKv1 >= 0 Then
                    ClipSB.Append(vbTab & ToSTR(mvarCvKv1))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case 105
                If mvarCvKv2 >= 0 Then
                    ClipSB.Append(vbTab & ToSTR(mvarCvKv2))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case 110
                ' A set counts as present only when its Y data varies.
                If XTSEnabled Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 111
                If XTSEnabled Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            ' 0 means absolute percent data, shown as "Yes" under the "Absolute Transient Data"
            ' header.
            Case 112
                If XTSEnabled Then
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 113
                If XTSEnabled Then
                    Select Case TransientSpecialCondition
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Ignore Transient")
                        Case 2
                            ClipSB.Append(vbTab & "Infinite Pipe")
                        Case -1
                            ClipSB.Append(vbTab & "N/A")
                    End Select
                End If
            Case 114
                If XTSEnabled Then
                    ' Only the first set's repeat flag is reported in this column.
                    If mvarRepeatTransient(0) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 115
                If XTSEnabled Then
                    ' All event-based initiation codes (1 to 3) are shown as "Event".
                    If AbsoluteTime = 0 Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If
            Case 116
                If XTSEnabled Then
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            Case 117
                If XTSEnabled Then
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            ' Codes 5, 3 and 2 have their own labels; every other value, including 0 and -1, shows
            ' "None".
            Case 106
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
            ' Constraint names are joined with ", " in list order, for example "A, B"; an empty
            ' list shows "None".
            Case 107
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    OutString = ""
                    For LoopIndex = 1 To mvarNumConstraints
                        If LoopIndex > 1 Then
                            OutString = OutString & ", "
                        End If
                        OutString = OutString & mvarConstraintName(LoopIndex)
                    Next LoopIndex
                    ClipSB.Append(vbTab & OutString)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Returns the model display value for ModelDataID, usually as a string. For present transient
    ''' tables it returns a Tuple of the label and the data set. IDs with no case, such as 101 and
    ''' 109, return Nothing.
    ''' </summary>
    Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As Object
        '---------------------------------------------------------------------------------
        Dim OutString As String
        Dim LoopIndex As Integer
        ' When a gated branch, such as the XTS or loss type cases, finds its condition false, the
        ' function also returns Nothing.
        Select Case ModelDataID
            Case 118
                If LossType = 0 Then
                    GetMDParameterValue = "Cv"
                ElseIf LossType = 7 Then
                    GetMDParameterValue = "Kv"
                End If
            Case 102
                If PctOpen >= 0 Then
                    GetMDParameterValue = ToSTR(PctOpen)
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case 104
                If mvarCvKv1 >= 0 Then
                    GetMDParameterValue = ToSTR(mvarCvKv1)
                Else
                    GetMDParameterValue = "N/A"
                End If
            Case 105
                If mvarCvKv2 >= 0 Then
                    GetMDParameterValue = ToSTR(mvarCvKv2)
                Else
                    GetMDParameterValue = "N/A"
                End If
            Case 110
                If XTSEnabled Then
                    ' For a transient table, the column headers and curve type are set on the
                    ' stored data set itself before it is returned, so the display gets the time
                    ' and open-percent labels.
                    If mvarTransientData(0).YDataVaries(1) Then
                        With mvarTransientData(0)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbCrLf & "Point")
                            .HeaderColumnNames.Add("Time")
                            .HeaderColumnNames.Add("Open Pct.")
                            ' XY interpolation is set on the stored set as a display choice; the
                            ' same set is the one the parser and builder use.
                            .CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                            GetMDParameterValue = Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(0))
                        End With

                    Else
                        GetMDParameterValue = "No"
                    End If
                End If
            Case 111
                If XTSEnabled Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        With mvarTransientData(1)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbCrLf & "Point")
                            .HeaderColumnNames.Add("Time")
                            .HeaderColumnNames.Add("Open Pct.")
                            .CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                            GetMDParameterValue = Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(1))
                        End With
                    Else
                        GetMDParameterValue = "No"
                    End If
                End If
            Case 112
                If XTSEnabled Then
                    If PctDependentValues = 0 Then
                        GetMDParameterValue = "Yes"
                    Else
                        GetMDParameterValue = "No"
                    End If
                End If
            Case 113
                ' This ID is gated by ShowTransientFeatures, while the other transient IDs are
                ' gated by XTSEnabled.
                If ShowTransientFeatures() Then
                    Select Case TransientSpecialCondition
                        Case 0
                            GetMDParameterValue = "None"
                        Case 1
                            GetMDParameterValue = "Ignore Transient"
                        Case 2
                            GetMDParameterValue = "Infinite Pipe"
                        Case -1
                            GetMDParameterValue = "N/A"
                    End Select
                End If
            Case 114
                If XTSEnabled Then
                    If mvarRepeatTransient(0) Then
                        GetMDParameterValue = "Yes"
                    Else
                        GetMDParameterValue = "No"
                    End If
                End If
            Case 115
                If XTSEnabled Then
                    If AbsoluteTime = 0 Then
                        GetMDParameterValue = "Start Time"
                    Else
                        GetMDParameterValue = "Event"
                    End If
                End If

            Case 116
                If XTSEnabled Then
                    If mvarEventParameter(0) >= 0 Then
                        GetMDParameterValue = "Exists"
                    Else
                        GetMDParameterValue = "Does Not Exist"
                    End If
                End If
            Case 117
                If XTSEnabled Then
                    If mvarEventParameter(1) >= 0 Then
                        GetMDParameterValue = "Exists"
                    Else
                        GetMDParameterValue = "Does Not Exist"
                    End If
                End If
            Case 106
                If mvarOptimizeFlag = 5 Then
                    GetMDParameterValue = "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    GetMDParameterValue = "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    GetMDParameterValue = "Cost Report Only"
                Else
                    GetMDParameterValue = "None"
                End If
            Case 107
                If mvarNumConstraints = 0 Then
                    GetMDParameterValue = "None"
                Else
                    OutString = ""
                    For LoopIndex = 1 To mvarNumConstraints
                        If LoopIndex > 1 Then
                            OutString = OutString & ", "
                        End If
                        OutString = OutString & mvarConstraintName(LoopIndex)
                    Next LoopIndex
                    GetMDParameterValue = OutString
                End If
            ' Unknown IDs fall through and return Nothing.
            Case Else
        End Select
    End Function
    ''' <summary>
    ''' Adds the header for model display parameter ParamNum in the next grid column, advancing
    ''' GridCol by one only when a header is written. Callers chain calls with the same GridCol so
    ''' that columns line up with the cells FillJctTypeMDGrid appends.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        If EXE_Mode Then On Error Resume Next
        With LocalGrid
            Select Case ParamNum
                Case 118
                    ' GridCol is ByRef, so the caller's column counter moves past each header as
                    ' it is written.
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Model"
                    Call SetGridColAlignment(LocalGrid, 5, GridCol, 1, 3)
                Case 102
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Percent" & vbCrLf & "Open"
                    Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                Case 104
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Cv" & vbCrLf & "Pipe #1"
                    Call SetGridColAlignment(LocalGrid, 5, GridCol, 1, 3)
                Case 105
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Cv" & vbCrLf & "Pipe #2"
                    Call SetGridColAlignment(LocalGrid, 5, GridCol, 1, 3)
                Case 110
                    ' With XTSEnabled off no column is used, just as FillJctTypeMDGrid appends no
                    ' cell for this ID.
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First Transient" & vbCrLf & "Data Exists"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    End If
                Case 111
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second Transient" & vbCrLf & "Data Exists"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    End If
                Case 116
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First" & vbCrLf & "Event"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    End If
                Case 117
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second" & vbCrLf & "Event"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    End If
                Case 112
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Absolute" & vbCrLf & "Transient Data"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)

                    End If
                Case 113
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Special Condition"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)

                    End If
                Case 114
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Repeat" & vbCrLf & "Transient"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    End If
                Case 115
                    If XTSEnabled Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Start"
                        Call SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    End If
                Case 106
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    Call SetGridColAlignment(LocalGrid, 5, GridCol, 1, 3)
                Case 107
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Design" & vbCrLf & "Requirements"
                    Call SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                ' ID 109 has a header here and in the parameter dictionary but no case in
                ' FillJctTypeMDGrid or GetMDParameterValue.
                Case 109
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    Call SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' 1-based position of Param in the model display list, or 0 when absent; the first match wins.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim LoopIndex As Integer
        MDParamIndex = 0
        For LoopIndex = 1 To mvarNumMDParameters
            If mvarMDParameters(LoopIndex) = Param Then
                MDParamIndex = LoopIndex
                Exit For
            End If
        Next LoopIndex
    End Function
    ''' <summary>
    ''' Adds Param to the end of the display list when Selected and absent, or removes it when not
    ''' Selected and present. Any other combination, such as adding a duplicate, changes nothing.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        If EXE_Mode Then On Error Resume Next
        Dim hParam As Integer
        hParam = MDParamIndex(Param)
        ' New IDs always go last, so selection order becomes display order.
        If Selected And hParam = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Not Selected And hParam > 0 Then
            ' Example: list 101, 102, 104 with 102 removed. hParam is 2, 104 moves into slot 2,
            ' and the count drops to 2.
            For LoopIndex As Integer = hParam + 1 To mvarNumMDParameters
                mvarMDParameters(LoopIndex - 1) = mvarMDParameters(LoopIndex)
            Next LoopIndex
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If
    End Sub
    ''' <summary>
    ''' Fills LocalDictionary with the model display IDs this type offers and their labels.
    ''' Transient IDs are added only when XTSEnabled, and sizing IDs only when automated sizing is
    ''' used.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As System.Collections.Generic.Dictionary(Of Integer, String))
        If EXE_Mode Then On Error Resume Next
        ' Dictionary.Add rejects a key that is already present, so callers must pass a dictionary
        ' without these IDs.
        With LocalDictionary
            .Add(101, "Special Condition")
            .Add(118, "Loss Model")
            .Add(102, "Open Pecentage")
            .Add(104, "Cv/Kv Pipe #1")
            .Add(105, "Cv/Kv Pipe #2")
            ' The set of transient IDs matches the ones FillJctTypeMDGrid and LoadJctTypeMDHeader
            ' gate by XTSEnabled.
            If XTSEnabled Then
                .Add(110, "First Transient Data Exists")
                .Add(111, "Second Transient Data Exists")
                .Add(112, "Absolute Transient Data")
                .Add(113, "Transient Special Condition")
                .Add(114, "Repeat Transient")
                .Add(115, "Transient Start")
                .Add(116, "First Event")
                .Add(117, "Second Event")
            End If
            ' These three entries are offered only while automated sizing is in use.
            If IsAutomatedSizingUsedAny() Then
                .Add(106, "Sizing Level")
                .Add(107, "Design Requirement List")
                .Add(109, "Cost Library")
            End If
        End With
    End Sub
    ''' <summary>
    ''' True when iMDParam is in the current display list.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0
    End Function
    ''' <summary>
    ''' Checks each list box item whose Value is a currently selected model display ID and unchecks
    ''' the rest.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        With LocalList
            For i As Integer = 0 To .RENVEVIAList.Count - 1
                ' Each item's Value is used as the display ID passed to JctTypeMDParamIsSelected.
                .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Section header that identifies this junction type's block in custom junction lists.
    ''' </summary>
    Public Function GetCustomHeader() As String
        GetCustomHeader = "[Three Way Valve List]"
    End Function
    ''' <summary>
    ''' Reads the valve's fields from DataString starting at IPos, in exactly the order
    ''' BuildJctTypeData writes them. IPos advances past each field, and read errors are reported
    ''' through ErrFlag. CustomJctDataOnly skips the sizing, constraint and transient groups, just
    ''' as the builder omits them. LossType is read only for data version 4 or later, and the
    ''' special condition is rederived at the end.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, _
                                ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        '---------------------------------
        If EXE_Mode Then On Error Resume Next
        Dim iInput As Integer, iDefined As Integer, iTDataSet As Integer
        Dim ConstraintName As String, SingleInput As Single
        ' LoadFlag is held True for the whole parse and the caller's value is restored at the end.
        Dim PrevLoadFlag As Boolean = LoadFlag
        LoadFlag = True
        ' Percent open is read straight into the field; the two coefficients are read through a
        ' temporary and assigned through their properties, so the solver copies update too.
        Call GetSingleData(DataString, IPos, SepType, PctOpen, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, SingleInput, ErrFlag)
        ' The stored coefficient is taken as written and not re-interpolated from the table.
        CvKv1 = SingleInput
        Call GetSingleData(DataString, IPos, SepType, SingleInput, ErrFlag)
        CvKv2 = SingleInput
        '-------------------------------------------------------------
        Call ClearAllOpenPctData(False)
        ' The open-percent table is cleared before parsing, so parsed points replace the old ones
        ' rather than merging with them.
        Call mvarOpenPctInfo.ParseDataSetData(DataString, IPos, True)
        '-------------------------------------------------------------
        Call ClearAllLossMultipliers(False)
        ' The multiplier table is cleared before parsing, and its unit factor is recomputed
        ' straight after because the parsed table carries its own X units.
        Call mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        ' Without this recompute, GetLossMultiplierFromDiameter would keep using the old table's
        ' unit factor.
        Call SetLossMultDiamUnitFactor()

        '-------------------------------------------------------------
        If Not CustomJctDataOnly Then
            '-------------------------------------------------------------
            Call GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            ' The constraint count comes before the names, so exactly that many names are read and
            ' added through AddConstraint, which skips empty ones.
            Call GetIntegerData(DataString, IPos, SepType, iDefined, ErrFlag)
            For iInput = 1 To iDefined
                Call GetStringData(DataString, IPos, SepType, ConstraintName, ErrFlag, True)
                ' AddFluidComma undoes the RemoveFluidComma applied when the name was written.
                ConstraintName = AddFluidComma(ConstraintName, True)
                Call AddConstraint(ConstraintName)
            Next iInput
            ' The cost library description follows the constraint names.
            Call GetStringData(DataString, IPos, SepType, ConstraintName, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(ConstraintName, True)
        End If
        '-------------------------------------------------------------
        Dim LocalDataVal As Integer
        ' The transient group is read only when the string includes it.
        If Not CustomJctDataOnly Then
            Call GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
            ' Read through a temporary and assigned through the property, so the value is also
            ' mirrored onto the parent junction.
            LocalDataVal = TransientSpecialCondition
            Call GetIntegerData(DataString, IPos, SepType, LocalDataVal, ErrFlag)
            TransientSpecialCondition = LocalDataVal
            ' Each repeat flag is read as an integer, keeping the stored -1 or 0.
            Call GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
            LocalDataVal = AbsoluteTime
            Call GetIntegerData(DataString, IPos, SepType, LocalDataVal, ErrFlag)
            AbsoluteTime = LocalDataVal
            ' Each event slot takes eight fields in this order: parameter, operator, value, units,
            ' first location, first object, second location, second object.
            For iTDataSet = 0 To 1
                Call GetIntegerData(DataString, IPos, SepType, mvarEventParameter(iTDataSet), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventOperator(iTDataSet), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, mvarEventValue(iTDataSet), ErrFlag)
                Call GetStringData(DataString, IPos, SepType, mvarEventValueUnits(iTDataSet), ErrFlag, True)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(iTDataSet), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(iTDataSet), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(iTDataSet), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(iTDataSet), ErrFlag)
            Next iTDataSet
            '-----------------------------------------
            Call ClearAllTransientData(0, False)
            ' Each transient table is cleared and then parsed in set order, 0 then 1.
            Call mvarTransientData(0).ParseDataSetData(DataString, IPos, True)
            Call ClearAllTransientData(1, False)
            Call mvarTransientData(1).ParseDataSetData(DataString, IPos, True)
        End If
        ' Strings older than version 4 carry no loss type, so the current LossType is kept.
        If DataStringVersion >= 4 Then
            Call GetIntegerData(DataString, IPos, SepType, LocalDataVal, ErrFlag)
            LossType = LocalDataVal
        End If

        ' The parent's special condition is rederived from the parsed coefficients.
        Call UpdateSpecCond()
        LoadFlag = PrevLoadFlag
    End Sub

    ''' <summary>
    ''' Empties the open-percent table, keeping its four series with "None" units. With
    ''' TerminateObject set, the table is dropped instead.
    ''' </summary>
    Public Sub ClearAllOpenPctData(Optional ByRef TerminateObject As Boolean = False)
        If TerminateObject Then
            mvarOpenPctInfo = Nothing
        Else
            With mvarOpenPctInfo
                Call .ClearAllXYData()
                ' Four Y groups are needed because AddOpenPct writes series 1 to 4 and the
                ' interpolation reads columns 1 and 3.
                Call .ResetNumYGroups(4)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .YUnits(3) = "None"
                .YUnits(4) = "None"
            End With
        End If
    End Sub
    ''' <summary>
    ''' Empties the loss multiplier table, keeping its two series with "None" units, and resets the
    ''' stored multiplier to 1. With TerminateObject set, the table is dropped instead.
    ''' </summary>
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)
        If TerminateObject Then
            mvarLossMultipliers = Nothing
        Else
            With mvarLossMultipliers
                Call .ClearAllXYData()
                Call .ResetNumYGroups(2)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
            End With
        End If
        ' The reset to 1 happens on both paths.
        mvarLossMultiplierValue = 1.0!
    End Sub
    Public Sub TransferNonCustomJctType(ByRef CustJct As CustomJct)
        If EXE_Mode Then On Error Resume Next
    End Sub
    ''' <summary>
    ''' Puts the valve into its default state and hands back its type name, maximum pipe count (3)
    ''' and special condition (0) through the ByRef arguments. All data sets are created fresh, and
    ''' every event slot and special value is set to -1 or 0 so the display code treats it as
    ''' unspecified or off.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        If EXE_Mode Then On Error Resume Next

        ' Clears any load in progress on this object.
        LoadFlag = False
        ' JctName, MaxNumPipes and SpcCond are outputs to the caller, not inputs.
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = 0
        '-----------------------------
        mvarLossMultipliers = New RawDataSet
        ' The multiplier table has two series: AddLossMultiplier writes the multiplier to series 1
        ' and the actual loss to series 2.
        With mvarLossMultipliers
            Call .ResetNumYGroups(2)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
        End With
        mvarLossMultiplierValue = 1.0!
        '-----------------------------
        mvarOpenPctInfo = New RawDataSet
        ' The percent table starts with the four series AddOpenPct expects.
        With mvarOpenPctInfo
            Call .ResetNumYGroups(4)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"
            .YUnits(4) = "None"
        End With
        ' 0 selects the Cv form.
        LossType = 0


        ' -1 is the unspecified marker: the grid shows "Unspecified", JctPropertiesOK marks these
        ' entries undefined, and CopyJctTypeDataFromGrid and ChangeJctSpecificParams skip
        ' interpolation while the percent is negative.
        PctOpen = -1
        CvKv1 = -1
        CvKv2 = -1

        '-------------------------------------------------
        mvarOptimizeFlag = 0
        ' The constraint array is reset to slots 0 and 1, ready for AddConstraint.
        Call ClearConstraints()
        JctCostDBDesc = "NA"
        '-------------------------------------------------
        Dim LoopIndex As Integer
        ' Slots 0 and 1 cover the first and second transient data set and event.
        For LoopIndex = 0 To 1
            mvarTransientData(LoopIndex) = New RawDataSet
            With mvarTransientData(LoopIndex)
                Call .ResetNumYGroups(1)
                ' Transient X values use the same preferred-units entry that
                ' SteadyTransientConsistent converts from seconds.
                .XUnits = ComponentData.ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
            End With
            '-----------------------------------------------

            mvarEventParameter(LoopIndex) = -1
            ' -1 marks each event field as unset; the displays test EventParameter for a negative
            ' value to show the event as undefined.
            mvarEventOperator(LoopIndex) = -1
            mvarEventValueUnits(LoopIndex) = "None"
            mvarEventFirstLocation(LoopIndex) = -1
            mvarEventFirstObject(LoopIndex) = -1
            mvarEventSecondLocation(LoopIndex) = -1
            mvarEventSecondObject(LoopIndex) = -1
        Next LoopIndex
        ' 0 selects absolute percent data.
        PctDependentValues = 0
        ' Assigned through the property, so the value also reaches the parent junction when one is
        ' attached.
        TransientSpecialCondition = 0
        ' 0 means neither transient set repeats.
        mvarRepeatTransient(0) = 0
        mvarRepeatTransient(1) = 0
        AbsoluteTime = 0

        ' These capability flags tell the shared junction code which features this type supports.
        JctHasPipeValues = False
        JctHasRestrictedArea = False
        JctHasCostData = True
        JctHasConstraints = True
        JctSupportsSpecialCondition = True
        JctSupportsTransientData = True
        JctHasEvents = True
        JctDirectionalType = False
        JctSupportsReferencePressure = False
    End Sub

    ''' <summary>
    ''' Appends one time and percent-open point to transient set Index (0 or 1) as a single-series
    ''' XY row.
    ''' </summary>
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)
        If EXE_Mode Then On Error Resume Next
        Dim Status As Integer
        With mvarTransientData(Index)
            Status = .AddXYData(Time, Trans, 1, -2, False)
        End With
    End Sub

    ''' <summary>
    ''' Empties transient set Index, keeping one series with time X units and "None" Y units; with
    ''' TerminateObject set, the set is dropped instead.
    ''' </summary>
    Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)
        If TerminateObject Then
            mvarTransientData(Index) = Nothing
        Else
            With mvarTransientData(Index)
                Call .ClearAllXYData()
                Call .ResetNumYGroups(1)
                .XUnits = ComponentData.ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
            End With
        End If
    End Sub

    ''' <summary>
    ''' Renames the 1-based constraint at Index, ignoring indexes outside 1 to NumConstraints.
    ''' Unlike AddConstraint, the new name is stored untrimmed.
    ''' </summary>
    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
        If Index > 0 And Index <= mvarNumConstraints Then
            mvarConstraintName(Index) = NewName
        End If
    End Sub

    ''' <summary>
    ''' Serialises the valve as comma-prefixed fields in the order ParseJctTypeData reads them back.
    ''' With CustomJctDataOnly, the sizing, constraint and transient groups are left out, matching
    ''' the parser's skip.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        Dim TempSB As New System.Text.StringBuilder
        If EXE_Mode Then On Error Resume Next
        Dim TransientIndex As Integer
        Dim ConstraintIndex As Integer
        ' The string starts empty, so every field below carries its own leading comma.
        TempSB.Append("")

        ' CDecimalWrite is applied to the formatted numbers, keeping them readable alongside the
        ' comma separators.
        TempSB.Append("," + CDecimalWrite(ToSTR(PctOpen)))
        TempSB.Append("," + CDecimalWrite(ToSTR(mvarCvKv1)))
        TempSB.Append("," + CDecimalWrite(ToSTR(mvarCvKv2)))
        ' The open-percent and multiplier tables are written as embedded data set blocks and read
        ' back by ParseDataSetData.
        TempSB.Append("," + mvarOpenPctInfo.BuildDataSetData(True))

        TempSB.Append("," + mvarLossMultipliers.BuildDataSetData(True))

        ' Sizing level, constraint count, names and cost description come next, all omitted for
        ' custom-only data.
        If Not CustomJctDataOnly Then
            '---------------------------------------------------------------------------
            TempSB.Append("," + CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            ' The count comes before the names so the parser knows how many names follow.
            TempSB.Append("," + CDecimalWrite(ToSTR(mvarNumConstraints)))
            For ConstraintIndex = 1 To mvarNumConstraints
                ' RemoveFluidComma keeps the names from containing the separator, and the parser
                ' reverses it with AddFluidComma.
                TempSB.Append("," + RemoveFluidComma(mvarConstraintName(ConstraintIndex), "", True))
            Next ConstraintIndex
            ' The cost description is the last field of the sizing group.
            TempSB.Append("," + RemoveFluidComma(JctCostDBDesc, "", True))
            '---------------------------------------------------------------------------
        End If
        ' The transient group follows the same order as the parser: percent form, special
        ' condition, two repeat flags, initiation mode, then eight fields per event and finally
        ' the two data sets.
        If Not CustomJctDataOnly Then

            ' Integers pass through ToSTR and CDecimalWrite like the Single fields.
            TempSB.Append("," + CDecimalWrite(ToSTR(PctDependentValues)))
            TempSB.Append("," + CDecimalWrite(ToSTR(TransientSpecialCondition)))
            TempSB.Append("," + CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
            TempSB.Append("," + CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
            TempSB.Append("," + CDecimalWrite(ToSTR(AbsoluteTime)))
            '---------------------------------------------------------------------------
            For TransientIndex = 0 To 1
                ' The eight fields of each event slot are written in the order the parser reads
                ' them.
                TempSB.Append("," + CDecimalWrite(ToSTR(mvarEventParameter(TransientIndex))))
                TempSB.Append("," + CDecimalWrite(ToSTR(mvarEventOperator(TransientIndex))))
                TempSB.Append("," + CDecimalWrite(ToSTR(mvarEventValue(TransientIndex))))
                ' Event value units are written as trimmed text rather than as a number.
                TempSB.Append("," + mvarEventValueUnits(TransientIndex).Trim)
                TempSB.Append("," + CDecimalWrite(ToSTR(mvarEventFirstLocation(TransientIndex))))
                TempSB.Append("," + CDecimalWrite(ToSTR(mvarEventFirstObject(TransientIndex))))
                TempSB.Append("," + CDecimalWrite(ToSTR(mvarEventSecondLocation(TransientIndex))))
                TempSB.Append("," + CDecimalWrite(ToSTR(mvarEventSecondObject(TransientIndex))))
            Next TransientIndex
            ' Both transient data sets are written in set order, 0 then 1.
            TempSB.Append("," + mvarTransientData(0).BuildDataSetData(True))
            TempSB.Append("," + mvarTransientData(1).BuildDataSetData(True))
        End If
        ' LossType is always written last, even for custom-only data, because the parser reads it
        ' for version 4 and later whichever groups were skipped.
        TempSB.Append("," + CDecimalWrite(ToSTR(LossType)))
        BuildJctTypeData = TempSB.ToString
    End Function

    ''' <summary>
    ''' Builds the mouse-over popup lines and returns them as a String array filled from index 1,
    ''' with NumJctTypePopUpLines set to the last index used. TypeFlag 2 gives the full listing,
    ''' including "None" or "Undefined" values; other flags show mostly values that differ from the
    ''' defaults.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon)
        If EXE_Mode Then On Error Resume Next
        Dim UnspecString As String
        Dim LineNum As Integer
        Dim SepString As String

        If Not DecimalSymbol = GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            SepString = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            SepString = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        UnspecString = "Unspecified"
        '--------------------------------------------------------------------------------

        Dim MaxLines As Integer = 40
        ' With MaxLines at 40, the arrays run from 0 to 40.
        Dim TextLine(MaxLines) As String
        Dim ParameterType(MaxLines) As Integer
        ' The first line added goes into index 1.
        LineNum = 0 'Line #1 is reserved for the name of the element, filled in by Model engine
        ' Special condition 0 appears only on the full popup, while 3, 4 and 1 always add a line.
        Select Case Parent.SpecialCondition
            Case 0
                If TypeFlag = 2 Then
                    LineNum = LineNum + 1
                    TextLine(LineNum) = "Special Condition: None"
                    ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistSpecialCondition
                End If
            Case 3
                LineNum = LineNum + 1
                TextLine(LineNum) = "Special Condition: Split Pipe #1 Closed"
                ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistSpecialCondition
            Case 4
                LineNum = LineNum + 1
                TextLine(LineNum) = "Special Condition: Split Pipe #2 Closed"
                ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistSpecialCondition
            Case 1
                LineNum = LineNum + 1
                TextLine(LineNum) = "Special Condition: All Pipes Closed"
                ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistSpecialCondition
        End Select

        ' An unspecified percent (negative) adds no line.
        If PctOpen >= 0 Then
            LineNum = LineNum + 1
            TextLine(LineNum) = "Actual % Open= " & ToSTR(PctOpen)
            ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistOpenPct
        End If
        ' On the full popup, any loss type other than 0 is labelled Kv.
        If TypeFlag = 2 Then
            LineNum = LineNum + 1
            If LossType = 0 Then
                TextLine(LineNum) = "Loss Model = Cv"
            Else
                TextLine(LineNum) = "Loss Model = Kv"
            End If
            ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistLossType
        End If

        '--------------------------------------------------------------------------------
        If TypeFlag = 2 Or (AbsoluteTime >= 1 And (mvarEventParameter(0) >= 0 Or mvarEventParameter(1) >= 0)) Then
            ' The event lines appear on the full popup or when the valve is event-triggered
            ' (AbsoluteTime 1 or more) with at least one event defined. A second event line also
            ' needs AbsoluteTime 2 or 3 unless the popup is full.
            LineNum = LineNum + 1
            ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistFirstEvent
            If mvarEventParameter(0) < 0 Then
                If TypeFlag = 2 Then
                    TextLine(LineNum) = "First Event Undefined"
                End If
            Else
                TextLine(LineNum) = "First Event Defined " & AddParen(GetEventText(EventParameter(0), False), False)
            End If
            ' Only dual-event modes (2 and 3) use the second event.
            If AbsoluteTime >= 2 Or TypeFlag = 2 Then
                LineNum = LineNum + 1
                ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistSecondEvent
                If mvarEventParameter(1) < 0 Then
                    If TypeFlag = 2 Then
                        TextLine(LineNum) = "Second Event Undefined"
                    End If
                Else
                    TextLine(LineNum) = "Second Event Defined " & AddParen(GetEventText(EventParameter(1), False), False)
                End If
            End If
        End If
        ' The transient block appears when either data set varies or the popup is full.
        If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Or TypeFlag = 2 Then
            '------------------------------------------------------------------------------------
            LineNum = LineNum + 1
            ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistAbsoluteTime
            ' Codes 0 to 3 map to the same four initiation labels used in FillJctTypeGrid.
            Select Case AbsoluteTime
                Case 0
                    TextLine(LineNum) = "Transient Initiation: Start Time"
                Case 1
                    TextLine(LineNum) = "Transient Initiation: Single Event"
                Case 2
                    TextLine(LineNum) = "Transient Initiation: Cyclic Dual Events"
                Case 3
                    TextLine(LineNum) = "Transient Initiation: Sequential Dual Events"
            End Select
            '------------------------------------------------------------------------------------

            LineNum = LineNum + 1
            ' The data itself is not listed; only a set with no varying data is marked "= None".
            ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistFirstTransientData
            TextLine(LineNum) = "First Transient Data"
            '-------------------------------------------------------------------------
            If mvarTransientData(0).YDataVaries(1) Then
            Else
                TextLine(LineNum) = TextLine(LineNum) & " = None"
            End If
            '-------------------------------------------------------------------------
            If AbsoluteTime >= 2 Or TypeFlag = 2 Then
                ' The second data set line follows the same dual-event rule as the second event
                ' line.
                LineNum = LineNum + 1
                ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistSecondTransientData
                TextLine(LineNum) = "Second Transient Data"
                '-------------------------------------------------------------------------
                If mvarTransientData(1).YDataVaries(1) Then
                Else
                    TextLine(LineNum) = TextLine(LineNum) & " = None"
                End If
            End If
            '-------------------------------------------------------------------------
            If TypeFlag = 2 Then
                ' Repeat is listed only on the full popup, with "Yes" when either set repeats.
                LineNum = LineNum + 1
                ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistRepeatTransient
                TextLine(LineNum) = "Repeat Transient= "
                If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                    TextLine(LineNum) = TextLine(LineNum) & "Yes"
                Else
                    TextLine(LineNum) = TextLine(LineNum) & "No"
                End If
            End If
            '----------------------------------------------------------
            Select Case TransientSpecialCondition
                ' Ignore Transient (1) always adds a line, while None (0) shows only on the full
                ' popup.
                Case 0
                    If TypeFlag = 2 Then
                        LineNum = LineNum + 1
                        ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistTransientSpecialCondition
                        TextLine(LineNum) = "No Transient Special Condition"
                    End If
                Case 1
                    LineNum = LineNum + 1
                    ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistTransientSpecialCondition
                    TextLine(LineNum) = "Ignore Transient Data"
            End Select
        End If
        '---------------------------------------------------------------------
        If IsAutomatedSizingUsedAny() Then
            ' With automated sizing, codes 2 and 3 share a case but get different text; 5 shows
            ' "Sized" and any other value "None".
            Select Case mvarOptimizeFlag
                Case 2, 3
                    LineNum = LineNum + 1
                    ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistOptFlag
                    If mvarOptimizeFlag = 3 Then
                        TextLine(LineNum) = "Sizing Level= Cost Used in Sizing"
                    Else
                        TextLine(LineNum) = "Sizing Level= Cost Report Only"
                    End If
                Case 5
                    LineNum = LineNum + 1
                    ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistOptFlag
                    TextLine(LineNum) = "Sizing Level= Sized"
                Case Else
                    LineNum = LineNum + 1
                    ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistOptFlag
                    TextLine(LineNum) = "Sizing Level= None"
            End Select

            '---------------------------------------------------------------------
            LineNum = LineNum + 1
            ' The design requirement line always shows the count.
            ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistOptConstraint
            TextLine(LineNum) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
            ' With exactly one requirement its name is appended, for example "# Design
            ' Requirements= 1 (A)".
            If NumConstraints = 1 Then
                TextLine(LineNum) = TextLine(LineNum) & " (" & mvarConstraintName(1) & ")"
            End If

        Else
            ' Without automated sizing, only the cost report inclusion is shown, and only when
            ' ShowFullCostInfo allows it.
            If ShowFullCostInfo() Then
                Select Case mvarOptimizeFlag
                    Case 2
                        LineNum = LineNum + 1
                        ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistOptFlag
                        TextLine(LineNum) = "Cost Report= Included"
                    Case Else
                        LineNum = LineNum + 1
                        ParameterType(LineNum) = jctthreewayvalvelistItems.jctthreewayvalvelistOptFlag
                        TextLine(LineNum) = "Cost Report= Not Included"
                End Select
            End If
        End If
        '---------------------------------------------------------------------
        NumJctTypePopUpLines = LineNum
        ' The whole 41-slot array is returned, so callers use NumJctTypePopUpLines to know how
        ' many lines are filled.
        FillJctTypePopUp = TextLine
    End Function


    ''' <summary>
    ''' Builds a readable report of the transient input: a heading, the initiation mode, event
    ''' details for event-triggered modes, the time and percent table for each set that varies, and
    ''' any repeat note. It returns an empty string when neither set varies.
    ''' </summary>
    Public Function GetTransientTextData() As String
        Dim TempString As String = ""
        Dim RepeatFlag As Integer, DataIndex As Integer, ValveIndex As Integer, Steps As Integer

        ' Nothing is reported unless at least one data set has varying Y values.
        If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Then
            TempString = JctObj(ParentJctIndex).NumberAndName(True, 1, False) & " Transient Data:"
            If TransientSpecialCondition = 1 Then
                TempString = TempString & vbCrLf & vbTab & "Transient Special Condition set - transient data will be ignored"
            End If
            ' The loop always starts at set 0; DataIndex is raised to 1 only for the dual-event
            ' modes.
            RepeatFlag = 0
            DataIndex = 0
            ' Modes 0 and 1 report only the first set, while modes 2 and 3 also report the second.
            Select Case AbsoluteTime
                Case 0
                    TempString = TempString & vbCrLf & vbTab & "Time Data"
                Case 1 'single event
                    TempString = TempString & vbCrLf & vbTab & "Single Event Transient Data"
                Case 2  'dual event cyclic
                    TempString = TempString & vbCrLf & vbTab & "First Event of Cyclic Dual Event Transient Data"
                    DataIndex = 1
                Case 3 'dual event sequential
                    TempString = TempString & vbCrLf & vbTab & "First Event of Sequential Dual Event Transient Data"
                    DataIndex = 1
            End Select
            ' Example: AbsoluteTime 2 loops over sets 0 and 1, and the second adds a blank line
            ' and its "Second Event" heading before its data.
            For ValveIndex = RepeatFlag To DataIndex
                If mvarTransientData(ValveIndex).YDataVaries(1) Then
                    If ValveIndex = 1 Then
                        TempString = TempString & vbCrLf
                        Select Case AbsoluteTime
                            Case 2 'dual event cyclic
                                TempString = TempString & vbCrLf & vbTab & "Second Event of Cyclic Dual Event Transient Data"
                            Case 3 'dual event sequential
                                TempString = TempString & vbCrLf & vbTab & "Second Event of Sequential Dual Event Transient Data"
                        End Select
                    End If
                    ' Event details are written only for event-based initiation (AbsoluteTime 1 or
                    ' more).
                    If AbsoluteTime >= 1 Then
                        TempString = TempString & vbCrLf & vbTab & "Event Parameter: " & GetEventText(mvarEventParameter(ValveIndex), False)
                        ' EventParameterType chooses the location text: -1 names one pipe end, -2
                        ' names two pipe ends, and 1 to 3 name a junction. For pipes, location 1
                        ' is reported as the inlet and any other value as the outlet.
                        Select Case EventParameterType(mvarEventParameter(ValveIndex))
                            Case -1
                                TempString = TempString & vbCrLf & vbTab & "Event Location: Pipe " & ToSTR(mvarEventFirstObject(ValveIndex))
                                If mvarEventFirstLocation(ValveIndex) = 1 Then
                                    TempString = TempString & " inlet"
                                Else
                                    TempString = TempString & " outlet"
                                End If
                            Case -2
                                TempString = TempString & vbCrLf & vbTab & "Event First Location: Pipe " & ToSTR(mvarEventFirstObject(ValveIndex))
                                If mvarEventFirstLocation(ValveIndex) = 1 Then
                                    TempString = TempString & " inlet"
                                Else
                                    TempString = TempString & " outlet"
                                End If
                                TempString = TempString & vbCrLf & vbTab & "Event Second Location: Pipe " & ToSTR(mvarEventSecondObject(ValveIndex))
                                If mvarEventSecondLocation(ValveIndex) = 1 Then
                                    TempString = TempString & " inlet"
                                Else
                                    TempString = TempString & " outlet"
                                End If
                            Case 1, 2, 3
                                TempString = TempString & vbCrLf & vbTab & "Event Location: Junction " & ToSTR(mvarEventFirstObject(ValveIndex))
                        End Select

                        ' Parameter 31 is a multi-condition event and is described through the
                        ' multi-condition list instead of an operator and value.
                        If Not mvarEventParameter(ValveIndex) = 31 Then
                            TempString = TempString & vbCrLf & vbTab & "Event Criteria: "
                            Select Case mvarEventParameter(ValveIndex)
                                ' Parameters 0 to 7 and 11 to 34 show operator, value and units; 8
                                ' and 9, and 10, show a valve state; any other value leaves the
                                ' criteria text empty.
                                Case 0 To 7, 11 To 34
                                    TempString = TempString & GetOperatorText(mvarEventOperator(ValveIndex)) & Space(1) & ToSTR(mvarEventValue(ValveIndex)) & Space(1) & mvarEventValueUnits(ValveIndex)
                                Case 8, 9 'control valve
                                    TempString = TempString & GetValveStateText(mvarEventOperator(ValveIndex), False)
                                Case 10
                                    TempString = TempString & GetValveStateText(mvarEventOperator(ValveIndex), True)
                            End Select
                        Else
                            ' The multi-condition key is "M" plus the operator padded to three
                            ' digits; operator 7 gives "M007".
                            TempString = TempString & GetMultiConditionEventInfo(TransientEventMultiConditionList("M" & Format(mvarEventOperator(ValveIndex), "000")), 5, TransientEventSimpleList, TransientEventMultiConditionList)
                        End If

                    End If
                    TempString = TempString & vbCrLf & vbTab & "Time" & vbTab & "Open Percent"
                    ' Each data point becomes one tab-separated line of time and percent open.
                    For Steps = 1 To mvarTransientData(ValveIndex).NumDataPoints
                        TempString = TempString & vbCrLf & vbTab & ToSTR(mvarTransientData(ValveIndex).XValue(Steps)) & vbTab & ToSTR(mvarTransientData(ValveIndex).YValue(Steps, 1))
                    Next Steps
                    ' Only the -1 repeat value adds the note, which matches what the Boolean
                    ' property stores for True.
                    If mvarRepeatTransient(ValveIndex) = -1 Then
                        TempString = TempString & vbCrLf & vbTab & "Repeat data at end"
                    End If
                End If
            Next ValveIndex
        End If
        GetTransientTextData = TempString
    End Function
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)
    End Sub

    ''' <summary>
    ''' Copies the sizing flag and constraint names from OtherValve. Existing constraints are
    ''' cleared first, so the lists end up identical; the cost description is not copied.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherValve As ThreeWayValve)
        '---------------------------------
        If EXE_Mode Then On Error Resume Next
        Dim NumConstraints As Integer
        Dim ConstraintIndex As Integer
        Dim NameString As String
        With OtherValve
            ' Names pass through AddConstraint, so they are trimmed and empty ones are skipped.
            Call ClearConstraints()
            mvarOptimizeFlag = .OptimizeFlag
            NumConstraints = .NumConstraints
            For ConstraintIndex = 1 To NumConstraints
                NameString = .ConstraintName(ConstraintIndex)
                Call AddConstraint(NameString)
            Next ConstraintIndex
        End With
    End Sub

    ''' <summary>
    ''' Passes only when the parent has exactly three pipes. The outcome is recorded as a "Pipe
    ''' Connections" entry for GetPropertyDefinedString, and NumJctTypePipes is synced to the actual
    ''' count either way.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        Dim ReturnValue As Boolean = True
        ' Any pipe count other than three, higher or lower, fails the check.
        If Parent.NumberOfPipes <> 3 Then ReturnValue = False
        ' The sync happens even when the check fails.
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes
        ' Entries are appended without resizing, relying on the room the
        ' GetPropertyDefinedString(-2) reset created.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If ReturnValue Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Records a defined or undefined entry for each required value and returns False if any is
    ''' undefined. Percent open and both coefficients are always checked; the event value units,
    ''' operators and multi-condition operators are checked only for the modes that use them.
    ''' AllowExtendedResults is not used.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        Dim ReturnValue As Boolean = True
        ' Negative values, such as the -1 default, count as undefined.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Percent Open"
        If PctOpen < 0 Then
            ReturnValue = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Cv/Kv Pipe #1"

        '------------------------------------------
        If CvKv1 < 0 Then
            ReturnValue = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Cv/Kv Pipe #2"

        If CvKv2 < 0 Then
            ReturnValue = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If
        '----------------------------------------------------
        If AbsoluteTime >= 1 And EventParameterType(EventParameter(0)) <= 2 Then
            ' Event value units are checked only when EventParameterType is 2 or less; the label
            ' drops "First" for the single-event mode (1).
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If
            ' Units that UnitsExist does not recognise, such as the "None" default, leave the
            ' value undefined.
            If Not UnitsExist(EventValueUnits(0)) Then
                ReturnValue = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        ' The second event is checked only for dual-event modes (2 and 3).
        If AbsoluteTime >= 2 And EventParameterType(EventParameter(1)) <= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
            If Not UnitsExist(EventValueUnits(1)) Then
                ReturnValue = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        If AbsoluteTime >= 1 Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If
            ' An operator of operatorEqualTo, or a negative one such as the -1 default, is treated
            ' as undefined.
            If EventOperator(0) = operatorEnum.operatorEqualTo Or EventOperator(0) < 0 Then
                ReturnValue = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        If AbsoluteTime >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            If EventOperator(1) = operatorEnum.operatorEqualTo Or EventOperator(1) < 0 Then
                ReturnValue = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        '----------------------------------------------------


        If AbsoluteTime >= 1 And EventParameter(0) = 31 Then
            ' Parameter 31 adds a multi-condition entry whose status is decided by the simple
            ' events it references.
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If

            ' The entry's status is set only when the operator is positive and its "M"-prefixed
            ' key exists in the list.
            If EventOperator(0) > 0 Then
                ' Example: operator 12 is looked up as "M012".
                If TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) Then
                    Dim TestInfo As TransientEventMultiCondition = TransientEventMultiConditionList("M" & Format(EventOperator(0), "000"))
                    ' Any referenced simple event that uses operatorEqualTo marks the entry
                    ' undefined and ends the scan.
                    For Each et As String In TestInfo.Events 'list of simple event keys
                        If TransientEventSimpleList(et).Data.EventOperator = operatorEnum.operatorEqualTo Then
                            ReturnValue = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next et
                End If
            End If
        End If

        ' Same multi-condition check for the second event, applied only in dual-event modes.
        If AbsoluteTime >= 2 And EventParameter(1) = 31 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"
            If EventOperator(1) > 0 Then
                If TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) Then
                    Dim TestInfo As TransientEventMultiCondition = TransientEventMultiConditionList("M" & Format(EventOperator(1), "000"))
                    For Each et As String In TestInfo.Events 'list of simple event keys
                        If TransientEventSimpleList(et).Data.EventOperator = operatorEnum.operatorEqualTo Then
                            ReturnValue = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next et
                End If
            End If
        End If
        ' False if any entry recorded above was undefined.
        Return ReturnValue
    End Function


    ''' <summary>
    ''' Swaps percent open between the user value and the solver result for GSC parameter 0. Without
    ''' ResetFlag, the user value is stored in mvarStoredPctOpen and the solver value is shown; with
    ''' ResetFlag, the stored value is put back. The coefficients are re-interpolated either way.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeAll, solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        ' Calls must be paired: a second non-reset call would overwrite the stored
                        ' user value with the solver value already on display.
                        If Not ResetFlag Then
                            mvarStoredPctOpen = PctOpen
                            PctOpen = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                        Else
                            PctOpen = mvarStoredPctOpen
                        End If
                        ' Unlike the grid and API paths, the coefficients are re-interpolated here
                        ' without checking for a negative percent or an empty table.
                        CvKv1 = OpenPctInfo.GetInterpolatedValue(PctOpen, 1, True, False, 0)
                        CvKv2 = OpenPctInfo.GetInterpolatedValue(PctOpen, 3, True, False, 0)

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Returns the solver percent open in user units ("Percent") and sets the ByRef SolverValue to
    ''' the fraction. Example: PctOpenSolver 40 gives SolverValue 0.4 and returns 40. The XTS type
    ''' reports only when TransientExists; otherwise the result is 0 and ReturnUnits stays empty.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single

        ReturnUnits = ""
        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeXTS
                ' Any other solver value type, or an XTS request without a transient, returns the
                ' default 0.
                If TransientExists Then
                    SolverValue = PctOpenSolver / 100.0!
                    GetSolverValueInUserUnits = SolverValue * 100.0!
                    ReturnUnits = "Percent"
                End If
            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        ' Dividing by 100 and then multiplying by 100 gives back the stored
                        ' percent; only SolverValue holds the fraction.
                        SolverValue = PctOpenSolver / 100.0!
                        GetSolverValueInUserUnits = SolverValue * 100.0!
                        ReturnUnits = "Percent"
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Walks the scenario and parent data strings field by field in lockstep, using slot numbers
    ''' that follow BuildJctTypeData's field order. Slots 1 to 3 are percent and coefficients, 4 and
    ''' 5 the two tables, 6 and 7 the sizing flag and constraint count, 2708 the variable-length
    ''' name list, 9 the cost description, 10 to 30 the 21 transient and event scalars, 31 and 32
    ''' the transient sets, and 33 the loss type. CompareDataString appends results to TempString;
    ''' for ActionType 4, slots taken from the scenario record their origin.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, _
                                       ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, _
                                       ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, _
                                       Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        If EXE_Mode Then On Error Resume Next
        Dim TempString As String = ""
        Dim DataString As String
        Dim ScenarioVarString As String
        Dim ParentVarString As String
        Dim ScenarioErrFlag As Integer
        Dim ParentErrFlag As Integer
        Dim varCode As Integer
        Dim DataSource As datasourceEnum
        Dim SlotNumber As Integer
        '---------------------------------------------------------------------------------------
        Dim localIndex As Integer
        Dim ArrayIndex As Integer
        Dim RecCount As Integer
        '---------------------------------------------------------------------------------------
        If ScenarioAppNum < 0 Then 'use data version if AppNum not specified
            ' Without a scenario application number, both data versions are taken from this type's
            ' version number.
            ScenarioDataVer = Me.JctTypeVerNum
            ParentDataVer = Me.JctTypeVerNum
        End If

        ' IPos and ParentPos advance together, so both strings must hold the same field layout.
        For localIndex = 1 To 3
            Call GetStringData(ScenarioString, IPos, SepType, ScenarioVarString, ScenarioErrFlag, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentErrFlag, True)
            Call CompareDataString(ActionType, TempString, ScenarioVarString, ParentVarString, DataSource, JctTypeDataSource, ScenarioErrFlag, ParentErrFlag, 0)
            ' Origins are recorded only for ActionType 4 and only when the compared value came
            ' from the scenario.
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(localIndex, ScenarioName)
        Next localIndex
        ' Data set slots are handled by ScenarioMgr.BuildRawDataScenarioData, which consumes a
        ' whole embedded table.
        SlotNumber = 4
        ' Slot 4 is the open-percent table and slot 5, next, the loss multiplier table.
        DataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
        TempString = TempString + DataString
        If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(SlotNumber, ScenarioName)

        SlotNumber = 5
        DataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
        TempString = TempString + DataString
        If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(SlotNumber, ScenarioName)

        ' With ActionType 3, the sizing, constraint and transient slots (6 to 32) are not read.
        If ActionType <> 3 Then
            For localIndex = 6 To 7
                Call GetStringData(ScenarioString, IPos, SepType, ScenarioVarString, ScenarioErrFlag, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentErrFlag, True)
                If localIndex = 7 Then
                    ' The constraint count at slot 7 is read through SetCounterFieldInfo, which
                    ' supplies the record count and varCode for the variable-length name list.
                    Call SetCounterFieldInfo(ActionType, 1, RecCount, IPos, ScenarioString, ArrayIndex, ParentPos, ParentString, SepType, ScenarioVarString, ParentVarString, ScenarioErrFlag, varCode, 0)
                Else
                    varCode = 0
                End If
                Call CompareDataString(ActionType, TempString, ScenarioVarString, ParentVarString, DataSource, JctTypeDataSource, ScenarioErrFlag, ParentErrFlag, varCode)
                If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(localIndex, ScenarioName)
            Next localIndex
            ' Slot 2708 covers the variable-length constraint names; RecCount comes from the
            ' counter read at slot 7.
            SlotNumber = 2708
            Call CompareVariableDataString(ActionType, 1, SlotNumber, 1, TempString, RecCount, IPos, ScenarioString, ArrayIndex, ParentPos, ParentString, SepType, JctTypeDataSource, _
                                           ScenarioName, varCode, False, -999)
            ' Slot 9 is the cost description that follows the names.
            For localIndex = 9 To 9
                Call GetStringData(ScenarioString, IPos, SepType, ScenarioVarString, ScenarioErrFlag, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentErrFlag, True)
                Call CompareDataString(ActionType, TempString, ScenarioVarString, ParentVarString, DataSource, JctTypeDataSource, ScenarioErrFlag, ParentErrFlag, 0)
                If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(localIndex, ScenarioName)
            Next localIndex
        End If
        If ActionType <> 3 Then 'OptFlag not compared when copying
            ' Slots 10 to 30 are five transient scalars followed by eight fields for each of the
            ' two events, 5 + 16 = 21 fields.
            For localIndex = 10 To 30
                Call GetStringData(ScenarioString, IPos, SepType, ScenarioVarString, ScenarioErrFlag, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentErrFlag, True)
                Call CompareDataString(ActionType, TempString, ScenarioVarString, ParentVarString, DataSource, JctTypeDataSource, ScenarioErrFlag, ParentErrFlag, 0)
                If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(localIndex, ScenarioName)
            Next localIndex
        End If
        If ActionType <> 3 Then
            SlotNumber = 31
            DataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            TempString = TempString + DataString
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(SlotNumber, ScenarioName)
        End If
        If ActionType <> 3 Then
            SlotNumber = 32
            DataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            TempString = TempString + DataString
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(SlotNumber, ScenarioName)
        End If
        ' Slot 33, the loss type, is compared for every ActionType.
        For localIndex = 33 To 33
            Call GetStringData(ScenarioString, IPos, SepType, ScenarioVarString, ScenarioErrFlag, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVarString, ParentErrFlag, True)
            Call CompareDataString(ActionType, TempString, ScenarioVarString, ParentVarString, DataSource, JctTypeDataSource, ScenarioErrFlag, ParentErrFlag, 0)
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(localIndex, ScenarioName)
        Next localIndex
        ' The combined comparison text for all slots that were processed.
        Return TempString
    End Function
    ''' <summary>
    ''' Records which scenario supplied each data group by mapping a scenario slot number onto an
    ''' origin index from 2 to 17. Slots that belong together share one index: 7 and 8 for the
    ''' constraints, 12 and 13 for the two repeat flags, 15 to 22 for the first event and 23 to 30
    ''' for the second.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next

        ' Slot numbers follow BuildJctTypeScenarioData's field order, while the origin indexes
        ' group them for display.
        Select Case SlotNumber
            Case 1
                mvarDataOrigin(2) = ScenarioName
            Case 2
                mvarDataOrigin(4) = ScenarioName
            Case 3
                mvarDataOrigin(5) = ScenarioName
            Case 4
                mvarDataOrigin(3) = ScenarioName
            Case 5
                mvarDataOrigin(8) = ScenarioName
            Case 6
                mvarDataOrigin(6) = ScenarioName
            ' Slot 8 shares index 7, so the constraint names and their count report one origin.
            Case 7, 8
                mvarDataOrigin(7) = ScenarioName
            Case 9
                mvarDataOrigin(9) = ScenarioName
            Case 10
                mvarDataOrigin(12) = ScenarioName
            Case 11
                mvarDataOrigin(13) = ScenarioName
            Case 12, 13
                mvarDataOrigin(14) = ScenarioName
            Case 14
                mvarDataOrigin(15) = ScenarioName
            ' Each event's eight fields report a single origin.
            Case 15 To 22
                mvarDataOrigin(16) = ScenarioName
            Case 23 To 30
                mvarDataOrigin(17) = ScenarioName
            Case 31
                mvarDataOrigin(10) = ScenarioName
            Case 32
                mvarDataOrigin(11) = ScenarioName
        End Select
    End Sub
    ''' <summary>
    ''' Sets type-level constants: the display name, a limit of three pipes, an empty display list
    ''' and data version 8.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        JctTypeName = JunctionTypeText(27)
        mvarMaxNumPipes = 3
        mvarNumMDParameters = 0
        ' BuildJctTypeScenarioData uses this version when no scenario application number is given.
        JctTypeVerNum = 8
    End Sub
    ''' <summary>
    ''' Sizes the per-event and per-set arrays and the origin arrays, sets the open-percent support
    ''' flag, then applies the type constants.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' ReDim to 1 gives bounds 0 to 1: slot 0 for the first transient set and event, slot 1 for
        ' the second.
        ReDim mvarTransientData(1), mvarRepeatTransient(1), mvarEventParameter(1), mvarEventOperator(1), mvarEventValue(1), mvarEventValueUnits(1), mvarEventFirstLocation(1), mvarEventFirstObject(1), mvarEventSecondLocation(1), _
         mvarEventSecondObject(1)
        ValveTypeSupportsOpenPct = True
        ReDim mvarEventFirstObjectIndex(1), mvarEventSecondObjectIndex(1)
        ' Bounds 0 to 17 fit SetDataOrigin's highest index, 17.
        ReDim mvarDataOrigin(17), mvarDataOriginDisplay(17)
        ' Runs after the arrays exist, although it only sets scalar constants.
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Builds the default model display list: the first NumBefore IDs from CommonArray, then this
    ''' type's 12 IDs, then the next NumAfter IDs from CommonArray. Example: NumBefore 3 and
    ''' NumAfter 2 give 17 entries, with this type's IDs at 4 to 15 and CommonArray(4) and (5) at 16
    ''' and 17.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim TempSingMDParam As Integer = 12
        Dim LoopCounter As Integer

        ' The list is 1-based, so its upper bound equals its length.
        mvarNumMDParameters = NumBefore + TempSingMDParam + NumAfter          'dim off a local param to get a place holder
        ReDim mvarMDParameters(mvarNumMDParameters)
        For LoopCounter = 1 To NumBefore
            mvarMDParameters(LoopCounter) = CommonArray(LoopCounter)
        Next LoopCounter
        ' Order of this type's IDs: special condition, loss model, percent open, both
        ' coefficients, first transient data, percent form, transient special condition, repeat,
        ' initiation, first event and second event.
        mvarMDParameters(NumBefore + 1) = jctthreewayvalvelistItems.jctthreewayvalvelistSpecialCondition
        mvarMDParameters(NumBefore + 2) = jctthreewayvalvelistItems.jctthreewayvalvelistLossType
        mvarMDParameters(NumBefore + 3) = jctthreewayvalvelistItems.jctthreewayvalvelistOpenPct
        mvarMDParameters(NumBefore + 4) = jctthreewayvalvelistItems.jctthreewayvalvelistCv1Value
        mvarMDParameters(NumBefore + 5) = jctthreewayvalvelistItems.jctthreewayvalvelistCv2Value
        mvarMDParameters(NumBefore + 6) = jctthreewayvalvelistItems.jctthreewayvalvelistFirstTransientData
        mvarMDParameters(NumBefore + 7) = jctthreewayvalvelistItems.jctthreewayvalvelistPctValues
        mvarMDParameters(NumBefore + 8) = jctthreewayvalvelistItems.jctthreewayvalvelistTransientSpecialCondition
        mvarMDParameters(NumBefore + 9) = jctthreewayvalvelistItems.jctthreewayvalvelistRepeatTransient
        mvarMDParameters(NumBefore + 10) = jctthreewayvalvelistItems.jctthreewayvalvelistAbsoluteTime
        mvarMDParameters(NumBefore + 11) = jctthreewayvalvelistItems.jctthreewayvalvelistFirstEvent
        mvarMDParameters(NumBefore + 12) = jctthreewayvalvelistItems.jctthreewayvalvelistSecondEvent
        ' CommonArray is read past NumBefore, so it must hold NumBefore + NumAfter entries from
        ' index 1.
        For LoopCounter = 1 To NumAfter
            mvarMDParameters(NumBefore + TempSingMDParam + LoopCounter) = CommonArray(NumBefore + LoopCounter)
        Next LoopCounter
    End Sub
    ''' <summary>
    ''' Prepares the solver fields from user input before an analysis. It converts each split pipe
    ''' coefficient into both Cv and Kv form according to mvarLossType, zeroes branches closed by
    ''' the parent's special condition, marks closed branches with K = -1, and copies everything
    ''' into the Solver fields. Transient runs also decide TransientExists and reset StartIndex.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        Dim PipeIndex As Integer
        ' The solver starts from the user percent open.
        PctOpenSolver = PctOpen
        ' Type 0 means the stored values are Cv; any other value means they are Kv.
        If Me.mvarLossType = 0 Then
            SteadyCV1 = mvarCvKv1
            SteadyCV2 = mvarCvKv2
            SteadyKV1 = Cv_To_Kv(SteadyCV1)
            SteadyKV2 = Cv_To_Kv(SteadyCV2)
        Else
            SteadyCV1 = Kv_To_Cv(mvarCvKv1)
            SteadyCV2 = Kv_To_Cv(mvarCvKv2)
            SteadyKV1 = mvarCvKv1
            SteadyKV2 = mvarCvKv2
        End If


        ' Condition 3 closes pipe #1, 4 closes pipe #2, and 1 closes both, the same codes
        ' UpdateSpecCond derives from zero coefficients.
        Select Case JctObj(ParentJctIndex).SpecialCondition
            Case 3
                SteadyCV1 = 0.0!
                SteadyKV1 = 0.0!
            Case 4
                SteadyCV2 = 0.0!
                SteadyKV2 = 0.0!
            Case 1
                SteadyCV1 = 0.0!
                SteadyCV2 = 0.0!
                SteadyKV1 = 0.0!
                SteadyKV2 = 0.0!
        End Select
        ' Pipe #1's values are paired with the parent's second pipe here, and pipe #2's with the
        ' third, just below.
        PipeIndex = JctObj(ParentJctIndex).PipeIndex(2)
        ' A closed branch gets K = -1; an open branch keeps whatever SteadyK1 already held.
        If SteadyCV1 = 0.0! Then
            SteadyK1 = -1.0!
        ElseIf PipeIndex > 0 Then
        End If

        PipeIndex = JctObj(ParentJctIndex).PipeIndex(3)
        If SteadyCV2 = 0.0! Then
            SteadyK2 = -1.0!
        ElseIf PipeIndex > 0 Then
        End If

        ' The Solver fields start equal to the steady values, including the zeroed closed
        ' branches.
        Cv1Solver = SteadyCV1 : Cv2Solver = SteadyCV2
        Kv1Solver = SteadyKV1 : Kv2Solver = SteadyKV2
        K1Solver = SteadyK1 : K2Solver = SteadyK2

        ' Only transient analyses set TransientExists and StartIndex.
        If SolverType = analysisTypeEnum.analysisTypeTransientXTS Then
            ' Any transient special condition of 1 or more disables the transient.
            If TransientSpecialCondition >= 1 Then
                TransientExists = False
            Else
                TransientExists = mvarTransientData(0).YDataVaries(1)
            End If
            ' The interval search restarts from the beginning of the data.
            StartIndex = 0
        End If
    End Sub
    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub
    Public Sub TransientUpdate()

    End Sub
    ''' <summary>
    ''' Checks that transient input agrees with steady input and returns False with a message when
    ''' it does not. The initial transient percent must match the steady percent, or be exactly 100
    ''' for relative data; absolute data must use "Percent" units; and a repeating set must start
    ''' and end on the same value. ReturnIssuesOnly returns only the bullet lines, which
    ''' CheckDataConsistency relies on.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean
        ' With transient features off or a steady analysis, there is nothing to check.
        If Not ShowTransientFeatures() Then Return True
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Return True

        Dim MessageList As New List(Of String), TransientData As Boolean, RelativeFlag As Boolean
        Dim SteadyValue As Single, SteadyUnits As String, DataType As String, TransientUnits As String
        Dim InitialValue As Single
        Dim PrefUnits As String, AddNote As String = "", ExtrapolatedData As Single, InterpDataAtInit As Single
        Dim FirstData As Single, FinalData As Single, Data2Initial As Single, ExtrapolatedData2 As Single, Data2Final As Single
        '-------------------------------------------------------------------------------------------------
        ErrorMessage = ""

        ' Only the first set decides whether any checking happens.
        TransientData = mvarTransientData(0).NumDataPoints > 0
        ' A transient special condition other than 0, or an empty first set, skips every check.
        If TransientSpecialCondition <> 0 Or Not TransientData Then Return True
        ' PctDependentValues 1 means relative data.
        RelativeFlag = PctDependentValues = 1
        SteadyValue = PctOpen
        SteadyUnits = "Percent"
        DataType = "open percent"
        TransientUnits = mvarTransientData(0).YUnits(1)
        ' Modes 2 and 3 use the second data set, so only they check its repeat consistency.
        Dim DataIsCyclic As Boolean = AbsoluteTime = 2 Or AbsoluteTime = 3
        PrefUnits = ComponentData.ParameterData.PreferredUnits(24)
        ' Time mode (0) evaluates the data at the simulation start time converted into the
        ' preferred time units; event modes evaluate it at time 0.
        If AbsoluteTime = 0 Then
            InitialValue = TransientControl.StartTimeSeconds * Convert_From_seconds(PrefUnits)
        Else
            InitialValue = 0
        End If
        ' The first X value is compared with the initial time to decide whether the initial value
        ' had to be extrapolated.
        ExtrapolatedData = mvarTransientData(0).XValue(1)
        ' Example: data starting at 2 s with an initial time of 0 s adds the note that the initial
        ' value was extrapolated to 0.
        If Not NearRealNumbers(ExtrapolatedData, InitialValue, 0.999) Then
            AddNote = " Note: Initial value was determined by extrapolation to " & InitialValue.ToString & " " & PrefUnits
            If AbsoluteTime = 0 Then
                AddNote = AddNote & " (Simulation Start Time)."
            Else
                AddNote = AddNote & "."
            End If
        End If

        FirstData = mvarTransientData(0).YValue(1, 1)

        ' The value checked against steady state is the one interpolated at the initial time, not
        ' the first data point.
        InterpDataAtInit = mvarTransientData(0).GetInterpolatedValue(InitialValue, 1, True, False, 0)
        FinalData = mvarTransientData(0).YValue(mvarTransientData(0).NumDataPoints, 1)

        ' Second-set values are read even when the second set is not used; only the cyclic modes
        ' check them.
        Data2Initial = mvarTransientData(1).YValue(1, 1)
        ExtrapolatedData2 = mvarTransientData(1).GetInterpolatedValue(InitialValue, 1, True, False, 0)
        Data2Final = mvarTransientData(1).YValue(mvarTransientData(1).NumDataPoints, 1)
        '-----------------------------------------------------------------------------------------
        If RelativeFlag Then
            ' Relative data must equal 100 exactly at the initial time, so a value of 99.99 is
            ' reported.
            If Not InterpDataAtInit = 100.0! Then
                MessageList.Add("The transient is specified as Relative to Steady-State, so the initial transient " & DataType & " (" & FormatStandard(InterpDataAtInit, True) & "%) must equal 100%." & AddNote)
            End If
        Else
            ' Absolute data must be near the steady percent; a steady 50% with 45% at the initial
            ' time is reported.
            If Not NearRealNumbers(InterpDataAtInit, SteadyValue, 0.999) Then
                MessageList.Add("The initial transient " & DataType & " (" & FormatStandard(InterpDataAtInit, True) & " " & TransientUnits & ") must equal the steady " & DataType & " (" & FormatStandard(SteadyValue, True) & " " & SteadyUnits & ")." & AddNote)
            End If
        End If
        ' Unit names are compared as text; relative data skips this check.
        If Not RelativeFlag Then
            If SteadyUnits <> TransientUnits Then MessageList.Add("The transient " & DataType & " units (" & TransientUnits & ") are not the same as the steady " & DataType & " units (" & SteadyUnits & ").")
        End If
        ' A repeating set must join up, so its first and final Y values must be near each other.
        If RepeatTransient(0) Then
            If Not NearRealNumbers(FirstData, FinalData, 0.999) Then
                MessageList.Add("The first transient is set to repeat. The first " & DataType & " value (" & FormatStandard(FirstData, True) & " " & TransientUnits & ") must equal the final " & DataType & " value (" & FormatStandard(FinalData, True) & " " & TransientUnits & ").")
            End If
        End If
        ' The second set's repeat is checked only for the cyclic and sequential dual modes.
        If DataIsCyclic Then
            If RepeatTransient(1) Then
                If Not NearRealNumbers(Data2Initial, Data2Final, 0.999) Then
                    MessageList.Add("The second transient is set to repeat. The first " & DataType & " value (" & FormatStandard(Data2Initial, True) & " " & TransientUnits & ") must equal the final " & DataType & " value (" & FormatStandard(Data2Final, True) & " " & TransientUnits & ").")
                End If
            End If
        End If

        ' No issues means consistent.
        If MessageList.Count = 0 Then Return True
        ' The heading and closing question are left out with ReturnIssuesOnly, but the leading
        ' blank line and bullets remain.
        If Not ReturnIssuesOnly Then ErrorMessage = "Transient input has one or more inconsistencies:" & vbCrLf
        ' CheckDataConsistency strips these two leading characters with Substring(2).
        ErrorMessage = ErrorMessage & vbCrLf
        For Each s As String In MessageList
            ' Each issue is a bullet character, a space, the text and a line break;
            ' CheckDataConsistency removes the first two characters of each line with Mid(line,
            ' 3).
            ErrorMessage = ErrorMessage & Chr(149) & " " & s & vbCrLf
        Next
        If Not ReturnIssuesOnly Then ErrorMessage = ErrorMessage & vbCrLf & "The transient cannot run until these problems are addressed." & vbCrLf & "Would you like to return to the property window?"
        Return False
    End Function

    ''' <summary>
    ''' Empties the display list, keeping slots 0 and 1 so ReDim Preserve can grow it again.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error Resume Next
        mvarNumMDParameters = 0
        ' The list is 1-based, so slot 1 is empty until SetJctTypeMDParam fills it.
        ReDim mvarMDParameters(1)
    End Sub
    ''' <summary>
    ''' Drops the model display snapshot.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub
    ''' <summary>
    ''' Adds one row to the multiplier table: diameter as X, multiplier as series 1 and actual loss
    ''' as series 2. Series 1 is the one GetLossMultiplierFromDiameter interpolates.
    ''' </summary>
    Public Sub AddLossMultiplier(ByRef Diam As Single, ByRef Multiplier As Single, ByRef LossActual As Single)
        If EXE_Mode Then On Error Resume Next
        Dim iRet As Integer
        With mvarLossMultipliers
            iRet = .AddXYData(Diam, Multiplier, 1, -2, False)
            iRet = .AddXYData(Diam, LossActual, 2, iRet, False)
        End With
    End Sub
    Public Sub SetSolverLossValue(ByRef NewPctOpen As Double)

    End Sub

    ''' <summary>
    ''' Loss model code; the display code knows 0 (Cv) and 7 (Kv).
    ''' </summary>
    Public Property LossType() As Integer
        Get
            Return mvarLossType
        End Get
        Set(ByVal value As Integer)
            mvarLossType = value
        End Set
    End Property
    ''' <summary>
    ''' Derives the parent junction's special condition from the coefficients. Both zero gives 1
    ''' (all closed), only pipe #1 zero gives 3, only pipe #2 zero gives 4, and anything else gives
    ''' 0. Example: CvKv1 0 and CvKv2 12 give 3; unspecified -1 values give 0.
    ''' </summary>
    Private Sub UpdateSpecCond()
        ' Without a parent index there is no junction to update.
        If ParentJctIndex = 0 Then Exit Sub
        ' Math.Abs lets a negative parent index reach the same junction.
        If CvKv1 = 0 And CvKv2 = 0 Then
            JctObj(Math.Abs(ParentJctIndex)).SpecialCondition = 1
        ElseIf CvKv1 = 0 Then
            JctObj(Math.Abs(ParentJctIndex)).SpecialCondition = 3
        ElseIf CvKv2 = 0 Then
            JctObj(Math.Abs(ParentJctIndex)).SpecialCondition = 4
        Else
            JctObj(Math.Abs(ParentJctIndex)).SpecialCondition = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns the parameter ID unchanged.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Dim Convert306 As Integer = OldI4Param
        Return OldI4Param
    End Function
    Private mvarSpecialConditionOptions As Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
    ''' <summary>
    ''' Created empty on first read and never filled here, so it always holds no options unless a
    ''' caller adds them.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions As Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
        Get
            ' Lazy creation means every read returns the same dictionary instance.
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
            End If
            Return mvarSpecialConditionOptions
        End Get

    End Property
    ''' <summary>
    ''' Adds transient consistency problems to ErrorList and records every ErrorList line as an
    ''' undefined property entry. It returns False when the transient check fails and the system
    ''' curve is not fixed-flow; an exception inside the Try returns the default False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim ReturnValue As Boolean = True
        Dim Message As String
        Try
            ' Only junctions with transient data are checked.
            If Parent.TransientDataExists Then
                If Not SteadyTransientConsistent(Parent, Message, True) Then
                    ' With a fixed-flow system curve the inconsistency is not reported, so
                    ' ReturnValue stays True.
                    If Not Parent.SystemCurveIsFixedFlow Then
                        ReturnValue = False
                        ' Removes the leading vbCrLf that SteadyTransientConsistent puts before
                        ' the bullet lines when ReturnIssuesOnly is set.
                        Message = Message.Substring(2) 'strip off the leading line break
                        ErrorList = ErrorList + Message
                    End If
                End If
            End If
            If ErrorList.Length > 0 Then
                ' Every line of ErrorList is processed, including any text the caller passed in,
                ' and the final element after the trailing line break is skipped by stopping at
                ' Count - 2.
                Dim lines() As String = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                For linenum As Integer = 0 To lines.Count - 2
                    mvarNumPropDefs += 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs), mvarPropDefStatus(mvarNumPropDefs)
                    ' Mid from position 3 drops the bullet and its space, leaving the issue text
                    ' as the entry label.
                    mvarPropDefString(mvarNumPropDefs) = Mid(lines(linenum), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            ' The result reflects only the transient check, not the lines added above.
            Return ReturnValue
        Catch ex As Exception
            'do nothing
        End Try

    End Function
End Class
