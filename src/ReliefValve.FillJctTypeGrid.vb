' Builds the relief valve's part of a property edit grid. It first renames the "Inlet Elevation"
' row to "Elevation" and drops "Outlet Elevation". It then appends a "Valve Model" section, a
' "Loss Model" section and an "Optional" section, plus a "Cost" section when full cost info is
' shown. Which rows appear depends on the valve's stored settings, above all LossType. The
' loss-type branch sets a flag that chooses between Cv-style rows (xT, FD, FL, diameter) and a
' single CdA row. Rows shared by all junctions come from the parent's FillEditGridJctCommon and
' fall under "Optional", ahead of the special-condition row.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class ReliefValve
	
    ''' <summary>
    ''' Each row is added with AddCheckBoxGridRow, passing a label, a display string and a numeric
    ''' code (102, 106 and so on). Rows appear in the order the calls are made.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon)
        Dim i As Integer
        Dim TempStr As String
        Dim LossStr As String
        Dim UsesVariableCV As Boolean
        Dim InsertListSeparator As String
        Dim HasSep As Boolean

        ' In EXE mode a failing statement is skipped and filling goes on, so the grid can end up
        ' partly filled. Otherwise errors propagate to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Curve-fit constants are joined with a comma unless the decimal symbol is itself a comma,
        ' in which case a colon is used. If ToSTR writes values such as 1,5 and 2,5, they join as
        ' "1,5:2,5" rather than the ambiguous "1,5,2,5".
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            InsertListSeparator = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            InsertListSeparator = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If

        'initialize string variables to "Unspecified"
        TempStr = "Unspecified"

        'Remove any elevation items
        With GEGrid
            ' The loop walks from the last row to the first, so RemoveItem shifting later rows up
            ' never moves a row that has yet to be checked. Property 0 of the cell in column 3 is
            ' compared with the labels.
            For i = .Rows - 1 To 0 Step -1
                If .Cell(0, i, 3) = "Inlet Elevation" Then
                    .TextMatrix(i, 3) = "Elevation"
                ElseIf .Cell(0, i, 3) = "Outlet Elevation" Then
                    .RemoveItem(i)
                End If
            Next
        End With

        'Add Type of Relief Valve
        HasSep = AddCheckBoxGridHeaderSection(GEGrid, "Valve Model", 0, 0)

        ' A ValveType outside these three values adds no valve type row.
        Select Case ValveType
            Case Bties.reliefvalveTypeEnum.relief_Internal
                HasSep = AddCheckBoxGridRow(GEGrid, "Valve Type", "Relief Valve (Internal)", 0, 106)
            Case Bties.reliefvalveTypeEnum.relief_ExitValve
                HasSep = AddCheckBoxGridRow(GEGrid, "Valve Type", "Relief Valve (At Exit)", 0, 106)
            Case Bties.reliefvalveTypeEnum.relief_InLineExitValve
                HasSep = AddCheckBoxGridRow(GEGrid, "Valve Type", "Relief Valve (Inline Exit)", 0, 106)
        End Select

        'Add Back Pressure
        If UnitsExist(BackPressureUnits) Then
            ' Each measured quantity gets a row only when its units exist, and the unit text is
            ' looked up from the pressure unit family.
            HasSep = AddCheckBoxGridRow(GEGrid, "Exit Pressure", ToSTR(BackPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), BackPressureUnits), 0, 108)
        End If

        'Add ExitTemperature
        If UnitsExist(ExitTemperatureUnits) And (GetAppNumber() <> 1 Or (GetAppNumber() = 1 And Not ComponentData.SystemData.VariableProperties < 2)) Then
            ' Exit temperature shows when its units exist and either the app number is not 1 or
            ' VariableProperties is at least 2. For example, app 1 with VariableProperties = 1
            ' hides it.
            HasSep = AddCheckBoxGridRow(GEGrid, "Exit Temperature", ToSTR(ExitTemperature) & " " & GetCustomDisplayUnit(7, ExitTemperatureUnits), 0, 134)
        End If

        'add backpressure option
        If Balanced Then
            ' The constant backpressure row always appears, showing "True" or "False" from
            ' Balanced.
            HasSep = AddCheckBoxGridRow(GEGrid, "Constant Backpressure", "True", 0, 125)
        Else
            HasSep = AddCheckBoxGridRow(GEGrid, "Constant Backpressure", "False", 0, 125)
        End If

        'Add Overpressure    
        If UnitsExist(OverPressureUnits) Then
            HasSep = AddCheckBoxGridRow(GEGrid, "Overpressure", ToSTR(OverPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), OverPressureUnits), 0, 127)
        End If

        'Add Set Pressure
        If UnitsExist(CrackPressureUnits) Then
            HasSep = AddCheckBoxGridRow(GEGrid, "Set Pressure", ToSTR(CrackPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), CrackPressureUnits), 0, 107)
        End If

        'Add Blowdown Pressure    
        If UnitsExist(BlowdownPressureUnits) Then
            HasSep = AddCheckBoxGridRow(GEGrid, "Blowdown Pressure", ToSTR(BlowdownPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily(), BlowdownPressureUnits), 0, 128)
        End If

        If Balanced Then
            ' Remote sensing is offered only for balanced valves.
            HasSep = AddCheckBoxGridRow(GEGrid, "Remote Sensing", "Apply Remote Sensing Settings", 0, 130)
        End If

        HasSep = AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0)

        ' The flag is raised by the constant Cv, constant Kv, variable Cv and variable Kv
        ' branches, and it picks the row set after this Select. A constant Cv with a negative user
        ' value leaves it False, so the CdA row is shown instead.
        UsesVariableCV = False
        'Add loss model parameters
        Select Case LossType
            Case reliefvalveLossTypeEnum.reliefValveLossTypeConstantCV
                ' A negative user loss value adds no loss row.
                If mvarUserLossValue >= 0 Then
                    HasSep = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Cv = " & ToSTR(mvarUserLossValue), 0, 102)
                    UsesVariableCV = True
                End If

            Case reliefvalveLossTypeEnum.reliefValveLossTypeConstantK
                If mvarUserLossValue >= 0 Then
                    HasSep = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K = " & ToSTR(mvarUserLossValue), 0, 102)
                End If


            Case reliefvalveLossTypeEnum.reliefValveLossTypeVariableCurveFit, reliefvalveLossTypeEnum.reliefValveLossTypeVariableXY
                ' Curve fit and X-Y loss types share one description string, with the final
                ' argument False.
                LossStr = GEGridCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), False)
                HasSep = AddCheckBoxGridRow(GEGrid, "Variable Loss Type", LossStr, 0, 102)
                ' CurveFitType 1 or -2 lists the constants, 2 shows X-Y interpolation, and any
                ' other value adds nothing more.
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    ' With no constants stored, the row reads "Unspecified".
                    If NumCurveFitConsts = 0 Then
                        HasSep = AddCheckBoxGridRow(GEGrid, "Constants", TempStr, 0, 105)
                    Else
                        ' The first constant starts the string and the rest are appended after a
                        ' separator. Three constants 1, 2, 3 give "1,2,3", or "1:2:3" when the
                        ' decimal symbol is a comma.
                        LossStr = ToSTR(CurveFitConstant(0))
                        For i = 1 To NumCurveFitConsts - 1
                            LossStr = LossStr & InsertListSeparator & ToSTR(CurveFitConstant(i))
                        Next
                        HasSep = AddCheckBoxGridRow(GEGrid, "Constants", LossStr, 0, 105)
                    End If
                ElseIf CurveFitType = 2 Then
                    HasSep = AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, 105)
                End If

            Case reliefvalveLossTypeEnum.reliefValveLossTypeVariableCv
                ' The linear option shows three fixed rows including the full-open Cv. The
                ' curve-fit option passes Balanced as the final argument of the description call.
                Select Case VariableDataType
                    Case lossdatatypeconstants.losscurveoption
                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Profile Type", "Linear based on setpoints", 0, 126)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Cv Loss Type", "Cv vs. Setpoint Data", 0, 102)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Full Open Loss", "Cv = " & ToSTR(mvarUserLossValue), 0, 103)
                    Case lossdatatypeconstants.losscurvefitoption
                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Profile Type", "Non-Linear", 0, 126)
                        If Balanced Then
                            LossStr = GEGridCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), True)
                        Else
                            LossStr = GEGridCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), False)
                        End If
                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Cv Loss Type", LossStr, 0, 102)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, 105)
                End Select
                ' This is set for every VariableDataType, including values that matched neither
                ' case above.
                UsesVariableCV = True

            Case reliefvalveLossTypeEnum.reliefValveLossTypeConstantKv
                If mvarUserLossValue >= 0 Then
                    HasSep = AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Kv = " & ToSTR(mvarUserLossValue), 0, 102)
                    UsesVariableCV = True
                End If
            Case reliefvalveLossTypeEnum.reliefValveLossTypeVariableKv
                Select Case VariableDataType
                    Case lossdatatypeconstants.losscurveoption
                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Profile Type", "Linear based on setpoints", 0, 126)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Kv Loss Type", "Kv vs. Setpoint Data", 0, 102)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Full Open Loss", "Kv = " & ToSTR(mvarUserLossValue), 0, 103)
                    Case lossdatatypeconstants.losscurvefitoption
                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Profile Type", "Non-Linear", 0, 126)
                        If Balanced Then
                            LossStr = GEGridCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), True)
                        Else
                            LossStr = GEGridCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits), False)
                        End If

                        HasSep = AddCheckBoxGridRow(GEGrid, "Variable Kv Loss Type", LossStr, 0, 102)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, 105)
                End Select
                UsesVariableCV = True

            ' Effective orifice area types add no loss rows and leave the flag False, so only the
            ' CdA row follows.
            Case reliefvalveLossTypeEnum.reliefValveLossTypeEffectiveOrificeArea_API, reliefvalveLossTypeEnum.reliefValveLossTypeEffectiveOrificeArea_BSI, reliefvalveLossTypeEnum.reliefValveLossTypeEffectiveOrificeArea_General

            Case reliefvalveLossTypeEnum.reliefValveLossTypeConstantCdA
                ' A CdA data source other than these two adds no rows here. Area values throughout
                ' use display family 1 and diameters use family 10.
                Select Case CdADataSource
                    Case effectiveorfareaSourceEnum.API526

                        HasSep = AddCheckBoxGridRow(GEGrid, "Constant CdA Loss Type", "Cd = " & ToSTR(mvarUserLossValue), 0, 102)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Effective Orifice Area", "API 526, Designation " & Get_API526_DesignationText(API526Designation) & ", " & ToSTR(FlowArea) & " " & GetCustomDisplayUnit(1, FlowAreaUnits), 0, 132)

                    Case effectiveorfareaSourceEnum.UserSpecified
                        HasSep = AddCheckBoxGridRow(GEGrid, "Constant CdA Loss Type", "Cd = " & ToSTR(mvarUserLossValue), 0, 102)
                        HasSep = AddCheckBoxGridRow(GEGrid, "Effective Orifice Area", "User Specified, " & ToSTR(FlowArea) & " " & GetCustomDisplayUnit(1, FlowAreaUnits), 0, 132)
                End Select

        End Select

        'Add restricted Area
        If UsesVariableCV Then
            ' The xT row shows mvarRestrictedArea with no unit, in the same grid code (109) that
            ' the CdA row uses otherwise.
            HasSep = AddCheckBoxGridRow(GEGrid, "xT", ToSTR(mvarRestrictedArea), 0, 109)
            ' FD and FL are shown only when positive. Zero or negative values read "Unspecified".
            If FD > 0 Then
                HasSep = AddCheckBoxGridRow(GEGrid, "FD", ToSTR(FD), 0, 115)
            Else
                HasSep = AddCheckBoxGridRow(GEGrid, "FD", TempStr, 0, 115)
            End If
            If FL > 0 Then
                HasSep = AddCheckBoxGridRow(GEGrid, "FL", ToSTR(FL), 0, 116)
            Else
                HasSep = AddCheckBoxGridRow(GEGrid, "FL", TempStr, 0, 116)
            End If
            If UnitsExist(IDUnits) Then
                HasSep = AddCheckBoxGridRow(GEGrid, "Valve Diameter", ToSTR(ID) & " " & GetCustomDisplayUnit(10, IDUnits), 0, 117)
            Else
                HasSep = AddCheckBoxGridRow(GEGrid, "Valve Diameter", TempStr, 0, 117)
            End If
        Else
            ' Without restricted-area units, CdA reads "Unspecified".
            If UnitsExist(RestrictedAreaUnits) Then
                HasSep = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, 109)
            Else
                HasSep = AddCheckBoxGridRow(GEGrid, "CdA", TempStr, 0, 109)
            End If
        End If

        ' The loss multipliers row appears only when the multiplier table holds at least one data
        ' point.
        If mvarLossMultipliers.NumDataPoints > 0 Then
            'add loss multipliers operation
            HasSep = AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, 112)
        End If

        ' A BaseAreaType outside these six values adds no base area row. The custom diameter case
        ' labels the row "Base Diameter" and uses diameter units.
        Select Case BaseAreaType
            Case baseareaTypeConstants.baseareaPipeUpstream
                HasSep = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, 110)
            Case baseareaTypeConstants.baseareaPipeDownstream
                HasSep = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, 110)
            Case baseareaTypeConstants.baseareaCustom
                HasSep = AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, BaseAreaUnits), 0, 110)
            Case baseareaTypeConstants.basediameterCustom
                HasSep = AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, BaseAreaUnits), 0, 110)
            Case baseareaTypeConstants.baseareaPipeUpstreamReduced
                HasSep = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, 110)
            Case baseareaTypeConstants.baseareaPipeDownstreamReduced
                HasSep = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, 110)
        End Select

        HasSep = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0)

        ' The parent's common rows must be added at this point so that they land under the
        ' "Optional" header and before the special condition row.
        Call Parent.FillEditGridJctCommon(GEGrid, Parent)

        'Add Special Condition
        Select Case Parent.SpecialCondition
            Case specialConditionEnum.specialConditionNone
                HasSep = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101)
            Case specialConditionEnum.specialConditionFailedClosed
                HasSep = AddCheckBoxGridRow(GEGrid, "Special Condition", "Failed Closed", 0, 101)
            Case specialConditionEnum.specialConditionFailedOpen
                HasSep = AddCheckBoxGridRow(GEGrid, "Special Condition", "Failed Open", 0, 101)
            ' Linestart and failing pressure boundary conditions add no special condition row.
            Case specialConditionEnum.specialConditionLinestart
            Case specialConditionEnum.specialConditionFailingPressureBoundary
            Case specialConditionEnum.specialConditionIgnoreRelief
                HasSep = AddCheckBoxGridRow(GEGrid, "Special Condition", "Ignore Relief Valve", 0, 101)
        End Select

        'Add option to import new CV vs xT data
        HasSep = AddCheckBoxGridRow(GEGrid, "Cv/xT Data", "Apply New Table", 0, 133)

        ' The cost section and its row are added only when ShowFullCostInfo returns True.
        If ShowFullCostInfo() Then

            'Add Cost Report Options
            HasSep = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0)

            ' Only an optimize flag of 2 reports "Included", and every other value reports "Not
            ' Included".
            Select Case mvarOptimizeFlag
                Case 2
                    HasSep = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 111)
                Case Else
                    HasSep = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 111)
            End Select
        End If

    End Function
End Class
