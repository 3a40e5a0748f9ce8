Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Windows.Forms
Imports System.Diagnostics.Debug
Imports CodeBase.GlobalDeclarations
Imports CodeBase.GlobalDeclarations.LangGroupEnum
Imports CodeBase.GlobalDeclarations.pumpsumOutputEnum
Imports CodeBase.ComponentData
Imports CodeBase.ComponentData.objtypesEnum
Imports CodeBase.Units_Mod
Imports CodeBase.CommonControls
Imports C1.Win.C1FlexGrid

Partial Module SolveMod

#Region "Transient Solution Step Time Functions"
	'=========================================================================================
	'=========================================================================================
	'=========================================================================================
	Private Sub UpdateAccumulatedData()

		Dim Pipe As Pipe_Cls
        Dim PipeIndex, Index, NumComps, JctIndex As Integer

		Dim MassIndex As Integer = -1
		Dim Comp() As Integer
		Dim ValueArray() As Double
		Dim MassFlowArray(), VolFlowArray(), OverallPowerArray() As Double
		Dim MotorPowerArray(), IdealPowerArray(), ShaftPowerArray() As Double
		Dim MassFlowThruArray(), VolFlowThruArray() As Double
		Dim AnyNegativeCoeffExist As Boolean


		'Pipe flow is already accelerated, but the overall volume flow is
		'just that:  artificial overall volume flow.

		For PipeIndex = 1 To MaxPipeIndex
			Pipe = PipeObj(PipeIndex)
			With Pipe
                ' Rectangle-rule integration using the rate at the end of the step. For example, a
                ' flow of 2.5 with DeltaTime 0.1 adds 0.25 to the running total.
                .OutputFlowAccPipe = .OutputFlowAccPipe + .OutputFlowPipe * DeltaTime
            End With
        Next PipeIndex

        ReDim MassFlowArray(MaxJctIndex)
        ReDim VolFlowArray(MaxJctIndex)
        ReDim MassFlowThruArray(MaxJctIndex)
        ReDim VolFlowThruArray(MaxJctIndex)
        ' These arrays run from 1 to MaxJctIndex, so element JctIndex lines up with
        ' JctObj(JctIndex). Entry 0 is unused.
        Call GetJctOutputVars(MassFlowArray, 27, "", 0, False, MassIndex, , 3, True)
        Call GetJctOutputVars(VolFlowArray, 28, "", 0, False, MassIndex, , 3, True)
        Call GetJctOutputVars(MassFlowThruArray, 29, "", 0, False, MassIndex, , 3, True)
        Call GetJctOutputVars(VolFlowThruArray, 30, "", 0, False, MassIndex, , 3, True)

        'generally on jcts, the deacceleration flag can be false and thus
        'we use the default output.
        For JctIndex = 1 To MaxJctIndex
            With JctObj(JctIndex)
                .OutputMassFlowAcc = .OutputMassFlowAcc + MassFlowArray(JctIndex) * DeltaTime
                .OutputVolFlowAcc = .OutputVolFlowAcc + VolFlowArray(JctIndex) * DeltaTime

                'For the flow thru output quantities on jcts, the deaccelerated flow is always used.  So we base blanking on the
                'deaccelerated values (which would be base 1 but base2 if we allowed producable quantities in the model to blank in subsequent heads).
                If MassFlowThruArray(JctIndex) > GetSpecialOutputFlags(objparamBase1) Then
                    .OutputMassFlowThruAcc = .OutputMassFlowThruAcc + MassFlowThruArray(JctIndex) * DeltaTime
                End If
                If VolFlowThruArray(JctIndex) > GetSpecialOutputFlags(objparamBase1) Then
                    .OutputVolFlowThruAcc = .OutputVolFlowThruAcc + VolFlowThruArray(JctIndex) * DeltaTime
                End If
            End With
        Next JctIndex

        If NumberOfComponentTypes(JunctionTypeEnum.PUMP) > 0 Then

            'Increment accumulated volume flows from pump curve calculation.

            NumComps = 0
            ' Comp is 1-based and sized to the pump count. The pump arrays below are filled in
            ' this same JctIndex order.
            ReDim Comp(NumberOfComponentTypes(JunctionTypeEnum.PUMP))
            For JctIndex = 1 To MaxJctIndex
                If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
                    NumComps = NumComps + 1
                    Comp(NumComps) = JctIndex
                End If
            Next JctIndex

            ' Worked out once and passed to all six pump calls, so every pump quantity for this
            ' step uses the same correction setting.
            AnyNegativeCoeffExist = ViscousPumpCorrectionsExist()
            ReDim MassFlowArray(NumComps)
            ReDim VolFlowArray(NumComps)
            ReDim OverallPowerArray(NumComps)
            ReDim IdealPowerArray(NumComps)
            ReDim ShaftPowerArray(NumComps)
            ReDim MotorPowerArray(NumComps)

            Call GetPumpSumOutputVars(NumComps, Comp, MassFlowArray, pumpsumMassFlow, "", 0, AnyNegativeCoeffExist, False, MassIndex)
            Call GetPumpSumOutputVars(NumComps, Comp, VolFlowArray, pumpsumVolumeFlow, "", 0, AnyNegativeCoeffExist, False, MassIndex)
            Call GetPumpSumOutputVars(NumComps, Comp, OverallPowerArray, pumpsumOverallPower, "", 0, AnyNegativeCoeffExist, False, MassIndex)
            Call GetPumpSumOutputVars(NumComps, Comp, IdealPowerArray, pumpsumIdealPower, "", 0, AnyNegativeCoeffExist, False, MassIndex)
            Call GetPumpSumOutputVars(NumComps, Comp, ShaftPowerArray, pumpsumShaftPower, "", 0, AnyNegativeCoeffExist, False, MassIndex)
            Call GetPumpSumOutputVars(NumComps, Comp, MotorPowerArray, pumpsumMotorPower, "", 0, AnyNegativeCoeffExist, False, MassIndex)

            ' Index must advance in the same junction order used to build Comp, otherwise a pump
            ' would receive another pump's values.
            Index = 0
            For JctIndex = 1 To MaxJctIndex
                If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
                    With JctObj(JctIndex).JPump
                        Index = Index + 1
                        .OutputMassFlowAcc = .OutputMassFlowAcc + MassFlowArray(Index) * DeltaTime
                        .OutputVolFlowAcc = .OutputVolFlowAcc + VolFlowArray(Index) * DeltaTime

                        If OverallPowerArray(Index) > GetSpecialOutputFlags(objparamBase1) Then
                            ' Each power rate is scaled by Convert_To_kW_hr("Btu") and by
                            ' DeltaTime before it is added, so all four power totals share one
                            ' scaling.
                            .OutputOverallPowerAcc = .OutputOverallPowerAcc + OverallPowerArray(Index) * Convert_To_kW_hr("Btu") * DeltaTime
                        End If
                        If IdealPowerArray(Index) > GetSpecialOutputFlags(objparamBase1) Then
                            .OutputIdealPowerAcc = .OutputIdealPowerAcc + IdealPowerArray(Index) * Convert_To_kW_hr("Btu") * DeltaTime
                        End If
                        If ShaftPowerArray(Index) > GetSpecialOutputFlags(objparamBase1) Then
                            .OutputShaftPowerAcc = .OutputShaftPowerAcc + ShaftPowerArray(Index) * Convert_To_kW_hr("Btu") * DeltaTime
                        End If
                        If MotorPowerArray(Index) > GetSpecialOutputFlags(objparamBase1) Then
                            .OutputMotorPowerAcc = .OutputMotorPowerAcc + MotorPowerArray(Index) * Convert_To_kW_hr("Btu") * DeltaTime
                        End If

                    End With
                End If
            Next JctIndex
        End If

        If NumberOfComponentTypes(JunctionTypeEnum.VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.THREE_WAY_VALVE) > 0 Then

            NumComps = 0
            ' Three-way valves are counted twice because each one contributes two entries to Comp.
            ReDim Comp(NumberOfComponentTypes(JunctionTypeEnum.VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) + 2 * NumberOfComponentTypes(JunctionTypeEnum.THREE_WAY_VALVE))

            For JctIndex = 1 To MaxJctIndex
                Select Case JctObj(JctIndex).JctType
                    Case JunctionTypeEnum.VALVE, JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.RELIEF_VALVE
                        NumComps = NumComps + 1
                        Comp(NumComps) = JctIndex
                    Case JunctionTypeEnum.THREE_WAY_VALVE
                        NumComps = NumComps + 1
                        Comp(NumComps) = JctIndex
                        NumComps = NumComps + 1
                        ' The second leg of a three-way valve is stored as the negated junction
                        ' index. Readers take Abs() to reach the junction and use the sign to tell
                        ' the legs apart.
                        Comp(NumComps) = -JctIndex
                End Select
            Next JctIndex

            ReDim MassFlowArray(NumComps)
            ReDim VolFlowArray(NumComps)

            Call GetValveSumOutputVars(NumComps, Comp, MassFlowArray, 3, "", 0, False, MassIndex)
            Call GetValveSumOutputVars(NumComps, Comp, VolFlowArray, 2, "", 0, False, MassIndex)

            Index = 0
            ' This loop must visit junctions in the same order and with the same per-type step
            ' count as the Comp build above. A three-way valve uses two slots, Acc1 first and then
            ' Acc2.
            For JctIndex = 1 To MaxJctIndex
                Select Case JctObj(JctIndex).JctType

                    Case JunctionTypeEnum.VALVE
                        With JctObj(JctIndex).JValve
                            Index = Index + 1
                            .OutputMassFlowAcc = .OutputMassFlowAcc + MassFlowArray(Index) * DeltaTime
                            .OutputVolFlowAcc = .OutputVolFlowAcc + VolFlowArray(Index) * DeltaTime
                        End With

                    Case JunctionTypeEnum.CONTROL_VALVE
                        With JctObj(JctIndex).JControlValve
                            Index = Index + 1
                            .OutputMassFlowAcc = .OutputMassFlowAcc + MassFlowArray(Index) * DeltaTime
                            .OutputVolFlowAcc = .OutputVolFlowAcc + VolFlowArray(Index) * DeltaTime
                        End With

                    Case JunctionTypeEnum.CHECK_VALVE
                        With JctObj(JctIndex).JCheckValve
                            Index = Index + 1
                            .OutputMassFlowAcc = .OutputMassFlowAcc + MassFlowArray(Index) * DeltaTime
                            .OutputVolFlowAcc = .OutputVolFlowAcc + VolFlowArray(Index) * DeltaTime
                        End With

                    Case JunctionTypeEnum.RELIEF_VALVE
                        With JctObj(JctIndex).JReliefValve
                            Index = Index + 1
                            .OutputMassFlowAcc = .OutputMassFlowAcc + MassFlowArray(Index) * DeltaTime
                            .OutputVolFlowAcc = .OutputVolFlowAcc + VolFlowArray(Index) * DeltaTime
                        End With

                    Case JunctionTypeEnum.THREE_WAY_VALVE
                        With JctObj(JctIndex).JThreeWayValve
                            Index = Index + 1
                            .OutputMassFlowAcc1 = .OutputMassFlowAcc1 + MassFlowArray(Index) * DeltaTime
                            .OutputVolFlowAcc1 = .OutputVolFlowAcc1 + VolFlowArray(Index) * DeltaTime
                            Index = Index + 1
                            .OutputMassFlowAcc2 = .OutputMassFlowAcc2 + MassFlowArray(Index) * DeltaTime
                            .OutputVolFlowAcc2 = .OutputVolFlowAcc2 + VolFlowArray(Index) * DeltaTime
                        End With
                End Select
            Next JctIndex

        End If

        If NumberOfComponentTypes(JunctionTypeEnum.HEAT_EXCH) > 0 Then

            NumComps = 0
            ReDim Comp(NumberOfComponentTypes(JunctionTypeEnum.HEAT_EXCH))
            For JctIndex = 1 To MaxJctIndex
                If JctObj(JctIndex).JctType = JunctionTypeEnum.HEAT_EXCH Then
                    NumComps = NumComps + 1
                    Comp(NumComps) = JctIndex
                End If
            Next JctIndex

            ReDim MassFlowArray(NumComps)
            ReDim VolFlowArray(NumComps)
            ReDim ValueArray(NumComps)

            Call GetHexSumOutputVars(NumComps, Comp, MassFlowArray, 2, "", 0, False, MassIndex)
            Call GetHexSumOutputVars(NumComps, Comp, VolFlowArray, 1, "", 0, False, MassIndex)
            Call GetHexSumOutputVars(NumComps, Comp, ValueArray, 7, "", 0, False, MassIndex)

            Index = 0
            For JctIndex = 1 To MaxJctIndex
                If JctObj(JctIndex).JctType = JunctionTypeEnum.HEAT_EXCH Then
                    With JctObj(JctIndex).JHeatExch
                        Index = Index + 1
                        .OutputMassFlowAcc = .OutputMassFlowAcc + MassFlowArray(Index) * DeltaTime
                        .OutputVolFlowAcc = .OutputVolFlowAcc + VolFlowArray(Index) * DeltaTime

                        ' As with the pumps, special values at or below the threshold are not
                        ' added to the energy total.
                        If ValueArray(Index) > GetSpecialOutputFlags(objparamBase1) Then
                            .OutputEnergyAcc = .OutputEnergyAcc + ValueArray(Index) * DeltaTime
                        End If
                    End With
                End If
            Next JctIndex

        End If


    End Sub
	'**********************************  
    Private Sub DispGenVlvTransientData()

		Dim MinVal, MaxVal As Double
        Dim RowIndex, Row As Integer
		Dim TmpStr As String
        Dim JctIndex As Integer
        Dim Index, NumGridRows, TotalComps, GridCol, RowCounter, NumRows, NumCols As Integer
		Dim Dest As String
        Dim NumComps As Integer
        Dim NumParams As Integer
        Dim SS As New System.Collections.Generic.List(Of StringBuilder)

        'Solution step output
		Dim SolStatus As Integer

		Dim ParameterTypes() As Integer
		Dim ParamDisplayUnits() As String
		Dim Comp() As Integer
		Dim CompJctRow() As Integer
		Dim CompText() As String
		Dim WorkingJctRows() As Integer
		Dim TextArray() As String
        Dim UnitIndex As Integer

		Dim ValueArray() As Double

        NumParams = 0

		' Three-way valves count twice here to match the two entries they get in Comp.
		TotalComps = NumberOfComponentTypes(JunctionTypeEnum.VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) + NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + 2 * NumberOfComponentTypes(JunctionTypeEnum.THREE_WAY_VALVE)
		If TotalComps = 0 Then Exit Sub
		If Not IsCurrentScenarioOutputDisplayed() Then Exit Sub

		For Index = 1 To ComponentData.OutputData.NumValveTransSumParamsUsed
			NumParams = NumParams + 1
			ReDim Preserve ParameterTypes(NumParams)
			ParameterTypes(NumParams) = ComponentData.OutputData.DisplayOrderValveTrans(Index).ParamID
			ReDim Preserve ParamDisplayUnits(NumParams)
			ParamDisplayUnits(NumParams) = ComponentData.OutputData.DisplayOrderValveTrans(Index).OutputDisplayUnits
			' Column 0 holds the row labels, so parameter columns start at 1. GridColumn records
			' where each parameter landed.
			ComponentData.OutputData.DisplayOrderValveTrans(Index).GridColumn = NumParams
		Next Index

		' TotalComps is recounted from the multi-scenario list and then narrowed to the current
		' scenario below.
		TotalComps = MSValveSumOutput.NumItems
		If TotalComps = 0 Then Exit Sub

		ReDim Comp(TotalComps)
		ReDim CompJctRow(TotalComps)
		ReDim CompText(TotalComps)
		ReDim WorkingJctRows(TotalComps)
		NumComps = 0
		For Index = 1 To TotalComps
			If MSValveSumOutput.ScenIndex(Index) = ComponentData.ScenarioMgr.CurrentNumber Then
				NumComps = NumComps + 1
				Comp(NumComps) = MSValveSumOutput.ObjIndex(Index)
				' Abs() is needed because second legs of three-way valves are negative.
				CompJctRow(NumComps) = JctObj(System.Math.Abs(Comp(NumComps))).Number
				CompText(NumComps) = MSValveSumOutput.DispText(Index)
                WorkingJctRows(NumComps) = MSValveSumOutput.GetRowFromTag(JctObj(System.Math.Abs(Comp(NumComps))).Number, ComponentData.ScenarioMgr.CurrentNumber)
            End If
		Next Index

		TotalComps = NumComps

        If TotalComps = 0 Then
			' Nothing belongs to the current scenario, so the grid is hidden and no tab is added.
			FORMOutput.GRDLST_Summary(4).Visible = False
			Exit Sub
		End If

        With FORMOutput.GRDLST_Summary(4)
            .Visible = False
            .Clear()
            .Tag = FORMOutput.GridTagSummary(4)
            .Dock = DockStyle.Fill
            .InitRENVEVIAGrid(FORMOutput.Name, True)

            'There are NumParams distinct types of output.  For each, we need to dispay the min and max spatial
            'values of each type for each time step. Each time step will have TotalComps rows (if we were to put them
            'all in this until, this is true).  However, in this until, we want a group for each time step.  So,
            'we will dynamically create subgroups of each of the NumParams time types.

            NumGridRows = (ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency) + 1
            NumRows = TotalComps

            Dim SB As System.Text.StringBuilder
            ' One builder per grid row plus entry 0, which stays unused because row numbers start
            ' at 1.
            For Index = 0 To NumRows * NumGridRows
                SB = New StringBuilder
                SS.Add(SB)
            Next Index

            'Initialize the solution step output grid (for the envelope).
            '### NOTE:  The first row (note 1 because it is not a typo) will be the subtotal row
            'containing the envelope values.  The individual member rows will be hidden until the
            'user requests the individual member data for a particular time step at which point
            'the subtotal values will be hidden.

            NumCols = NumParams
            .Cols = NumCols + 1
            .Enabled = True
        End With

        For JctIndex = 1 To TotalComps
            If Comp(JctIndex) > 0 Then
                ' Only positive entries set the start row, so a three-way valve's second leg does
                ' not overwrite its first. For example, JctIndex 3 with NumGridRows 4 gives 9.
                JctObj(System.Math.Abs(Comp(JctIndex))).OutputSumTransGridStartRow = (JctIndex - 1) * NumGridRows + 1
            End If
        Next JctIndex

        Dim CurrTimeHours As Integer

        RowCounter = 0
        ' Each pass fills the same row offset within every component's block of NumGridRows rows.
        For CurrTimeHours = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency

            RowCounter = RowCounter + 1

            'Get the solution status for all junctions.
            'In principle the solution status is known before each timestep and we would
            'obtain the solution status valus in the update computed values routine. However,
            'rather than putting in the child info in that routine for the conditional solution
            'report, I am putting it here.


            For JctIndex = 1 To TotalComps
                With JctObj(System.Math.Abs(Comp(JctIndex)))
                    .SolutionStatus = GetSpecCondAndStatus(objtypeValveSummary, WorkingJctRows(JctIndex), objparamJctSolutionStatus, CurrTimeHours)
                End With
            Next JctIndex

            For GridCol = 1 To NumParams

                If ComponentData.ValveTransSumOutputParams(ParameterTypes(GridCol)).TextOnlyOutput Then

                    ReDim TextArray(TotalComps)

                    GetValveSumTextOnlyVars(TotalComps, Comp, TextArray, ParameterTypes(GridCol), 0, CurrTimeHours)

                    '### NOTE:  I only write to the base grid here.  The indexing is too tricky
                    'to do sound member output because, the member values for each sumparam
                    'will be grouped for each time step.  We'll put the member values somewhere
                    'else.

                    For JctIndex = 1 To TotalComps

                        ' Rows are grouped by component and then by time. For example, JctIndex 2,
                        ' NumGridRows 4, CurrTimeHours 6 and Frequency 3 give 4 + 1 + 2 = 7.
                        Row = (JctIndex - 1) * NumGridRows + 1 + CurrTimeHours \ ComponentData.TransientControl.Frequency

                        ' Every parameter column appends exactly one tab-terminated cell, so the
                        ' cell order follows GridCol.
                        SS(Row).Append(TextArray(JctIndex)).Append(vbTab)


                    Next JctIndex

                Else

                    ReDim ValueArray(TotalComps)

                    GetValveSumOutputVars(TotalComps, Comp, ValueArray, ParameterTypes(GridCol), ParamDisplayUnits(GridCol), 0, True, CurrTimeHours)
                    ' Min and max are taken across all components at this time step and passed to
                    ' FormattedNumber, so the whole step is formatted consistently.
                    Find_MaxMin_AbsoluteValues_In_Array(ValueArray, TotalComps, MinVal, MaxVal)

                    '### NOTE:  I only write to the base grid here.  The indexing is too tricky
                    'to do sound member output because, the member values for each sumparam
                    'will be grouped for each time step.  We'll put the member values somewhere
                    'else.
                    '### NOTE:  I am going to try to avoid putting subtot values in a grid because they will have an extra
                    'column in the ss array to hold the column status.

                    For JctIndex = 1 To TotalComps

                        RowIndex = System.Math.Abs(Comp(JctIndex))
                        Row = (JctIndex - 1) * NumGridRows + 1 + CurrTimeHours \ ComponentData.TransientControl.Frequency

                        If ValueArray(JctIndex) > GetSpecialOutputFlags(objparamBase1) Then
                            SS(Row).Append(FormattedNumber(ValueArray(JctIndex), MinVal, MaxVal, ComponentData.OutputData.Digits)).Append(vbTab)
                        ElseIf JctObj(RowIndex).SolutionStatus <> 0 Then
                            SS(Row).Append(LanguageObj.GetLangString(langgroupJCT_STATUS, "No Solution")).Append(vbTab)
                        Else
                            SS(Row).Append(GetSpecialOutputText(ValueArray(JctIndex))).Append(vbTab)
                        End If

                    Next 'JctIndex

                End If

            Next 'GridCol

        Next CurrTimeHours

        Err.Clear()

        With FORMOutput.TAB_GeneralOutput

            Dim TabObj As RENVEVIATabPage
            TabObj = New RENVEVIATabPage
            With TabObj
                .Name = "Valve_Transient"
                .Text = LanguageObj.GetLangString(langgroupVALVE_INFO, "Valve Transient")
                .Tag = FORMOutput.GridTagSummary(4)
                .Controls.Add(FORMOutput.GRDLST_Summary(4))
                .BackColor = System.Drawing.SystemColors.Control
            End With
            ' The tab is added before the grid is filled. It is removed again below if no data
            ' rows result.
            .TabPages.Add(TabObj)

        End With

        With FORMOutput.GRDLST_Summary(4)
            ' Only the header row is kept, so the first AddItem becomes row 1. That matches SS
            ' index 1, and Row equals .Rows - 1 throughout the loop.
            .Rows = 1
            .Cols = NumParams + 1
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple

            'The next section makes the code executed if we were going to write out all of the values at once.  So, the 2nd loop
            'on the number of frequencies is the important one.

            For JctIndex = 1 To TotalComps

                ' The time is rebuilt here in the same Frequency steps used when SS was filled, so
                ' each label matches its row's data.
                CurrTimeHours = 0
                Dim TmpStart, TmpEnd As Integer
                TmpStart = 1 + ((JctIndex - 1) * NumGridRows)
                TmpEnd = JctIndex * NumGridRows
                For Row = TmpStart To TmpEnd
                    SolStatus = GetSpecCondAndStatus(objtypeValveSummary, WorkingJctRows(JctIndex), objparamJctSummaryStatus, CurrTimeHours)
                    ' Positive entries show the closed symbol only for status 1. Negative second
                    ' legs of three-way valves also show it for status 4.
                    If SolStatus = 1 And Comp(JctIndex) > 0 Then
                        TmpStr = ComponentData.WorkspacePref.ClosedJctSymbol.ToString.Trim
                    ElseIf ((SolStatus = 4) Or (SolStatus = 1)) And Comp(JctIndex) < 0 Then
                        TmpStr = ComponentData.WorkspacePref.ClosedJctSymbol.ToString.Trim
                    Else
                        TmpStr = ""
                    End If
                    TmpStr = "    " & TmpStr
                    .AddItem(TmpStr & CompText(JctIndex) & " " & AddParen(FORMOutput.CurrentTimeText(CurrTimeHours)) & vbTab & SS(Row).ToString)


                    .InitCellDataStructForRow(Row)
                    ' The signed Comp value is kept with the row, so a negative RowData marks a
                    ' three-way second leg.
                    .RowData(.Rows - 1) = Comp(JctIndex)

                    If CurrTimeHours = 0 Then
                        ' The time-zero row heads each component's block. CollapseEntireGrid later
                        ' leaves only these rows visible until a block is expanded.
                        .IsSubtotal(.Rows - 1) = True
                    Else
                        .IsSubtotal(.Rows - 1) = False
                    End If

                    CurrTimeHours = CurrTimeHours + ComponentData.TransientControl.Frequency
                Next 'Row
            Next 'JctIndex

            .DrawTopBorder(1, 0, 1, NumParams, 1)

            ' Draws a border above the first row of each later component block. For example,
            ' NumGridRows 4 and NumRows 3 give borders at rows 5 and 9, plus row 1 drawn above.
            For Index = NumGridRows To (NumRows - 1) * NumGridRows Step NumGridRows
                .DrawTopBorder(Index + 1, 0, Index + 1, NumParams, 1)
            Next Index

            ' Rows = 1 means no data row was added. In that case the tab added earlier is removed.
            If .Rows = 1 Then
                With FORMOutput
                    RemoveTabFromTabStrip(.TAB_GeneralOutput, "Valve_Transient")
                End With
                Exit Sub
            Else
                .Row = 0
                .Col = 0
                '#Developer LangGetLangString
                Dest = LanguageObj.GetLangString(langgroupJCT_TYPE, "Valve") & vbCrLf & LanguageObj.GetLangString(langgroupGENERAL, "Jct") & vbCrLf & AddParen(LanguageObj.GetLangString(langgroupGENERAL, "Time"))
                .Text = Dest
                Call SetGridColAlignment(FORMOutput.GRDLST_Summary(4), TextAlignEnum.LeftBottom, 0, 1, TextAlignEnum.CenterCenter)
                .AutoSizeCol(0)                 'Autosize this one so all of the rows will always be visible.
                .ColWidth(0) = .ColWidth(0) + AutoDetectCount
                For Index = 1 To NumParams

                    .Col = Index
                    .Row = 0

                    'Put the column header in showing the summary parameter type and the units.
                    'The value in the Sum_Trans file is the index into the ValveTransSumOutputParams array which also includes
                    'a key to the correct english language text.

                    If ComponentData.OutputData.WrapHeaders = ComponentData.WrapHeadersEnum.WrapHeadersOneLine Then
                        'Use default display units.
                        .Text = ComponentData.ValveTransSumOutputParams(ParameterTypes(Index)).HeaderText(ParamDisplayUnits(Index))
                    Else
                        'Use default display units.
                        .Text = ComponentData.ValveTransSumOutputParams(ParameterTypes(Index)).HeaderText3Lines(ParamDisplayUnits(Index))
                    End If

                    Call .AutoSizeCol(Index)        'Note that for the base case, I AutoSize the grid and the AutoSizeCol function
                    'incorporates both this width set and disabling the obsolete autodetection stuff.

                    If ComponentData.ValveTransSumOutputParams(ParameterTypes(Index)).TextOnlyOutput Then
                        Call SetGridColAlignment(FORMOutput.GRDLST_Summary(4), TextAlignEnum.LeftBottom, Index, 1, TextAlignEnum.CenterTop)
                    Else
                        Call SetGridColAlignment(FORMOutput.GRDLST_Summary(4), TextAlignEnum.RightBottom, Index, 1, TextAlignEnum.CenterTop)
                    End If

                    'Store the unit type associated with this column.  We need to put blanks in the column header for the data type of this column.
                    With ComponentData.ValveTransSumOutputParams(ParameterTypes(Index))
                        If .UnitType >= 0 Then
                            UnitIndex = GetUnitIndex(.UnitType, ParamDisplayUnits(Index))
                        Else
                            UnitIndex = -1
                        End If
                    End With
                    ' ColData holds the unit index for the column, or -1 when the parameter has no
                    ' unit type (UnitType < 0).
                    .ColData(Index) = UnitIndex

                Next Index

                Call CollapseEntireGrid(FORMOutput.GRDLST_Summary(4))

                ' Setting -1 clears the current cell selection before the grid is shown.
                .Row = -1
                .Col = -1
                .TopRow = 1
                .LeftCol = 1
                .Visible = True

            End If

        End With 'FORMOutput.GRDLST_Summary(4)

    End Sub

#End Region

End Module
