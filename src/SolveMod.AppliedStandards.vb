' Gathers solver-side helpers that read and update the shared JctObj and PipeObj arrays (indexed
' from 1 up to MaxJctIndex and MaxPipeIndex), along with ComponentData and the global
' MessageManager. One routine walks a workspace group along flowing pipes to find its end
' junction. Another fills an output list box with sections naming the standards applied to valves
' and junction sound levels. The rest prepare inputs, snapshot costs, check Reynolds numbers, post
' warnings, reset output fields, reduce the output form to a warnings tab and store pump
' steady-state values. Option Compare Text makes string tests such as the "None" check
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Linq.Enumerable
Imports System.Runtime.InteropServices
Imports System.Text

Partial Module SolveMod

	''' <summary>
	''' Walks from StartJctIndex toward pipe end MarchDirection (1 or 2) through flowing, open pipes
	''' inside group GroupIndex, and returns in SourceJctIndex the last junction reached. If the
	''' walk steps onto a junction outside the group, that outside junction is returned instead. A
	''' start junction that is closed returns -2, so callers must test for that before using the
	''' result as an index.
	''' </summary>
	Private Sub FindCommonEndpointJct(ByVal GroupIndex As Integer, ByVal StartJctIndex As Integer, ByVal MarchDirection As Integer,
									   ByRef SourceJctIndex As Integer)

		Dim PipeIndex As Integer
		Dim TempJctIndex As Integer
		Dim SaveJctIndex As Integer
		Dim JctVisited() As Boolean
		Dim GoodPath As Boolean
        Dim JctIndex As Integer

		'   Start at StartJctIndex and march in direction of MarchDirection until we reach the last
		'   junction in the group. This becomes the source.

		ReDim JctVisited(MaxJctIndex)

		' Any non-empty JctClosedBy text counts as closed, and the walk never begins.
		If JctObj(StartJctIndex).JctClosedBy.Length > 0 Then
			SourceJctIndex = -2
			Exit Sub
		End If

		JctIndex = StartJctIndex
		GoodPath = False
		Do Until GoodPath
			' Records the current junction before any step, so a stop at any of the checks below
			' returns the junction the walk is standing on.
			SaveJctIndex = JctIndex

			JctVisited(JctIndex) = True

			' Simple through-junctions with exactly two pipe slots follow one pipe slot at a time;
			' submerged pumps are sent to the general branch so their extra pipes are scanned by
			' flow sign.
			If JctObj(JctIndex).MaxNumPipes = 2 AndAlso IsSubmergedPump(JctIndex) = False Then
                'the idea here is to ignore the phantom piping added for some head devices
				PipeIndex = JctObj(JctIndex).PipeIndex(MarchDirection)
				If PipeIndex = 0 Then
					GoodPath = True
				Else
					' A closed or zero-flow pipe in the march slot is kept as is, without the sign
					' test, so the walk can still step along it.
					If PipeObj(PipeIndex).PipeClosedBy.Length > 0 Or PipeObj(PipeIndex).OutputFlowPipe = 0.0# Then
						GoTo Continue1
					End If
					' A signed index whose sign matches the direction keeps the march slot's pipe;
					' otherwise the opposite slot is used. For example, with MarchDirection 1 and
					' PipeIndexSigned(1) = -5, neither test jumps, so PipeIndex(2) is taken.
					If JctObj(JctIndex).PipeIndexSigned(MarchDirection) > 0 And MarchDirection = 1 Then GoTo Continue1
					If JctObj(JctIndex).PipeIndexSigned(MarchDirection) < 0 And MarchDirection = 2 Then GoTo Continue1

					If MarchDirection = 1 Then
						PipeIndex = JctObj(JctIndex).PipeIndex(2)
					Else
						PipeIndex = JctObj(JctIndex).PipeIndex(1)
					End If
Continue1:
				End If
				' Stops here when the chosen slot is empty or the pipe lies outside the group,
				' leaving SaveJctIndex at the current junction.
				If PipeIndex = 0 Then
					GoodPath = True
				ElseIf ComponentData.WkspGroups(GroupIndex).IsPipeInGroup(PipeObj(PipeIndex).Number) = False Then 
					GoodPath = True
				End If
				
			Else
				' The general case scans every pipe slot and keeps the first open, flowing pipe in
				' the group whose signed index is positive for direction 1 or negative for
				' direction 2.
				For Ctr As Integer = 1 To JctObj(JctIndex).NumberOfPipes
					PipeIndex = JctObj(JctIndex).PipeIndex(Ctr)
					If PipeIndex = 0 Then
						GoTo Continue2
					End If

					If PipeObj(PipeIndex).PipeClosedBy.Length > 0 Or PipeObj(PipeIndex).OutputFlowPipe = 0.0# Then
						GoTo Continue2
					End If
					If JctObj(JctIndex).PipeIndexSigned(Ctr) > 0 And MarchDirection = 1 Then
						If ComponentData.WkspGroups(GroupIndex).IsPipeInGroup(PipeObj(PipeIndex).Number) = True Then
							Exit For
						End If
					ElseIf JctObj(JctIndex).PipeIndexSigned(Ctr) < 0 And MarchDirection = 2 Then 
						If ComponentData.WkspGroups(GroupIndex).IsPipeInGroup(PipeObj(PipeIndex).Number) = True Then
							Exit For
						End If
					End If
' Every pipe that is not chosen falls through to this reset. Only an Exit For leaves PipeIndex
' non-zero, so zero after the loop means no pipe qualified and the walk ends.
Continue2:
					PipeIndex = 0
				Next 
				If PipeIndex = 0 Then GoodPath = True
			End If

			If GoodPath = False Then
				'      Get next junction
				JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(MarchDirection)
				If JctIndex = 0 Then 
					GoodPath = True
				ElseIf JctVisited(JctIndex) = True Then
					GoodPath = True 'avoid infinite loop
				ElseIf ComponentData.WkspGroups(GroupIndex).IsJctInGroup(JctObj(JctIndex).Number) = False Then
					' The first junction beyond the group boundary is returned in place of the
					' last junction inside it.
					SaveJctIndex = JctIndex
					GoodPath = True
				End If
			End If
		Loop

		SourceJctIndex = SaveJctIndex

	End Sub

	Private Sub CheckUnknowHeightJcts()

        Dim Msg As String = ""

	End Sub

    ''' <summary>
    ''' Rebuilds the list box with up to three sections. Each section's header is added only just
    ''' before its first entry, so a section with nothing to report leaves no trace. Junctions are
    ''' visited in display row order through JctIndexFromRow, and that order sets the line order.
    ''' </summary>
    Friend Sub DispAppliedStandards(ByRef LocalListBox As Windows.Forms.ListBox)

        LocalListBox.Items.Clear()

        Dim indent As String = "   "

        ' The first section lists only relief valves that are shown in output, have losses
        ' enabled, and take their effective area from the letter-designation data source.
        If ComponentData.NumberOfComponentTypes(JunctionCommon_Mod.UnitOpTypeEnum.ReliefValve) > 0 Then
            Dim Ctr2 As Integer = 0
            For Row As Integer = 1 To GlobalDeclarations.MaxJctIndex
                Dim JctIndex As Integer = JctIndexFromRow(Row)
                Dim sb As New StringBuilder
                Dim IsValveInOutput As Boolean = (JctObj(JctIndex).JctType = JunctionCommon_Mod.UnitOpTypeEnum.ReliefValve) _
                                                            And JctObj(JctIndex).ShowInOutput
                If IsValveInOutput Then
                    Dim ReliefValve As ReliefValve = JctObj(JctIndex).JReliefValve
                    If ReliefValve.LossType = Junction_Mod.PRVLTEnum.prvlossYES And ReliefValve.CdADataSource = effectiveorfareaSourceEnum.API526 Then
                        Ctr2 += 1
                        If Ctr2 = 1 Then
                            AddBlankLineIfNeeded(LocalListBox)
                            LocalListBox.Items.Add("===== API 526-2017 Flanged Steel Pressure-relief Valves =====")
                        End If
                        ' GetLangString receives this template along with the valve name, the
                        ' designation text and the flow area, which supply its xxxx, yyyy and zzzz
                        ' markers.
                        Dim Msg As String = "Relief Valve xxxx uses Letter Desigination yyyy. Effective Orifice Area: zzzz inches^2"
                        sb.Append(indent & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, Msg, JctObj(JctIndex).NumberAndName(False, 1, True), Get_API526_DesignationText(ReliefValve.API526Designation), ToSTR(ReliefValve.FlowArea), "", "", ""))
                        If sb.Length > 0 Then
                            LocalListBox.Items.Add(sb.ToString)
                        End If
                    End If
                    ReliefValve = Nothing
                End If
            Next
        End If

        ' The second section runs if any of the four valve kinds exist. The nested Else chain
        ' means each junction row matches at most one kind, so sb holds at most one line per row.
        If ComponentData.NumberOfComponentTypes(JunctionCommon_Mod.UnitOpTypeEnum.Valve) +
           ComponentData.NumberOfComponentTypes(JunctionCommon_Mod.UnitOpTypeEnum.CheckValve) +
           ComponentData.NumberOfComponentTypes(JunctionCommon_Mod.UnitOpTypeEnum.ControlValve) +
           ComponentData.NumberOfComponentTypes(JunctionCommon_Mod.UnitOpTypeEnum.ReliefValve) > 0 Then

            Dim Ctr2 As Integer = 0
            For Row As Integer = 1 To GlobalDeclarations.MaxJctIndex
                Dim JctIndex As Integer = JctIndexFromRow(Row)
                Dim sb As New StringBuilder
                Dim IsValveInOutput As Boolean = (JctObj(JctIndex).JctType = JunctionCommon_Mod.UnitOpTypeEnum.Valve) _
                                                            And JctObj(JctIndex).ShowInOutput
                If IsValveInOutput Then
                    Dim Msg As String = ""
                    Dim Valve As Valve = JctObj(JctIndex).JValve
                    ' Only the Cv-based DataBook and Kv-based pCV loss types yield a line; any
                    ' other loss type leaves Msg empty and the valve is skipped.
                    Select Case Valve.LossType
                        Case Pipe_Mod.LossCorrelationEnum.DataBook
                            Msg = "Valve xxxx uses Cv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                        Case Pipe_Mod.LossCorrelationEnum.pCV
                            Msg = "Valve xxxx uses Kv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                    End Select
                    If Msg.Length > 0 Then
                        ' The loss coefficient is read from the input value and Xt from the solver
                        ' value, so the line reports the Xt the solver actually used.
                        sb.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, Msg, JctObj(JctIndex).NumberAndName(False, 1, True),
                                                                     CStr(Valve.LossValue(diaChangeEnum.diaInput)), CStr(Valve.XT(diaChangeEnum.diaSolver)), "", "", ""))
                        Ctr2 += 1
                    End If
                    Valve = Nothing
                Else
                    Dim IsCheckValveInOutput As Boolean = (JctObj(JctIndex).JctType = JunctionCommon_Mod.UnitOpTypeEnum.CheckValve) _
                                                      And JctObj(JctIndex).ShowInOutput
                    If IsCheckValveInOutput Then
                        Dim Msg As String = ""
                        Dim CheckValve As CheckValve = JctObj(JctIndex).JCheckValve
                        Select Case CheckValve.LossType
                            Case Pipe_Mod.LossCorrelationEnum.DataBook
                                Msg = "Check Valve xxxx uses Cv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                            Case Pipe_Mod.LossCorrelationEnum.pCV
                                Msg = "Check Valve xxxx uses Kv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                        End Select
                        If Msg.Length > 0 Then
                            sb.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, Msg, JctObj(JctIndex).NumberAndName(False, 1, True),
                                                                                CStr(CheckValve.LossValue(diaChangeEnum.diaInput)), CheckValve.XtSolver, "", "", ""))
                            Ctr2 += 1
                        End If
                        CheckValve = Nothing
                    Else
                        Dim IsControlValveInOutput As Boolean = (JctObj(JctIndex).JctType = JunctionCommon_Mod.UnitOpTypeEnum.ControlValve) _
                                                      And JctObj(JctIndex).ShowInOutput
                        If IsControlValveInOutput Then
                            Dim ControlValve As ControlValve = JctObj(JctIndex).JControlValve
                            Dim Msg As String = ""
                            ' A control valve is reported only when energized, and its line uses
                            ' the fully open loss rather than the current loss value.
                            If JctObj(JctIndex).ModelStatus = modelstatusEnum.energized Then
                                Select Case ControlValve.LossType
                                    Case Pipe_Mod.LossCorrelationEnum.DataBook
                                        Msg = "Control Valve xxxx uses fully open Cv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                                    Case Pipe_Mod.LossCorrelationEnum.pCV
                                        Msg = "Control Valve xxxx uses fully open Kv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                                End Select
                            End If
                            If Msg.Length > 0 Then
                                sb.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, Msg, JctObj(JctIndex).NumberAndName(False, 1, True),
                                                                             ControlValve.FullOpenLoss, ControlValve.XtSolver, "", "", ""))
                                Ctr2 += 1
                            End If
                            ControlValve = Nothing
                        Else
                            Dim IsReliefValveInOutput As Boolean = (JctObj(JctIndex).JctType = JunctionCommon_Mod.UnitOpTypeEnum.ReliefValve) _
                                                      And JctObj(JctIndex).ShowInOutput
                            If IsReliefValveInOutput Then
                                Dim Msg As String = ""
                                Dim ReliefValve As ReliefValve = JctObj(JctIndex).JReliefValve
                                Select Case ReliefValve.LossType
                                    Case Pipe_Mod.LossCorrelationEnum.DataBook
                                        Msg = "Relief Valve xxxx uses Cv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                                    Case Pipe_Mod.LossCorrelationEnum.pCV
                                        Msg = "Relief Valve xxxx uses Kv of yyyy and Xt of zzzz, with the flow and pressure based on the standard"
                                End Select
                                If Msg.Length > 0 Then
                                    sb.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, Msg, JctObj(JctIndex).NumberAndName(False, 1, True),
                                                                                 CStr(ReliefValve.LossValue(diaChangeEnum.diaInput)), ReliefValve.XtSolver, "", "", ""))
                                    Ctr2 += 1
                                End If
                                ReliefValve = Nothing
                            End If
                        End If
                    End If
                End If
                ' Ctr2 rises only when a line is built, so it equals 1 with a non-empty sb on
                ' exactly one row, the first reported one. That row gets the header before its own
                ' line.
                If Ctr2 = 1 And sb.Length > 0 Then
                    AddBlankLineIfNeeded(LocalListBox)
                    LocalListBox.Items.Add("=====  ANSI/ISA-75.01.01-2012 (60534-2-1 MOD) - Industrial-Process Control Valves Part 2-1: Flow Capacity =====")
                End If
                If sb.Length > 0 Then
                    LocalListBox.Items.Add(indent & sb.ToString)
                End If
            Next

        End If

        ' Fills a per-junction array, indexed by junction index, with sound power levels in dB,
        ' read from the junction output variables.
        Dim SWLevelArray(MaxJctIndex) As Double
        GetJctOutputVars(SWLevelArray, 69, "dB", 0, True, -1, UseOutputFileOnly, 3, True)
        Dim Ctr3 = 0
        For Row As Integer = 1 To GlobalDeclarations.MaxJctIndex
            Dim JctIndex As Integer = JctIndexFromRow(Row)
            Dim Msg As String = ""
            Dim sb As New StringBuilder
            Dim jctlevel As Double = SWLevelArray(JctIndex)

            ' Junctions whose level is zero or negative count as having no result and are left
            ' out, as are junctions hidden from output.
            Dim IsJctsInOutput As Boolean = (jctlevel > 0) AndAlso (JctObj(JctIndex).ShowInOutput <> 0)
            If IsJctsInOutput Then
                Msg = "Junction xxxx generates a Sound Power Level of yyyy dB, according to the Energy Institute Guidelines calculation"

                sb.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, Msg, JctObj(JctIndex).NumberAndName(False, 1, True), FormattedNumber(jctlevel, jctlevel, jctlevel, -1), "", "", "", ""))

                Ctr3 += 1
            End If
            ' Ctr3 uses the same first-entry rule as Ctr2 above, so the sound-level header appears
            ' once, just before the first junction line.
            If Ctr3 = 1 And sb.Length > 0 Then
                AddBlankLineIfNeeded(LocalListBox)
                LocalListBox.Items.Add("=====  Energy Institute Guidelines for the Avoidance of Vibration Induced Fatigue Failure in Process Pipework; 2nd edition; Section T2.7; High Frequency Acoustic Excitation =====")
            End If
            If sb.Length > 0 Then
                LocalListBox.Items.Add(indent & sb.ToString)
            End If
        Next

    End Sub

    ''' <summary>
    ''' For each pipe whose ambient fluid name is not "None" (in any letter case), builds that
    ''' pipe's AmbientFluid data from the named fluid. The warning code returned in Warn is not
    ''' examined.
    ''' </summary>
    Private Sub SetupAmbientFluids()

        For Ctr As Integer = 1 To MaxPipeIndex
            With PipeObj(Ctr)
                If .AmbientFluidName <> "None" Then
                    Dim Warn As Integer
                    DBCustom_Mod.SetUpCustomFluidData(.AmbientFluidName, .AmbientFluid, 0, Warn)
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Snapshots each pipe's and junction's current total cost into OriginalTotalCost, which later
    ''' cost checks can compare against.
    ''' </summary>
    Private Sub SetOriginalObjCosts()
        'this information is stored in the object to enable us to find its cost
        'when either only the system is changed (to keep it from updating excessively)

        Dim ObjectNumber As Integer
        For ObjectNumber = 1 To MaxPipeIndex
            PipeObj(ObjectNumber).OriginalTotalCost = PipeObj(ObjectNumber).CostTypeAmount(CostTypeEnum.TotalCost)
        Next ObjectNumber

        For ObjectNumber = 1 To MaxJctIndex
            JctObj(ObjectNumber).OriginalTotalCost = JctObj(ObjectNumber).CostTypeAmount(CostTypeEnum.TotalCost)
        Next ObjectNumber

    End Sub

    ''' <summary>
    ''' When any automated sizing is in use, the cost level follows the optimization setting: none
    ''' when optimization is off, otherwise report only. Without sizing, the stored cost setting is
    ''' used directly.
    ''' </summary>
    Friend Function CostOrSizingLevel() As optlevelEnum
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel = Optimization_Mod.optimizationEnum.optNoOptimization Then
                CostOrSizingLevel = optlevelEnum.optlevelNone
            Else
                CostOrSizingLevel = optlevelEnum.optlevelCostReportOnly
            End If
        Else
            CostOrSizingLevel = CType(CostSettings.CostLevel, optlevelEnum)
        End If

    End Function

    ''' <summary>
    ''' Runs only while the method choice is still undefined. It first looks for any pipe whose
    ''' roughness setup needs the Reynolds check, then reads Reynolds numbers only if one is found.
    ''' If any pipe falls below the laminar transition value, it posts one message.
    ''' </summary>
    Private Sub ChkImprovedAFTFUpdate()
        'if Impulse is updated to 4.0 and the fluid model is getting mixtures or thermodynamic and there is a turbulent in the model,
        'then have the program go to lower turbulent re if a pipe with reynolds number close to but lower than the input value is found

        Dim AskUser As Boolean = False
        Dim ChkReLNumber As Boolean = False
        Dim ChgInAbsRoughness As Single
        Dim PipeReNumberArray(MaxPipeIndex) As Double

        If ComponentData.ATKFMethodUndefined = False Then Exit Sub

        ' With constant system properties, the check continues only when the system viscosity
        ' option is not temperature based.
        If ComponentData.SystemData.VariableProperties = GlobalDeclarations.TOrPOptions.NoPropertyChange Then
            If ComponentData.SystemData.ViscosityData.chb <> GlobalDeclarations.PropertyOptionEnum.NoTemperatureBasedProp Then Exit Sub
        End If

        Dim ChoseVariableProp As Boolean

        For PipeCtr As Integer = 1 To MaxPipeIndex
            ChoseVariableProp = False
            If ComponentData.SystemData.VariableProperties = GlobalDeclarations.TOrPOptions.NoPropertyChange Then
                ChoseVariableProp = True
            ElseIf PipeObj(PipeCtr).ViscosityData.chb = GlobalDeclarations.PropertyOptionEnum.NoTemperatureBasedProp Then
                ChoseVariableProp = True
            End If

            ' Plastic pipe and no-roughness-data correlations never trigger the check. Absolute
            ' roughness triggers it outside 0.0008 to 0.0048 inches, and any other correlation
            ' triggers it at once.
            If ChoseVariableProp = True Then
                Select Case PipeObj(PipeCtr).RoughnessTypeSelect(diaChangeEnum.diaSolver)
                    Case RoughnessCorrelationEnum.PlasticPipeData, RoughnessCorrelationEnum.App_XVII_NoRoughnessData
                    Case RoughnessCorrelationEnum.Abs_Roughness_none
                        If UnitsExist(PipeObj(PipeCtr).RoughnessUnits) Then
                            ' Converts to inches through feet. For example, 0.05 mm gives about
                            ' 0.00197 in, which is inside the band and does not trigger; 0.2 mm
                            ' gives about 0.0079 in, which does.
                            ChgInAbsRoughness = PipeObj(PipeCtr).Roughness * Convert_To_Feet(PipeObj(PipeCtr).RoughnessUnits) * CONVERT_FT_TO_IN
                        End If
                        If ChgInAbsRoughness > 0.0048 Or ChgInAbsRoughness < 0.0008 Then
                            ChkReLNumber = True
                            Exit For
                        End If
                    Case Else
                        ChkReLNumber = True
                        Exit For
                End Select
            End If

        Next

        If ChkReLNumber = True Then
            GetPipeOutputVars(PipeReNumberArray, 89, "", 0, False, False, -1, False)

            For PipeCtr As Integer = 1 To MaxPipeIndex
                ' The first pipe found below the transition Reynolds number is enough; the scan
                ' stops there.
                If PipeReNumberArray(PipeCtr) < ComponentData.SystemData.ReTransLam Then
                    AskUser = True
                    Exit For
                End If
            Next
        End If

        If AskUser = True Then
            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.TurbEnFricATKFButLamFricDB, New List(Of String), -1, False)
        End If

    End Sub

    ''' <summary>
    ''' Posts one PipeReNumberLow message for each pipe whose Reynolds number is positive but below
    ''' AutoDetectMultiplier. Zero values, such as for pipes without results, are skipped.
    ''' </summary>
    Private Sub CheckPipeReNumber()
        'look for re numbers is the source lam turb equation will be used and see if they are close to or less
        'than the lower limit of the application until this is removed

        Dim PipeReNumberArray(MaxPipeIndex) As Double
        GetPipeOutputVars(PipeReNumberArray, 89, "", 0, False, False, -1, False)

        For PipeCtr = 1 To MaxPipeIndex
            If PipeReNumberArray(PipeCtr) < AutoDetectMultiplier And PipeReNumberArray(PipeCtr) > 0.0# Then
                Dim AlertMsgParams As New List(Of String)
                AlertMsgParams.Add(CStr(PipeObj(PipeCtr).Number))
                ' Values below 1 use scientific notation with 4 digits so they don't print as
                ' 0.00; others use two decimals, so 850.456 shows as 850.46.
                If PipeReNumberArray(PipeCtr) < 1.0# Then
                    AlertMsgParams.Add(ScientificNotation(PipeReNumberArray(PipeCtr), 4))
                Else
                    AlertMsgParams.Add(FormatNumber(PipeReNumberArray(PipeCtr), 2))
                End If
                GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeReNumberLow, AlertMsgParams, PipeObj(PipeCtr).Number, False)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only a zero error code and a cancel that keeps output count as non-fatal; every other
    ''' SolverError value is fatal.
    ''' </summary>
    Friend Function FatalSolverErrorExists() As Boolean
        'note that the UseDimensionless is not checked here because it is dealt with before the solver starts.

        Select Case SolveMod.SolverError
            Case SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT, 0
                Return False
            Case Else
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Points TransOutFile at the transient output file of the scenario slot matching the current
    ''' scenario, taking the first match. Returns False and leaves TransOutFile unchanged when no
    ''' slot matches.
    ''' </summary>
    Friend Function SetTransFileToCurrentMSFileObj() As Boolean

        For Ctr As Integer = 1 To MSOutputNumScenarios
            If MSOutputScenarioIndex(Ctr) = ComponentData.ScenarioMgr.CurrentNumber Then

                TransOutFile = MSOutputTransFile(Ctr)
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Sets twelve internal and external heat-transfer dimensionless numbers on every pipe to the
    ''' special empty-output marker, so values from an earlier run are not displayed.
    ''' </summary>
    Private Sub ResetPipeOutputVariables()
        'because this has changed from having output variables reset for warnings to instantly displaying the warnings  before the output variable is set

        Dim EmptyVariable As Single
        EmptyVariable = GetSpecialOutputFlags(3, False)
        For Ctr As Integer = 1 To MaxPipeIndex
            With PipeObj(Ctr)
                .Prandtl_Int_Inlet = EmptyVariable
                .Prandtl_Int_Outlet = EmptyVariable
                .Nusselt_Int_Inlet = EmptyVariable
                .Nusselt_Int_Outlet = EmptyVariable
                .Reynolds_Ext_Inlet = EmptyVariable
                .Reynolds_Ext_Outlet = EmptyVariable
                .Prandtl_Ext_Inlet = EmptyVariable
                .Prandtl_Ext_Outlet = EmptyVariable
                .Nusselt_Ext_Inlet = EmptyVariable
                .Nusselt_Ext_Outlet = EmptyVariable
                .Grashof_Ext_Inlet = EmptyVariable
                .Grashof_Ext_Outlet = EmptyVariable
            End With
        Next

    End Sub

    ''' <summary>
    ''' Replaces the output window's contents with a single Warnings tab after a run that produced
    ''' no output.
    ''' </summary>
    Private Sub ShowNoOutputCaution()

        FORMOutput.LST_GeneralOutput.Visible = False

        FORMOutput.TREE_Warnings.Visible = False
        FORMOutput.TREE_DesignAlerts.Visible = False

        ' Clears nodes and columns before SetUpWarningsTree rebuilds the warnings tree from an
        ' empty state.
        FORMOutput.LST_GeneralOutput.Items.Clear()
        FORMOutput.TREE_Warnings.ClearNodes()
        FORMOutput.TREE_Warnings.Columns.Clear()
        FORMOutput.TREE_DesignAlerts.ClearNodes()
        FORMOutput.TREE_DesignAlerts.Columns.Clear()

        FORMOutput.SetUpWarningsTree()

        With FORMOutput.TAB_GeneralOutput
            ' Clearing every tab page removes all other output tabs, so only the warnings tab
            ' built below remains.
            .TabPages.Clear()
            Dim NewTab As New RENVEVIATabPage
            With NewTab
                .Name = "Warnings"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Warnings", "", "", "", "", "", "")
                .Tag = "Warnings"
                ' Moves the existing warnings tree into the new tab and fills the tab with it.
                .Controls.Add(FORMOutput.TREE_Warnings)
                .BackColor = System.Drawing.SystemColors.Control
            End With
            FORMOutput.TREE_Warnings.Dock = System.Windows.Forms.DockStyle.Fill

            .TabPages.Add(NewTab)
        End With

        DispWarnings()

        CommonControls.SetFormStyles(FORMOutput, 0)

        'turning off the caution message causes icons to change color if color changes in display alerts

        FORMMDI.DisplayAlerts()

        ' Selects the new tab by the same "Warnings" text given as its name and tag above.
        FORMOutput.TAB_GeneralOutput.SelectedTab = FORMOutput.TAB_GeneralOutput.TabPageFromKey("Warnings")

        FORMMDI.StartRecoveryFileTimer()

    End Sub

    ''' <summary>
    ''' Reports pipes whose Reynolds number lies between AutoDetectMultiplier and the laminar
    ''' transition value, inclusive. The message chosen depends on whether non-Newtonian corrections
    ''' are applied, and whether they still match the defaults.
    ''' </summary>
    Private Sub CheckLamNonNewtMessages()
        Dim FoundTrans As Boolean
        Dim LamPipes As New List(Of Integer)
        Dim ContainsJctConnctors As Boolean
        Dim PipeReNumberArray(MaxPipeIndex) As Double
        Dim Params As List(Of String)

        GetPipeOutputVars(PipeReNumberArray, 89, "", 0, False, True, -1, False)

        ContainsJctConnctors = False
        For PipeRow = 1 To MaxPipeIndex

            If PipeReNumberArray(PipeRow) <= ComponentData.SystemData.ReTransLam AndAlso PipeReNumberArray(PipeRow) >= AutoDetectMultiplier Then
                ' Junction connector pipes are not listed; they only set a flag passed as the last
                ' parameter. If only connector pipes qualify, LamPipes stays empty and no message
                ' is posted.
                If PipeObj(PipeRow).isJctConnector Then
                    ContainsJctConnctors = True
                Else
                    LamPipes.Add(PipeObj(PipeRow).Number)
                End If
            End If
        Next

        If LamPipes.Count = 0 Then Exit Sub

        LamPipes.Sort()
        Params = New List(Of String)
        ' Parameters go in a fixed order: the transition value with no decimals (2300.4 becomes
        ' "2300"), the pipe count, each pipe's number and name sorted by pipe number, and then the
        ' connector flag.
        Params.Add(ComponentData.SystemData.ReTransLam.ToString("F0"))
        Params.Add(LamPipes.Count)
        For Each PipeNumber In LamPipes
            Params.Add(PipeObj(PipeIndexFromTag(PipeNumber)).NumberAndName(True, 1, True))
        Next

        Params.Add(ContainsJctConnctors)

        Dim SystemDataFileVars As SystemProperties
        LoadSysDataDefaults(SystemDataFileVars)

        ' The correction counts as default only when all five non-Newtonian and method settings
        ' equal the values LoadSysDataDefaults fills in.
        FoundTrans = SystemData.KCorrectForNonnewtonianMethod = SystemDataFileVars.KCorrectForNonnewtonianMethod AndAlso
                         SystemData.UseATKFInTurbulent = SystemDataFileVars.UseATKFInTurbulent AndAlso
                         SystemData.KCorrectForNonnewtonian = SystemDataFileVars.KCorrectForNonnewtonian AndAlso
                         SystemData.KCorrectForNonnewtonianJctsUsed = SystemDataFileVars.KCorrectForNonnewtonianJctsUsed AndAlso
                         SystemData.ATKFMethod = SystemDataFileVars.ATKFMethod

        If SystemData.KCorrectForNonnewtonianApplied Then
            If FoundTrans Then
                GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.LaminarPipesCorrectionsOnDefault, Params, -1, False)
            Else
                GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.LaminarPipesCorrectionsOnModified, Params, -1, False)
            End If
        Else
            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.LaminarPipesCorrectionsOff, Params, -1, False)
        End If

    End Sub

    ''' <summary>
    ''' For each pump, the current solver speed becomes the last and steady speed, and the steady
    ''' NPSHA is computed at the pump's junction. This stores the steady-state starting values on
    ''' the pump.
    ''' </summary>
    Private Sub SetPumpSSParams()
        For CtrJ As Integer = 1 To ComponentData.NumberOfComponentTypes(JunctionCommon_Mod.UnitOpTypeEnum.PumpJct)
            With JctPump(CtrJ).JPump
                .SpeedSolver = GetPumpSpeed(JctPump(CtrJ).JctIndex, False)
                .LastSpeed = .SpeedSolver
                .SteadySpeed = .SpeedSolver
                .SteadyNPSHA = Solver3.CalcNPSHA(JctPump(CtrJ).JctIndex, False)
            End With
        Next
    End Sub

End Module
