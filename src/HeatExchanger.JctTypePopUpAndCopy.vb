' Builds the text lines that describe a heat exchanger junction's settings, copies those settings
' from another heat exchanger junction, and checks the junction's pipe connections.
' FillJctTypePopUp works through the loss model, base area, heat transfer model, transient setup,
' special conditions and sizing level in a fixed order, filling a numbered slot for each shown
' setting. TypeFlag 2 (full report) adds "Unspecified" lines for unset values, while other values
' show only what is set. CopyJctTypeFrom raises LoadFlag during its bulk assignments and lowers it
' only for the final tube, base area and loss factor setup. JctConnectionsOK adds one "Pipe
' Connections" entry to the property definition list on each call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class HeatExchanger
    'Added in v3.5.2 for Thermal Network link option

    'added 05/13/09 from InspHeatExchanger.Tubes_Updated

    'Transient Data

    'Transient Paramters

    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
        'TypeFlag=1 -- fill just valid values (for popups in spreadsheet)
        'TypeFlag=2 -- fill info for full report
        'implements a user-entry numeric value for loss.
        If EXE_Mode Then
            ' In EXE mode a runtime error skips to the next statement instead of aborting, so a
            ' failing lookup or conversion can leave a line with empty or partial text; in other
            ' modes errors go to the caller.
            On Error Resume Next
        End If
        Dim i As Integer
        ' StrArr holds the output lines from index 1 upward and index 0 is never filled; FlagArr
        ' holds a numeric code at the same index as each line.
        Dim StrArr() As String
        Dim FlagArr() As Integer
        Dim DefaultString As String
        Dim LineCount As Integer
        Dim NumListLines As Integer
        Dim OutStr1, OutStr2 As String

        Dim SepChar As String 'Make separator character be semi-colon if Decimal symbol is comma
        ' The separator between curve fit constants must differ from the decimal symbol, or a list
        ' such as 1.5 and 2 could not be split back apart; the comma-type character is used unless
        ' the decimal symbol is that same character, in which case the colon-type character is
        ' used.
        If DecimalSymbol <> CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            SepChar = CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            SepChar = CommonStrings.GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If

        DefaultString = "Unspecified"
        ' Slots 0 to 40 are allocated. Counting the most lines any one path can add (3 loss, 1
        ' diameter, 1 base area, 1 type, 4 secondary fluid, 7 estimated U, 1 design factor, 2
        ' events, 5 transient, 1 special condition, 1 sizing) gives 27, so the fixed size is
        ' enough; any new lines must stay within it.
        NumListLines = 40
        ReDim StrArr(0 To NumListLines)
        ReDim FlagArr(0 To NumListLines)
        LineCount = 0
        Select Case LossType
            Case 1
                ' A negative user loss value means no value has been entered, so no K line is
                ' added. A value of 0 is still shown.
                If (mvarUserLossValue >= 0) Then
                    LineCount = LineCount + 1
                    StrArr(LineCount) = "K= " & ToSTR(mvarUserLossValue)
                    FlagArr(LineCount) = 102
                End If
            Case 2, 3 'Friction or Initial Condition
                LineCount = LineCount + 1
                ' Friction and initial condition losses share a common first line built from the
                ' loss, pressure and flow types together with their display units.
                StrArr(LineCount) = PopupCommonString(LossType, PressureType, FlowType, Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily, PressureUnits), Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily, FlowUnits))
                FlagArr(LineCount) = 102
                LineCount = LineCount + 1
                ' The flag and count are set before the text is known, so a CurveFitType other
                ' than 1, -2 or 2 still uses a slot but leaves its text empty.
                FlagArr(LineCount) = 105
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        StrArr(LineCount) = "Constants= " & DefaultString
                    Else
                        ' The constants are joined in index order. For example, NumCurveFitConsts
                        ' = 3 with constants 1, 2 and 3 gives "Constants= 1", then "1<sep>2", then
                        ' "1<sep>2<sep>3".
                        StrArr(LineCount) = "Constants= " & ToSTR(CurveFitConstant(0))
                        For i = 1 To NumCurveFitConsts - 1
                            StrArr(LineCount) = StrArr(LineCount) & SepChar & ToSTR(CurveFitConstant(i))
                        Next i
                    End If
                ElseIf CurveFitType = 2 Then
                    StrArr(LineCount) = "Loss Data: X-Y Interpolated"
                End If
                ' Reference density matters only when the flow or pressure type is 1, so it is
                ' listed only then.
                If FlowType = 1 Or PressureType = 1 Then 'Show Ref Density
                    Select Case RefDensityType
                        Case refdensityEnum.NoCorrection
                            ' Both TypeFlag 1 and 2 pass this test, so "No Correction" is left out
                            ' only when the caller passes 0.
                            If TypeFlag <> 0 Then
                                LineCount = LineCount + 1
                                StrArr(LineCount) = "Reference Density= No Correction"
                            End If
                        Case refdensityEnum.WaterAtSTP
                            LineCount = LineCount + 1
                            StrArr(LineCount) = "Reference Density= Water @STP"
                        Case refdensityEnum.UserSpecified
                            LineCount = LineCount + 1
                            ' The user density uses unit family 8 for its label and is formatted
                            ' with ToString rather than ToSTR like the other values.
                            StrArr(LineCount) = "Reference Density= " & RefDensityUserValue.ToString & " " & Units_Mod.GetCustomDisplayUnit(8, RefDensityUserUnits)
                    End Select
                End If
            Case Else

        End Select
        If TypeFlag = 2 Then
            ' Diameter-dependent loss multipliers are mentioned only in the full report, and only
            ' if at least one data point exists.
            If Me.mvarLossMultipliers.NumDataPoints > 0 Then
                LineCount = LineCount + 1
                FlagArr(LineCount) = 117
                StrArr(LineCount) = "Losses Change with Diameter"
            End If
        End If

        'add basearea stuff only when report shown or a user value is given
        If mvarBaseAreaType >= 2 Or TypeFlag = 2 Then
            LineCount = LineCount + 1
            FlagArr(LineCount) = 115
            ' Types 2 (area) and 3 (diameter) always show their value. Types 0 and 1 reach here
            ' only in report mode. Any other type in report mode still uses a slot but leaves its
            ' text empty.
            Select Case mvarBaseAreaType
                Case 0
                    If TypeFlag = 2 Then
                        StrArr(LineCount) = "Base Area= Upstream Pipe Area"
                    End If
                Case 1
                    If TypeFlag = 2 Then
                        StrArr(LineCount) = "Base Area= Downstream Pipe Area"
                    End If
                Case 2
                    StrArr(LineCount) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " _
                        & Units_Mod.GetCustomDisplayUnit(1, mvarBaseAreaUnits)
                Case 3
                    StrArr(LineCount) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " _
                        & Units_Mod.GetCustomDisplayUnit(10, mvarBaseAreaUnits)
            End Select
        End If

        ' All heat-transfer, transient and special-condition lines are skipped when heat transfer
        ' is not modeled for this junction.
        If IsHeatTransferModeled() Then
            LineCount = LineCount + 1
            FlagArr(LineCount) = 106
            StrArr(LineCount) = "Heat Exchanger Type: " & HeatExchTypeText(HexType)

            Select Case HexType
                Case 0
                    ' Each setting below follows the same pattern: if its units are set, the value
                    ' is shown with its trimmed unit label; otherwise the setting is listed as
                    ' "Unspecified" only in report mode.
                    If UnitsExist(HeatRateUnits) Then
                        'Constant heat input
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 107
                        StrArr(LineCount) = "Heat Rate= " & ToSTR(HeatRate) & " " & Units_Mod.GetCustomDisplayUnit(25, HeatRateUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 107
                        StrArr(LineCount) = "Heat Rate= " & DefaultString
                    End If

                ' HeatRate also stores the discharge temperature for types 7 and 8, the
                ' temperature rise for type 10 and the enthalpy rise for type 11. Only the unit
                ' family changes (7, 7, 21), so its meaning depends on HexType.
                Case 7, 8
                    'Constant Temperature or User-Defined Heat Addition or Removal
                    If UnitsExist(HeatRateUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 108
                        StrArr(LineCount) = "Discharge Temperature= " & ToSTR(HeatRate) & " " & Units_Mod.GetCustomDisplayUnit(7, HeatRateUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 108
                        StrArr(LineCount) = "Discharge Temperature= " & DefaultString
                    End If

                Case 10
                    'Constant Temperature Change
                    If UnitsExist(HeatRateUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 127
                        StrArr(LineCount) = "Temperature Rise= " & ToSTR(HeatRate) & " " & Units_Mod.GetCustomDisplayUnit(7, HeatRateUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 127
                        StrArr(LineCount) = "Temperature Rise= " & DefaultString
                    End If

                Case 11
                    'Constant BTU Addition
                    If UnitsExist(HeatRateUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 128
                        StrArr(LineCount) = "Enthalpy Rise= " & ToSTR(HeatRate) & " " & Units_Mod.GetCustomDisplayUnit(21, HeatRateUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 128
                        StrArr(LineCount) = "Enthalpy Rise= " & DefaultString
                    End If

                ' Both branches write the same text, so the line appears either when curve units
                ' exist or when a report is requested.
                Case 12
                    'Heat Rate Curve Fit Based on Flow Rate
                    If UnitsExist(HeatRateCurveUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 129
                        StrArr(LineCount) = "Heat Rate Variable"
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 129
                        StrArr(LineCount) = "Heat Rate Variable"
                    End If

                ' These types are the ones that calculate overall UA from secondary-fluid data, so
                ' they list four secondary-side inputs and then the inputs for the chosen overall
                ' U mode.
                Case 1 To 6, 9 'Shell and Tube With overall UA calculated
                    If UnitsExist(SecondFlowRateUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 109
                        StrArr(LineCount) = "Secondary Fluid Flow Rate= " & ToSTR(SecondFlowRate) & " " & Units_Mod.GetCustomDisplayUnit(5, SecondFlowRateUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 109
                        StrArr(LineCount) = "Secondary Fluid Flow Rate= " & DefaultString
                    End If

                    If UnitsExist(SecondSpecificHeatUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 110
                        StrArr(LineCount) = "Secondary Fluid Specific Heat= " & ToSTR(SecondSpecificHeat) & " " & Units_Mod.GetCustomDisplayUnit(16, SecondSpecificHeatUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 110
                        StrArr(LineCount) = "Secondary Fluid Specific Heat= " & DefaultString
                    End If

                    If UnitsExist(SecondInletTempUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 111
                        StrArr(LineCount) = "Secondary Fluid Inlet Temp.= " & ToSTR(SecondInletTemp) & " " & Units_Mod.GetCustomDisplayUnit(7, SecondInletTempUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 111
                        StrArr(LineCount) = "Secondary Fluid Inlet Temp.= " & DefaultString
                    End If

                    If UnitsExist(SecondAreaUnits) Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 112
                        StrArr(LineCount) = "Heat Transfer Area= " & ToSTR(SecondArea) & " " & Units_Mod.GetCustomDisplayUnit(1, SecondAreaUnits).Trim
                    ElseIf TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 112
                        StrArr(LineCount) = "Heat Transfer Area= " & DefaultString
                    End If

                    ' Only one of the three overall U modes adds lines. The estimated mode lists
                    ' the seven inputs used to estimate U, and the varying mode reuses flag 129
                    ' from the heat-rate curve type.
                    Select Case OverallUCalculationMode
                        Case OverallUMode.Constant
                            If UnitsExist(SecondConvCoefficientUnits) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 113
                                StrArr(LineCount) = "Overall Heat Transfer Coef.= " & ToSTR(SecondConvCoefficient) & " " & Units_Mod.GetCustomDisplayUnit(17, SecondConvCoefficientUnits).Trim
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 113
                                StrArr(LineCount) = "Overall Heat Transfer Coef.= " & DefaultString
                            End If

                        Case OverallUMode.VaryWithFlow
                            If UnitsExist(HeatRateCurveUnits) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 129
                                StrArr(LineCount) = "Heat Rate Variable"
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 129
                                StrArr(LineCount) = "Heat Rate Variable"
                            End If

                        Case OverallUMode.Estimated
                            If UnitsExist(MetalConductivityUnits) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 142
                                StrArr(LineCount) = "Conduction Coef.= " & ToSTR(MetalConductivity) & " " & Units_Mod.GetCustomDisplayUnit(15, MetalConductivityUnits).Trim
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 142
                                StrArr(LineCount) = "Conduction Coef.= " & DefaultString
                            End If

                            If UnitsExist(MetalThicknessUnits) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 143
                                StrArr(LineCount) = "Eff. Conductive Length= " & ToSTR(MetalThickness) & " " & Units_Mod.GetCustomDisplayUnit(0, MetalThicknessUnits).Trim
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 143
                                StrArr(LineCount) = "Eff. Conductive Length= " & DefaultString
                            End If

                            If UnitsExist(ConvectionCoeffUnits_Ref) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 144
                                StrArr(LineCount) = "Ref. Convective Coef.= " & ToSTR(ConvectionCoeff_Ref) & " " & Units_Mod.GetCustomDisplayUnit(17, ConvectionCoeffUnits_Ref).Trim
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 144
                                StrArr(LineCount) = "Ref. Convective Coef.= " & DefaultString
                            End If

                            If UnitsExist(MassFlowUnits_Ref) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 145
                                StrArr(LineCount) = "Ref. Mass Flow= " & ToSTR(MassFlow_Ref) & " " & Units_Mod.GetCustomDisplayUnit(5, MassFlowUnits_Ref).Trim
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 145
                                StrArr(LineCount) = "Ref. Mass Flow= " & DefaultString
                            End If

                            If UnitsExist(DynamicViscosityUnits_Ref) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 146
                                StrArr(LineCount) = "Ref. Dynamic Viscosity= " & ToSTR(DynamicViscosity_Ref) & " " & Units_Mod.GetCustomDisplayUnit(19, DynamicViscosityUnits_Ref).Trim
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 146
                                StrArr(LineCount) = "Ref. Dynamic Viscosity= " & DefaultString
                            End If

                            ' The exponent has no unit to check, so a positive value counts as set
                            ' and zero or a negative value counts as unspecified.
                            If ReynoldsRatioExponent > 0 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 147
                                StrArr(LineCount) = "Reynolds Ratio Exp.= " & ToSTR(ReynoldsRatioExponent)
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 147
                                StrArr(LineCount) = "Reynolds Ratio Exp.= " & DefaultString
                            End If

                            If UnitsExist(SecondConvectionCoefficientUnits) Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 148
                                StrArr(LineCount) = "Secondary Convective Coef.= " & ToSTR(SecondConvectionCoefficient) & " " & Units_Mod.GetCustomDisplayUnit(17, SecondConvectionCoefficientUnits).Trim
                            ElseIf TypeFlag = 2 Then
                                LineCount = LineCount + 1
                                FlagArr(LineCount) = 148
                                StrArr(LineCount) = "Secondary Convective Coef.= " & DefaultString
                            End If
                    End Select
                ' Any HexType not matched above adds no type-specific lines.
                Case Else
                    'Types 0, 8, 10, 11  Do not use overall U
            End Select

            ' A design factor of exactly 1 is left out of pop-ups; any other value, for example
            ' 1.1, gives "Design Factor Heat Transfer= 1.1".
            If (TypeFlag = 2) Or DesignFactorHeatTransfer <> 1 Then
                LineCount = LineCount + 1
                FlagArr(LineCount) = 114
                StrArr(LineCount) = "Design Factor Heat Transfer= " & ToSTR(DesignFactorHeatTransfer)
            End If

            ' This is called before the event lines because OutStr1 and OutStr2, passed as its
            ' last two arguments, supply the first and second event descriptions used below.
            TransientEventMod.GenerateTransientEventStrings(mvarEventParameter, mvarEventOperator, mvarEventValue, mvarEventValueUnits, mvarEventFirstLocation, mvarEventFirstObject, mvarEventSecondLocation, mvarEventSecondObject, OutStr1, OutStr2)

            ' A negative event parameter marks an unset event. Outside report mode the event lines
            ' appear only when initiation is event-based (AbsoluteTime 1 or more) and at least one
            ' of the two events is set.
            If (TypeFlag = 2) Or ((AbsoluteTime >= 1) And ((mvarEventParameter(0) >= 0) Or (mvarEventParameter(1) >= 0))) Then
                LineCount = LineCount + 1
                FlagArr(LineCount) = 139
                ' In pop-up mode an unset first event still uses a slot, with empty text, when
                ' only the second event is set.
                If (mvarEventParameter(0) < 0) Then
                    If (TypeFlag = 2) Then StrArr(LineCount) = "First Event = Unspecified"
                Else
                    StrArr(LineCount) = "First Event = " & OutStr1
                End If
                ' Only AbsoluteTime 2 and 3 use two events, so the second event slot is added for
                ' them or for the report.
                If (AbsoluteTime >= 2) Or (TypeFlag = 2) Then
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 140
                    If (mvarEventParameter(1) < 0) Then
                        If (TypeFlag = 2) Then StrArr(LineCount) = "Second Event = Unspecified"
                    Else
                        StrArr(LineCount) = "Second Event = " & OutStr2
                    End If
                End If
            End If
            ' The transient block is shown when either transient data set has varying Y data, or
            ' always in the report.
            If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Or (TypeFlag = 2) Then
                LineCount = LineCount + 1
                FlagArr(LineCount) = 138
                ' AbsoluteTime values 0 to 3 each have a label; any other value leaves this slot's
                ' text empty.
                Select Case AbsoluteTime
                    Case 0
                        StrArr(LineCount) = "Transient Initiation: Start Time"
                    Case 1
                        StrArr(LineCount) = "Transient Initiation: Single Event"
                    Case 2
                        StrArr(LineCount) = "Transient Initiation: Cyclic Dual Events"
                    Case 3
                        StrArr(LineCount) = "Transient Initiation: Sequential Dual Events"
                End Select
                LineCount = LineCount + 1
                FlagArr(LineCount) = 133
                StrArr(LineCount) = "First Transient Data"
                If mvarTransientData(0).YDataVaries(1) Then
                    StrArr(LineCount) = StrArr(LineCount) & " = Exists"
                Else
                    StrArr(LineCount) = StrArr(LineCount) & " = Unspecified"
                End If
                ' As with events, the second transient data line applies only to the dual-event
                ' initiation modes or the report.
                If (AbsoluteTime >= 2) Or (TypeFlag = 2) Then
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 134
                    StrArr(LineCount) = "Second Transient Data"
                    If mvarTransientData(1).YDataVaries(1) Then
                        StrArr(LineCount) = StrArr(LineCount) & " = Exists"
                    Else
                        StrArr(LineCount) = StrArr(LineCount) & " = Unspecified"
                    End If
                End If
                If TypeFlag = 2 Then
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 137
                    StrArr(LineCount) = "Repeat Transient= "
                    ' Repeat is reported as Yes if either of the two transient slots repeats.
                    If (mvarRepeatTransient(0) Or mvarRepeatTransient(1)) Then
                        StrArr(LineCount) = StrArr(LineCount) & "Yes"
                    Else
                        StrArr(LineCount) = StrArr(LineCount) & "No"
                    End If
                End If
                ' Condition 1 is always shown because it changes how the transient data is used;
                ' condition 0 is shown only in the report.
                Select Case TransientSpecialCondition
                    Case 0
                        If TypeFlag = 2 Then
                            LineCount = LineCount + 1
                            FlagArr(LineCount) = 136
                            StrArr(LineCount) = "Transient Special Condition: None"
                        End If
                    Case 1
                        LineCount = LineCount + 1
                        FlagArr(LineCount) = 136
                        StrArr(LineCount) = "Transient Special Condition: Ignore Data"
                End Select
            End If

            ' The special condition is read from the parent junction rather than this object. Only
            ' values 0 (report only) and 2 add a line.
            Select Case Parent.SpecialCondition
                Case 0
                    If TypeFlag = 2 Then
                        LineCount = LineCount + 1
                        StrArr(LineCount) = "Special Condition: None"
                        FlagArr(LineCount) = 101
                    End If
                Case 2
                    LineCount = LineCount + 1
                    StrArr(LineCount) = "Special Condition: No Heat Transfer"
                    FlagArr(LineCount) = 101
            End Select
        End If


        ' When any automated sizing exists in the configuration, a sizing level line is always
        ' added, even for flags with no sizing meaning, which fall to "None".
        If IsAutomatedSizingUsedAny() Then 'Addition for Automated Sizing
            'Value must always be displayed IF configuration includes automated sizing (whether used or not)
            Select Case mvarOptimizeFlag
                ' OptimizeFlag 3 means cost is used in sizing and 2 means cost is reported only.
                ' For example, flag 3 gives "Sizing Level= Cost Used in Sizing".
                Case 2, 3
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 116
                    If mvarOptimizeFlag = 3 Then
                        StrArr(LineCount) = "Sizing Level= Cost Used in Sizing"
                    Else
                        StrArr(LineCount) = "Sizing Level= Cost Report Only"
                    End If
                Case 5
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 116
                    StrArr(LineCount) = "Sizing Level= Sized"
                Case Else
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 116
                    StrArr(LineCount) = "Sizing Level= None"
            End Select
        ElseIf ShowFullCostInfo() Then
            'Old cost report style
            Select Case mvarOptimizeFlag
                ' Without automated sizing, the older cost report wording is used: only flag 2
                ' counts as included.
                Case 2
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 116
                    StrArr(LineCount) = "Cost Report= Included"
                Case Else
                    LineCount = LineCount + 1
                    FlagArr(LineCount) = 116
                    StrArr(LineCount) = "Cost Report= Not Included"
            End Select
        End If


        ' The line count is stored on the object because the returned array is always 41 slots
        ' long. Callers should read only indices 1 through NumJctTypePopUpLines.
        NumJctTypePopUpLines = LineCount

        ' Only the string array is returned, as an Object, with slot 0 empty.
        FillJctTypePopUp = StrArr
    End Function


    ''' <summary>
    ''' Copies from OtherJct only when it is a heat exchanger junction; otherwise nothing is copied,
    ''' but the LossType default and final setup below still run. CopyLevel 6 copies only the
    ''' pressure-drop curve and reference density data, then returns early without the final setup.
    ''' Any other CopyLevel copies everything.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)
        'Originally written to copy the HEatExchanger sub object in CIS Only
        'Now being extended to copy the hex object for thermal links too.  Use LoadFlag to prevent
        '   un-needed calls to setup objects and coefficients.
        'CopyLevel = 6 - Copy Pressure calculation values only

        If EXE_Mode Then
            ' In EXE mode errors are skipped, so LoadFlag is still restored at the end even if one
            ' copied property fails.
            On Error Resume Next
        End If
        Dim K As Integer
        Dim otherhex As HeatExchanger
        Dim OldLoadFlag As Boolean

        ' The caller's LoadFlag is saved so it can be put back on both exits; the assignments
        ' below run with it raised.
        OldLoadFlag = LoadFlag
        LoadFlag = True
        If OtherJct.JctType = JunctionTypeEnum.HEAT_EXCH Then 'HEX Only
            otherhex = OtherJct.JHeatExch
            ' This early-return path leaves HexType, LossType, heat transfer, transient and tube
            ' settings unchanged and skips SetupHexTubeObj, CalcBaseArea and UpdateLossFactor.
            If CopyLevel = 6 Then
                Me.PressureType = otherhex.PressureType
                Me.PressureUnits = otherhex.PressureUnits
                Me.FlowType = otherhex.FlowType
                Me.FlowUnits = otherhex.FlowUnits
                Me.MaxGraphX = otherhex.MaxGraphX
                Me.CurveFitType = otherhex.CurveFitType
                Me.NumCurveFitConsts = otherhex.NumCurveFitConsts
                ' The loop bound reads the count just copied, and constants are written straight
                ' to the backing array. A count of 0 copies nothing, and entries above the new
                ' count keep their old values.
                For K = 0 To NumCurveFitConsts - 1
                    mvarCurveFitConstant(K) = otherhex.CurveFitConstant(K)
                Next K
                Me.RefDensityType = otherhex.RefDensityType
                Me.RefDensityUserValue = otherhex.RefDensityUserValue
                Me.RefDensityUserUnits = otherhex.RefDensityUserUnits
                LoadFlag = OldLoadFlag
                Exit Sub
            Else
                Me.HexType = otherhex.HexType
                Me.LossType = otherhex.LossType
                Me.PressureType = otherhex.PressureType
                Me.PressureUnits = otherhex.PressureUnits
                Me.FlowType = otherhex.FlowType
                Me.FlowUnits = otherhex.FlowUnits
                Me.MaxGraphX = otherhex.MaxGraphX
                Me.CurveFitType = otherhex.CurveFitType
                Me.NumCurveFitConsts = otherhex.NumCurveFitConsts
                ' Same constant copy as the pressure-only path, bounded by the newly copied
                ' NumCurveFitConsts.
                For K = 0 To NumCurveFitConsts - 1
                    mvarCurveFitConstant(K) = otherhex.CurveFitConstant(K)
                Next K
                Me.RefDensityType = otherhex.RefDensityType
                Me.RefDensityUserValue = otherhex.RefDensityUserValue
                Me.RefDensityUserUnits = otherhex.RefDensityUserUnits
                Me.HeatRate = otherhex.HeatRate
                Me.HeatRateUnits = otherhex.HeatRateUnits
                Me.SecondFlowRate = otherhex.SecondFlowRate
                Me.SecondFlowRateUnits = otherhex.SecondFlowRateUnits
                Me.SecondSpecificHeat = otherhex.SecondSpecificHeat
                Me.SecondSpecificHeatUnits = otherhex.SecondSpecificHeatUnits
                Me.SecondInletTemp = otherhex.SecondInletTemp
                Me.SecondInletTempUnits = otherhex.SecondInletTempUnits
                Me.SecondArea = otherhex.SecondArea
                Me.SecondAreaUnits = otherhex.SecondAreaUnits
                Me.SecondConvCoefficient = otherhex.SecondConvCoefficient
                Me.SecondConvCoefficientUnits = otherhex.SecondConvCoefficientUnits
                'Thermal Link Option
                Me.OverallUCalculationMode = otherhex.OverallUCalculationMode
                Me.MetalConductivity = otherhex.MetalConductivity
                Me.MetalConductivityUnits = otherhex.MetalConductivityUnits
                Me.MetalThickness = otherhex.MetalThickness
                Me.MetalThicknessUnits = otherhex.MetalThicknessUnits
                Me.ConvectionCoeff_Ref = otherhex.ConvectionCoeff_Ref
                Me.ConvectionCoeffUnits_Ref = otherhex.ConvectionCoeffUnits_Ref
                Me.MassFlow_Ref = otherhex.MassFlow_Ref
                Me.MassFlowUnits_Ref = otherhex.MassFlowUnits_Ref
                Me.DynamicViscosity_Ref = otherhex.DynamicViscosity_Ref
                Me.DynamicViscosityUnits_Ref = otherhex.DynamicViscosityUnits_Ref
                Me.ReynoldsRatioExponent = otherhex.ReynoldsRatioExponent
                Me.SecondConvectionCoefficient = otherhex.SecondConvectionCoefficient
                Me.SecondConvectionCoefficientUnits = otherhex.SecondConvectionCoefficientUnits
                Me.LinkThermalToHexNumber = otherhex.LinkThermalToHexNumber
                'Heat vs. Flow Curve
                Me.HeatRateRawDataFileName = otherhex.HeatRateRawDataFileName
                Me.HeatRateCurveUnits = otherhex.HeatRateCurveUnits
                Me.HeatRateFlowType = otherhex.HeatRateFlowType
                Me.HeatRateFlowUnits = otherhex.HeatRateFlowUnits
                Me.HeatRateMaxGraphX = otherhex.HeatRateMaxGraphX
                Me.HeatRateCurveFitType = otherhex.HeatRateCurveFitType
                Me.NumHeatRateCurveFitConsts = otherhex.NumHeatRateCurveFitConsts
                ' The heat-rate curve constants are copied through the property, bounded by the
                ' count copied on the previous line.
                For K = 0 To NumHeatRateCurveFitConsts - 1
                    Me.HeatRateCurveFitConstant(K) = otherhex.HeatRateCurveFitConstant(K)
                Next K
                Me.DesignFactorHeatTransfer = otherhex.DesignFactorHeatTransfer
                Me.LossValueUser = otherhex.LossValueUser

                'make the base area same as others
                Me.BaseAreaType = otherhex.BaseAreaType
                Me.BaseAreaValue = otherhex.BaseAreaValue
                Me.BaseAreaUnits = otherhex.BaseAreaUnits

                ' Existing multipliers are cleared before the other junction's set is copied in,
                ' and the diameter unit factor is recalculated afterward so it matches the copied
                ' data.
                Me.ClearAllLossMultipliers(False)
                'base area copy moved up so calcminarea in lossmult copy method would return correct value
                Me.mvarLossMultipliers.CopyMeFrom(otherhex.LossMultipliers)
                SetLossMultDiamUnitFactor()

                ' OtherJct.JHeatExch is the same object as otherhex, so the optimization flag
                ' comes from the same source.
                Me.CopyOptimizationData(OtherJct.JHeatExch)

                'Transients
                Me.PctDependentValues = otherhex.PctDependentValues
                Me.TransientSpecialCondition = otherhex.TransientSpecialCondition
                Me.RepeatTransient(0) = otherhex.RepeatTransient(0)
                Me.RepeatTransient(1) = otherhex.RepeatTransient(1)
                Me.AbsoluteTime = otherhex.AbsoluteTime
                ' Each of the two event and transient slots (0 and 1) is copied in turn. Values
                ' are read through the other object's properties and written to this object's
                ' backing fields. Transient data is cleared before it is copied.
                For K = 0 To 1
                    Me.mvarEventParameter(K) = otherhex.EventParameter(K)
                    Me.mvarEventOperator(K) = otherhex.EventOperator(K)
                    Me.mvarEventValue(K) = otherhex.EventValue(K)
                    Me.mvarEventValueUnits(K) = otherhex.EventValueUnits(K)
                    Me.mvarEventFirstLocation(K) = otherhex.EventFirstLocation(K)
                    Me.mvarEventFirstObject(K) = otherhex.EventFirstObject(K)
                    Me.mvarEventSecondLocation(K) = otherhex.EventSecondLocation(K)
                    Me.mvarEventSecondObject(K) = otherhex.EventSecondObject(K)
                    Me.ClearAllTransientData(K, False)
                    Me.mvarTransientData(K).CopyMeFrom(otherhex.TransientData(K))
                Next K
                ' Tube geometry and roughness are copied last, ahead of SetupHexTubeObj, which
                ' runs after the copy.
                Me.TubeInfoVersion = otherhex.TubeInfoVersion
                Me.TubeMaterial = otherhex.TubeMaterial
                Me.TubeSize = otherhex.TubeSize
                Me.TubeType = otherhex.TubeType
                Me.TubeID = otherhex.TubeID
                Me.TubeIDUnits = otherhex.TubeIDUnits
                Me.RoughnessDB = otherhex.RoughnessDB
                Me.RoughnessType = otherhex.RoughnessType
                Me.Roughness = otherhex.Roughness
                Me.RoughnessUnits = otherhex.RoughnessUnits
                Me.ScaleFactor = otherhex.ScaleFactor
                Me.TotalNumTubes = otherhex.TotalNumTubes
                Me.NumPasses = otherhex.NumPasses
                Me.PctBlockedTubes = otherhex.PctBlockedTubes
                Me.TubeLengthPerPass = otherhex.TubeLengthPerPass
                Me.TubeLengthUnits = otherhex.TubeLengthUnits
                Me.AdditionalLossFactor = otherhex.AdditionalLossFactor
                Me.NumThermalHexSections = otherhex.NumThermalHexSections
            End If
        End If

        ' A LossType of 0 is replaced by a user-specified loss with value -1 for the default
        ' report. This also runs when OtherJct was not a heat exchanger.
        If Me.LossType = 0 Then
            Me.LossType = 1 'for default hex report
            Me.LossValueUser = -1
        End If

        ' The tube object is set up while LoadFlag is still raised. LoadFlag is then lowered only
        ' for CalcBaseArea and UpdateLossFactor, and finally restored to its saved value, so a
        ' caller that was already loading stays in load mode.
        Call SetupHexTubeObj()
        LoadFlag = False
        CalcBaseArea()
        ' The loss factor is updated only when this object belongs to a real parent junction
        ' (index above 0).
        If ParentJctIndex > 0 Then UpdateLossFactor(diaChangeEnum.diaInput)
        LoadFlag = OldLoadFlag
    End Sub

    ''' <summary>
    ''' Only the optimize flag is copied; EXE-mode error skipping matches the other methods.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherHEX As HeatExchanger)
        If EXE_Mode Then
            On Error Resume Next
        End If
        With OtherHEX
            Me.mvarOptimizeFlag = .OptimizeFlag
        End With
    End Sub

    ''' <summary>
    ''' Returns True only if all three checks pass; any failing check sets False, and later checks
    ''' cannot reset it.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        Dim RetVal As Boolean

        RetVal = True
        ' A heat exchanger junction must join exactly two pipes.
        If Parent.NumberOfPipes <> 2 Then
            RetVal = False
        End If
        ' The two pipe numbers must have opposite signs. For example, 5 and -7 give 1 + (-1) = 0
        ' and pass, while 5 and 7 give 2 and fail.
        If System.Math.Sign(Parent.PipeNumber(1)) + System.Math.Sign(Parent.PipeNumber(2)) <> 0 Then
            RetVal = False
        End If
        ' Two zero pipe numbers would pass the sign check (0 + 0 = 0), so a zero first pipe is
        ' rejected here.
        If Parent.PipeNumber(1) = 0 Then
            RetVal = False 'Unless modified to allow the second pipe segment to be zero
        End If
        ' The stored pipe count is synced to the parent on every call, whether the checks pass or
        ' fail.
        If NumJctTypePipes <> Parent.NumberOfPipes Then  'for HEX patch with new junction
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        ' A new entry is appended on each call, never replaced, so repeated calls add more entries
        ' to the property definition list. Status 1 means the connections passed and 0 means they
        ' failed.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If RetVal = True Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

        JctConnectionsOK = RetVal
    End Function

End Class
