' Builds a spray junction's edit-grid rows, keeps its list of constraint names, and routes solver
' values into its solver fields. FillJctTypeGrid first rewrites the inherited elevation rows. It
' then adds sections and rows in a fixed order: loss model, pipe losses, transient data, optional
' and cost. The common junction rows come from Parent.FillEditGridJctCommon inside the Optional
' section. FindConstraint and RemoveConstraint share mvarConstraintName and mvarNumConstraints,
' with names stored at indices 1 to mvarNumConstraints, and RemoveConstraint takes an index like
' the one FindConstraint returns.
Imports ASTFT

Partial Friend Class Spray

	'Only solver variables not stored elsewhere need be stored in this way

	Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
        ' When EXE_Mode is set, a failing statement is skipped and execution continues, so a bad
        ' row call leaves the grid partly filled instead of raising an error.
        If EXE_Mode Then On Error Resume Next
        Dim sepStr As String
        Dim i As Integer
        ' Curve-fit constants are joined with a comma unless the decimal symbol is itself a comma,
        ' in which case the colon separator is used so that values such as 1,5 stay unambiguous.
        If DecimalSymbol <> CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            sepStr = CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            sepStr = CommonStrings.GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        Dim b As Boolean, SectionAdded As Boolean
        Dim TempStr As String
        Dim lc As String
        lc = "Unspecified"
        With GEGrid
            ' Rows are walked from the bottom up so that RemoveItem never shifts a row not yet
            ' visited. The inlet elevation row in column 3 is relabelled plain Elevation and the
            ' outlet elevation row is dropped.
            For i = .Rows - 1 To 0 Step -1
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, i, 3) = "Inlet Elevation" Then
                    .TextMatrix(i, 3) = "Elevation"
                ElseIf .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, i, 3) = "Outlet Elevation" Then
                    .RemoveItem(i)
                End If
            Next i
        End With
        ' Each AddCheckBoxGridRow call below passes a numeric id as its fifth argument.
        ' Alternative rows for the same setting share one id, such as 109 for both Flow Area
        ' labels.
        SectionAdded = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0, False, False)

        ' LossType 0 shows LossValue as Cd, and 1 shows it as a K sprinkler factor in flow units
        ' per square root of pressure units. 3 shows a variable loss followed by curve-fit and
        ' reference density rows, and any other value adds no loss row.
        If LossType = 0 Then
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Cd = " & CommonStrings.ToSTR(Me.LossValue), 0, 103, "", False, "")
        ElseIf LossType = 1 Then
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K Sprinkler = " & CommonStrings.ToSTR(Me.LossValue) & " " & "(" & GetCustomDisplayUnit(GetFlowUnitFamily, Me.FlowUnits) & " per square root " & GetCustomDisplayUnit(GetPressureUnitFamily, Me.PressureUnits) & ")", 0, 103, "", False, "")
        ElseIf LossType = 3 Then
            TempStr = Junction_Mod.GEGridCommonString(3,
            Me.PressureType, Me.FlowType,
            GetCustomDisplayUnit(GetPressureUnitFamily, Me.PressureUnits),
            GetCustomDisplayUnit(GetFlowUnitFamily, Me.FlowUnits), False)
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Variable Loss Type", TempStr, 0, 103, "", False, "")

            ' CurveFitType 1 or -2 lists the constants; with NumCurveFitConsts 3 and a comma
            ' separator, constants c0, c1 and c2 become "c0,c1,c2", while zero constants shows
            ' Unspecified. Type 2 shows X-Y Interpolated, and other types add no row.
            If CurveFitType = 1 Or CurveFitType = -2 Then
                If NumCurveFitConsts = 0 Then
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", lc, 0, 106, "", False, "")
                Else
                    TempStr = (CommonStrings.ToSTR(Me.CurveFitConstant(0)))
                    For i = 1 To NumCurveFitConsts - 1
                        TempStr = (TempStr & sepStr & CommonStrings.ToSTR(Me.CurveFitConstant(i)))
                    Next i
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", TempStr, 0, 106, "", False, "")
                End If
            ElseIf CurveFitType = 2 Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, 106, "", False, "")
            End If

            Select Case RefDensityType
                Case refdensityEnum.NoCorrection
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, 127, "", False, "")
                Case refdensityEnum.WaterAtSTP
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, 127, "", False, "")
                Case refdensityEnum.UserSpecified
                    ' A user-specified reference density is shown with its value and its units
                    ' from display family 8.
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits) & ")", 0, 127, "", False, "")
            End Select
        End If
        ' Missing exit pressure units still add the row as Unspecified. Missing exit temperature
        ' units add a row only when heat transfer is modeled.
        If UnitsExist(ExitPressureUnits) Then
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Pressure/HGL", CommonStrings.ToSTR(Me.ExitPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily, Me.ExitPressureUnits), 0, 107, "", False, "")
        Else
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Pressure/HGL", lc, 0, 107, "", False, "")
        End If
        If UnitsExist(ExitTemperatureUnits) Then
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Temperature", CommonStrings.ToSTR(Me.ExitTemperature) & " " & GetCustomDisplayUnit(GetPressureUnitFamily, Me.ExitTemperatureUnits), 0, 108, "", False, "")
        Else
            If IsHeatTransferModeled() Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Temperature", lc, 0, 108, "", False, "")
            End If
        End If

        ' SprayType 0 shows one Flow Area. SprayType 1 with LossType 1 shows only Number of
        ' Sprinklers. Any other SprayType 1 shows Flow Area Per Hole plus Number of Sparger Holes,
        ' and both counts read SpargerHoles.
        If SprayType = 0 Then
            If UnitsExist(FlowAreaUnits) Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Area", CommonStrings.ToSTR(Me.FlowArea) & " " & GetCustomDisplayUnit(1, Me.FlowAreaUnits), 0, 109, "", False, "")
            Else
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Area", lc, 0, 109, "", False, "")
            End If
        ElseIf SprayType = 1 And LossType = 1 Then
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Number of Sprinklers", CommonStrings.ToSTR(Me.SpargerHoles), 0, 111, "", False, "")
        ElseIf SprayType = 1 Then
            If UnitsExist(FlowAreaUnits) Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Area Per Hole", CommonStrings.ToSTR(Me.FlowArea) & " " & GetCustomDisplayUnit(1, Me.FlowAreaUnits), 0, 109, "", False, "")
            Else
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Area", lc, 0, 109, "", False, "")
            End If
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "Number of Sparger Holes", CommonStrings.ToSTR(Me.SpargerHoles), 0, 112, "", False, "")
        End If

        ' The CdA row is added in every case, showing Unspecified when its units don't exist.
        If UnitsExist(RestrictedAreaUnits) Then
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "CdA", CommonStrings.ToSTR(Me.RestrictedArea) & " " & GetCustomDisplayUnit(1, Me.RestrictedAreaUnits).Trim, 0, 126, "", False, "")

        Else
            b = CommonControls.AddCheckBoxGridRow(GEGrid, "CdA", lc, 0, 126, "", False, "")
        End If

        SectionAdded = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Pipe Losses", 0, 0, False, False)
        b = CommonControls.AddCheckBoxGridRow(GEGrid, "K Factor Data", "Apply New K Factor Data", 0, 110, "", False, "")
        b = CommonControls.AddCheckBoxGridRow(GEGrid, "Pipe Elevation Deltas", "Apply New Pipe Elevation Deltas", 0, 114, "", False, "")

        ' The whole transient section, ids 118 to 125, appears only when ShowTransientFeatures
        ' returns True.
        If ComponentData.ShowTransientFeatures() Then

            SectionAdded = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)
            ' A negative event parameter means no event is set and is shown as Undefined;
            ' otherwise GetEventText formats the stored value.
            If mvarEventParameter(0) < 0 Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 124, "", False, "")
            Else
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", Junction_Mod.GetEventText(EventParameter(0), False), 0, 124, "", False, "")
            End If
            If mvarEventParameter(1) < 0 Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 125, "", False, "")
            Else
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", Junction_Mod.GetEventText(EventParameter(1), False), 0, 125, "", False, "")
            End If

            ' AbsoluteTime values 0 to 3 map to the four initiation modes, and any other value
            ' adds no initiation row.
            Select Case AbsoluteTime
                Case 0
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 123, "", False, "")
                Case 1
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 123, "", False, "")
                Case 2
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 123, "", False, "")
                Case 3
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 123, "", False, "")
            End Select
            ' Each transient table reports Apply New Transient Data when YDataVaries(1) is True
            ' for it, and None otherwise.
            If mvarTransientData(0).YDataVaries(1) Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 118, "", False, "")
            Else
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 118, "", False, "")
            End If
            If mvarTransientData(1).YDataVaries(1) Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 119, "", False, "")
            Else
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 119, "", False, "")
            End If
            ' Repeat shows Yes if either of the two transients is set to repeat.
            If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 122, "", False, "")
            Else
                b = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 122, "", False, "")
            End If

            Select Case TransientSpecialCondition  'this is not a general feature because of associated user interface
                Case 0
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 121, "", False, "")
                Case 1
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 121, "", False, "")
            End Select


        End If

        SectionAdded = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
        ' The parent's common junction rows are inserted here, ahead of this spray's Special
        ' Condition row.
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)
        ' Only special conditions 0, 1 and 7 produce a row; any other value leaves the row out.
        Select Case Parent.SpecialCondition
            Case 0 : b = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101, "", False, "")
            Case 1 : b = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "Closed", 0, 101, "", False, "")
            Case 7 : b = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "No Inflow", 0, 101, "", False, "")
        End Select

        If ShowFullCostInfo() Then

            SectionAdded = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            ' Only an optimize flag of 2 reports Included; every other value reports Not Included.
            Select Case Me.mvarOptimizeFlag
                Case 2
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 115, "", False, "")
                Case Else  'no user interface
                    b = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 115, "", False, "")
            End Select
        End If

    End Function

	''' <summary>
	''' Searches indices 1 to mvarNumConstraints in order and stops at the first exact name match,
	''' returning True and setting ConstraintIndex to that index. With no match, or with zero
	''' constraints, it returns False and leaves ConstraintIndex as passed.
	''' </summary>
	Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        FindConstraint = False
        For i = 1 To mvarNumConstraints
            If mvarConstraintName(i) = ConstraintName Then
                FindConstraint = True
                ConstraintIndex = i
                Exit For
            End If
        Next i
    End Function

	''' <summary>
	''' Removes by index: later names shift down one slot, the count drops by one and the array is
	''' shrunk to the new count. For example, with three names and index 1, names 2 and 3 move to
	''' slots 1 and 2, and the array becomes 0 to 2.
	''' </summary>
	Public Function RemoveConstraint(ByRef ConstraintName As String,
                    ByRef ConstraintIndex As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        If ConstraintIndex < mvarNumConstraints Then
            For i = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(i) = mvarConstraintName(i + 1)
            Next i
        End If
        ' When the loop has run, i ends at the old count, so the vacated last slot is the one
        ' cleared before the array is shortened.
        mvarConstraintName(i) = ""
        mvarNumConstraints = mvarNumConstraints - 1
        ' ReDim Preserve keeps slot 0 and slots 1 to the new count; with a count of 0 only slot 0
        ' remains.
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
    End Function

	''' <summary>
	''' Acts only for the All or GSC value types, and GSCParameter picks the target; values other
	''' than 0, 3 and 5 change nothing. Parameter 0 scales by LossValue, so a ValueToSet of 0.5 with
	''' a LossValue of 0.6 gives a CdASolver of 0.3. Parameter 5 hands the value unchanged to the
	''' parent junction's CdASolverSet through JctObj.
	''' </summary>
	Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    Me.CdASolver = ValueToSet * Me.LossValue
                Case 3
                    Me.SpargerHolesSolver = ValueToSet
                    ' SpargerHolesSolver takes the value as given, while the stored SpargerHoles
                    ' is raised to at least 1, so 0 becomes 1.
                    If Me.SpargerHoles < 1 Then Me.SpargerHoles = 1
                Case 5
                    'The GSC and xts values are the same for other junctions.  That is, we don't bother translating on Into/Out.
                    JctObj(Me.ParentJctIndex).CdASolverSet(ValueToSet)
            End Select
        End If

    End Sub

End Class
