Option Strict Off
Option Explicit On

Imports System
Imports VB = Microsoft.VisualBasic
Imports CodeBase.GlobalDeclarations
Imports System.Math
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Runtime.InteropServices

Partial Module SolveMod


#Region "Output Variable Calls"

    ''' <summary>
    ''' Gets Pump output vars
    ''' </summary>
    ''' <param name="NumDataObjs"></param>
    ''' <param name="RowPumpIndex"></param>
    ''' <param name="TempArray"></param>
    ''' <param name="OutType"></param>
    ''' <param name="Units"></param>
    ''' <param name="Index"></param>
    ''' <param name="ViscDataExist"></param>
    ''' <param name="ConvertUnits"></param>
    ''' <param name="TimeStep"></param>
    ''' <param name="UseOutputFile"></param>
    ''' <remarks></remarks>
    Friend Sub GetPumpSumOutputVars(ByRef NumDataObjs As Integer, ByRef RowPumpIndex() As Integer, ByRef TempArray() As Double, ByRef OutType As pumpsumOutputEnum, ByRef Units As String, ByRef Index As Integer, ByRef ViscDataExist As Boolean, Optional ByRef ConvertUnits As Boolean = True, Optional ByVal TimeStep As Integer = -1, Optional ByVal UseOutputFile As Boolean = False)

        '---------------------------------------------------------------
        ' Purpose: Fills Temp() array with data from the Output file
        '  for Pump Analysis double variables
        '
        ' Variable Descriptions
        '   NumDataObjs  = for passing Junctions.NumItems or Pumps.NumItems (Temporary)
        '   RowPumpIndex = array which has row Pump items were placed on screen
        '   TempArray    = array to place Pump data
        '   OutType      = type of variable to retrieve
        '   Units        = units to convert to before placing in array
        '   Index        = index of Pump to enter in array
        '                  if > 0, only that item is filled. If index = -1, fills all
        '                  items of the multi-scenario output
        '   ConvertUnits = (optional) True if value should be converted, False if not
        '   TimeStep     = step to get data for (-1 = current time step)
        '---------------------------------------------------------------
        Dim Colfactor As Single
        Dim ItemStart As Integer
        Dim ItemEnd As Integer
        Dim p As Integer 'Tempindex counter
        Dim jctIndex As Integer
        Dim pipeIndex As Integer
        ' Density is reused. It holds a volume or mass flow in the fraction-of-BEP case and an
        ' ambient pressure in the suction-pressure case, not only a density.
        Dim Density As Double
        Dim JctStep As Single 'pump speed
        Dim JctPsid As Single 'Pressure in psid
        ' dP receives whatever the grid holds for the requested output type (flow, head, cost,
        ' speed and so on), not only a pressure. Values at or below GetSpecialOutputFlags(0, True)
        ' are treated as markers and passed through unscaled in most cases.
        Dim dP As Double 'pressure change
        Dim deltaP As Double 'pressure change for fixed flow pump or control flow pump
        Dim Elev As Integer 'elevation index
        Dim tmpData As Double
        Dim FlowValue As Single 'flow used for operating range values
        Dim tempOFIndex As Integer 'temporary output file index
        Dim PumpObj As Pump
        Dim FoundOutputFile As Boolean

        ' FoundOutputFile is a local copy so the time-step rules below can force output-file
        ' reading without changing UseOutputFile, which the steady and waterhammer branch still
        ' reads unchanged.
        FoundOutputFile = UseOutputFile 'do not change the original output file flag
        'set time step
        If ((FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Or (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH)) Then
            ' For steady and waterhammer-transient runs the caller's TimeStep is always
            ' overridden. Only a multi-scenario fill (Index = -1) that reads the output file uses
            ' step 0; every other call uses -1, the current step.
            If (Index = -1) Then
                If UseOutputFile Then
                    TimeStep = 0
                Else
                    TimeStep = -1
                End If
            Else
                TimeStep = -1
            End If
        Else
            ' For other transient analysis types, -1 with an output file means the step shown on
            ' the output form. Any step of 0 or more then forces output-file reading, even if the
            ' caller passed UseOutputFile = False.
            If ((TimeStep = -1) And FoundOutputFile) Then TimeStep = FORMOutput.CurrentStep
            If (TimeStep >= 0) Then FoundOutputFile = True
        End If
        'determine location in grid to access data
        If (Index > 0) Then
            ItemStart = Index
            ItemEnd = Index
        ElseIf (Index = -1) Then
            ItemStart = 1
            ItemEnd = MSPumpSumOutput.NumItems
        Else 'get Temp data for all components in grid
            ItemStart = 1
            ItemEnd = NumDataObjs
        End If
        'set Tempfactors so no conversion occurs
        If (Not ConvertUnits) Then Colfactor = 1
        ' Each case writes TempArray(p) for every p from ItemStart to ItemEnd. Polytropic
        ' constant, suction pressures, speeds and corrected speed never read Colfactor, so it can
        ' stay unset for them when ConvertUnits is True.
        Select Case OutType
            ' Despite the label, this case reports inlet volume flow. Dividing the pipe mass flow
            ' by density gives ft3/s, for example 10 lbm/s / 0.5 lbm/ft3 = 20 ft3/s before
            ' Colfactor.
            Case pumpsumOutputEnum.pumpsumVolumeFlow 'volumetric flow (ft3/sec)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_CFS(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        ' Closed pumps and SpecialConditionSolver = 1 report zero flow rather than
                        ' a marker.
                        If ((JctObj(jctIndex).SpecialConditionSolver = 1) Or (JctObj(jctIndex).JctClosedBy <> vbNullString)) Then
                            TempArray(p) = 0
                        Else
                            pipeIndex = JctObj(jctIndex).PipeIndex(1)
                            ' Zero flow returns 0 before density is needed, so no density is
                            ' looked up or recomputed for it.
                            If (PipeObj(pipeIndex).OutputFlowPipe = 0) Then
                                TempArray(p) = 0
                            Else
                                'Compressor
                                If (PipeObj(pipeIndex).OutputRhoStatic(2) > 0) Then
                                    Density = PipeObj(pipeIndex).OutputRhoStatic(2)
                                Else
                                    Density = SOLVMOD2.rho(pipeIndex, PipeObj(pipeIndex).OutputPressureStatic(2), PipeObj(pipeIndex).OutputTemperatureStatic(2), PipeObj(pipeIndex).OutputRg(2), -1)
                                End If
                                TempArray(p) = Colfactor * PipeObj(pipeIndex).OutputFlowPipe / Density
                            End If
                        End If
                    Else 'could not find pump in output file, get from grid
                        TempArray(p) = Colfactor * dP
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumMassFlow
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_from_lbm_s(Units, -1, -1, -1) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        If ((JctObj(jctIndex).SpecialConditionSolver = 1) Or (JctObj(jctIndex).JctClosedBy <> vbNullString)) Then
                            TempArray(p) = 0
                        Else
                            pipeIndex = JctObj(jctIndex).PipeIndex(1)
                            ' Standard or normal flow units need the pipe fluid set up first.
                            ' Concentrations are set on the inlet pipe and the pump STP data
                            ' updated, and only then is Colfactor recomputed, so the factor sees
                            ' this pump's conditions. Keep that order.
                            If (ConvertUnits AndAlso Units_Mod.IsStdNormFlow(Units)) Then
                                'is a compressor
                                'first set the concentration on the compressor pipe
                                If (ComponentData.SystemData.DatabaseSource = 2 Or ComponentData.SystemData.DatabaseSource = 3) And ComponentData.SolutionData.ConcentrationBalance Then
                                    Chempak.AFTSetConcentrations(NumberOfPureFluids, pipeIndex, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
                                    Pump_Mod.UpdatePumpDataForSTP(jctIndex)
                                    If (ConvertUnits) Then Colfactor = Units_Mod.Convert_from_lbm_s(Units, -1, -1, -1) 'remove conversion done when storing in grid
                                ElseIf (ComponentData.SystemData.DatabaseSource = 6) And ComponentData.SolutionData.ConcentrationBalance Then
                                    SOLVMOD2.UpdateSTPConditions(pipeIndex, ComponentData.objtypesEnum.objtypePipe)
                                    Pump_Mod.UpdatePumpDataForSTP(jctIndex)
                                    If (ConvertUnits) Then Colfactor = Units_Mod.Convert_from_lbm_s(Units, -1, -1, -1) 'remove conversion done when storing in grid
                                End If
                            End If
                            TempArray(p) = Colfactor * PipeObj(pipeIndex).OutputFlowPipe
                        End If
                    Else 'could not find in output file, get from grid
                        ' In the grid fallback, standard or normal units replace Colfactor with a
                        ' per-row factor from GetStdOrNormConvFactor. That factor also carries
                        ' over to later rows in this loop.
                        If ConvertUnits AndAlso Units_Mod.IsStdNormFlow(Units) Then Colfactor = GetStdOrNormConvFactor(ComponentData.objtypesEnum.objtypePumpSummary, Index, p, Units, TimeStep) 'For both turbo and positive displacement pumps
                        TempArray(p) = Colfactor * dP
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumDP 'DP (psid)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_psid(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        With JctObj(jctIndex)
                            ' SpecialConditionSolver = 1 gives the marker, while 2 reports a zero
                            ' pressure rise.
                            If (.SpecialConditionSolver = 1) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.SpecialConditionSolver = 2) Then
                                TempArray(p) = 0
                            ElseIf ((.JPump.IsFixedFlowPump) Or (.JPump.IsControlFlowPump)) Then
                                'Retrieve fixed flow pump or control flow pump pressure differrence
                                tmpData = DPStatic_Jct(jctIndex)
                                ' Only a DPStatic_Jct result above the marker threshold is treated
                                ' as data. The hydrostatic part is removed and the sign flipped:
                                ' with DPStatic_Jct = -50 and DP_JctHydro = -5, deltaP = -(-50 -
                                ' -5) = 45. A marker is passed through untouched, so it is never
                                ' negated or converted.
                                If (tmpData > GetSpecialOutputFlags(0, True)) Then
                                    deltaP = -(tmpData - DP_JctHydro(jctIndex))
                                    If (ConvertUnits) Then
                                        ' Pressure rise is converted straight from solver units
                                        ' with ConvertPressure, so Colfactor is only used on the
                                        ' grid-fallback path of this case.
                                        TempArray(p) = Units_Mod.ConvertPressure(deltaP, "", Units, -1)
                                    Else
                                        TempArray(p) = deltaP
                                    End If
                                Else
                                    'did not return valid results from DPs_Jct
                                    TempArray(p) = tmpData
                                End If
                            Else 'get data from output file, it is a compressor
                                pipeIndex = JctObj(jctIndex).PipeIndex(1)
                                ' CompressorDP returns a magnitude, and deltaP takes the sign of
                                ' the inlet-pipe flow, so reverse flow reports a negative rise.
                                ' For example, 20 psid with a flow of -3 gives -20. Here the sixth
                                ' argument is True; the variable-pressure case passes False.
                                tmpData = CompressorDP(jctIndex, PipeObj(pipeIndex).OutputFlowPipe, False, -1, False, True, -1)
                                deltaP = tmpData * CommonNumbers.Sign(PipeObj(pipeIndex).OutputFlowPipe, True) 'to keep neg values
                                If (ConvertUnits) Then
                                    TempArray(p) = Units_Mod.ConvertPressure(deltaP, "", Units, -1)
                                Else
                                    TempArray(p) = deltaP
                                End If
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumDH 'head (feet)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_Feet(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInt(OutType), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        With JctObj(jctIndex)
                            ' Any nonzero SpecialConditionSolver gives the marker. Otherwise head
                            ' comes from CalcCompressorHead and is scaled to the display units.
                            If (.SpecialConditionSolver <> 0) Then 'special solve condition
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.SpecialConditionSolver = 2) Then 'special solve condition
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                TempArray(p) = Colfactor * CalcCompressorHead(jctIndex)
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' These four outputs share the decimal factor. Closed or specially solved pumps get
            ' the marker, and screw pumps get a value only for pump efficiency.
            Case pumpsumOutputEnum.pumpsumOverallEff, pumpsumOutputEnum.pumpsumMotorEff, pumpsumOutputEnum.pumpsumVFDEff, pumpsumOutputEnum.pumpsumPumpEff 'efficiency (decimal)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_decimal(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf ((.JPump.PumpCategory = PumpCategoryEnum.PositiveDisplacement) And (OutType <> pumpsumOutputEnum.pumpsumPumpEff)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                TempArray(p) = .JPump.GetPowerEffValueAt(OutType, pipeIndex, ViscDataExist, False, True, True)
                                ' The value from GetPowerEffValueAt is scaled only when it is
                                ' above the marker threshold, so its own markers pass through
                                ' unscaled.
                                If TempArray(p) > GetSpecialOutputFlags(0, True) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            End If
                        End With
                        ' Any negative result, including a scaled one, is replaced by the marker,
                        ' so this output never shows a negative value.
                        If (TempArray(p) < 0) Then TempArray(p) = GetSpecialOutputFlags(3, False)
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumSpeed 'pump speed (decimal)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_decimal(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        With JctObj(jctIndex)
                            ' Turbo pumps report the current speed fraction. Other pump types get
                            ' the marker, and specially solved pumps report 0.
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2)) Then
                                TempArray(p) = 0
                            ElseIf (.JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else 'is a turbo pump
                                TempArray(p) = Colfactor * GetPumpSpeed(jctIndex, False) 'need to get current pump speed
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumOverallPower, pumpsumOutputEnum.pumpsumIdealPower,
            pumpsumOutputEnum.pumpsumShaftPower, pumpsumOutputEnum.pumpsumMotorPower 'power (Btu/sec)

                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_Btu_p_s(Units)
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf ((.JPump.PumpCategory = PumpCategoryEnum.PositiveDisplacement) And (OutType <> pumpsumOutputEnum.pumpsumOverallPower)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                If (.JPump.PumpCategory <> PumpCategoryEnum.PositiveDisplacement) Then 'is a turbo pump
                                    TempArray(p) = .JPump.GetPowerEffValueAt(OutType, pipeIndex, ViscDataExist, False, False, False)
                                End If
                                If TempArray(p) > GetSpecialOutputFlags(0, True) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            End If
                        End With
                        ' Negative power is replaced by the marker except for screw pumps, which
                        ' keep whatever value TempArray(p) already holds.
                        If (TempArray(p) < 0) AndAlso (JctObj(jctIndex).JPump.PumpCategory <> PumpCategoryEnum.PositiveDisplacement) Then _
                            TempArray(p) = GetSpecialOutputFlags(3, False)
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' The BEP flow is scaled by the current speed fraction before conversion. For example,
            ' speed 0.9 times a BEP of 100 gpm gives 90 gpm, which is then converted to cfs and
            ' then to display units. For mass-flow curves it is divided by inlet density to get a
            ' volume flow.
            Case pumpsumOutputEnum.pumpsumBEP 'BEP volumetric flow (ft3/sec)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_CFS(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpCategory = PumpCategoryEnum.PositiveDisplacement) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                PumpObj = .JPump
                                JctStep = GetPumpSpeed(jctIndex, False) 'need to get current speed
                                If (PumpObj.BEP_Flow > 0) Then
                                    Select Case PumpObj.FlowType '0=volume flowrate, 1=mass flowrate
                                        Case FlowTypeEnum.TYPE_VOLFLOW
                                            TempArray(p) = JctStep * PumpObj.BEP_Flow * Units_Mod.Convert_To_CFS(PumpObj.FlowUnits) * Colfactor
                                        Case FlowTypeEnum.TYPE_MASSFLOW
                                            TempArray(p) = JctStep * PumpObj.BEP_Flow / PipeObj(pipeIndex).OutputRhoStatic(2) * Units_Mod.Convert_To_lbm_s(PumpObj.FlowUnits, -1, -1) * Colfactor
                                    End Select
                                Else
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                End If
                                PumpObj = Nothing
                            End If
                        End With
                        If (TempArray(p) < 0) Then TempArray(p) = GetSpecialOutputFlags(3, False)
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' In this case Density holds the current flow, converted into the pump's own flow
            ' units. Dividing by the speed fraction and then by the BEP flow gives the fraction of
            ' BEP. For example, 90 gpm at speed 0.9 gives 100, and 100 / 125 gives 0.8.
            Case pumpsumOutputEnum.pumpsumPctBEP 'fraction of BEP flow (decimal)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_decimal(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpCategory = PumpCategoryEnum.PositiveDisplacement) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                PumpObj = .JPump
                                JctStep = GetPumpSpeed(jctIndex, False) 'need to get current speed
                                Select Case PumpObj.FlowType '0=volume flowrate, 1=mass flowrate 
                                    Case FlowTypeEnum.TYPE_VOLFLOW
                                        ' With zero inlet density the volume flow is taken as 0
                                        ' rather than dividing by zero, so the result is 0 and not
                                        ' a marker.
                                        If (PipeObj(pipeIndex).OutputRhoStatic(2) <> 0) Then
                                            'have current flow
                                            Density = PipeObj(pipeIndex).OutputFlowPipe / PipeObj(pipeIndex).OutputRhoStatic(2)
                                            Density = Density * Units_Mod.Convert_From_CFS(PumpObj.FlowUnits) 'convert to flow units
                                        Else
                                            Density = 0
                                        End If
                                    Case FlowTypeEnum.TYPE_MASSFLOW
                                        Density = PipeObj(pipeIndex).OutputFlowPipe * Units_Mod.Convert_from_lbm_s(PumpObj.FlowUnits, -1, -1, -1) 'convert to flow units
                                End Select
                                'get current flow. Cd = Flow / JctStep 'remove pump speed
                                If (JctStep > 0) Then Density = Density / JctStep
                                'get current flow, remove pump speed * operating flow
                                If (PumpObj.BEP_Flow > 0) Then
                                    'return cd at operating conditions or convert to PD flow
                                    TempArray(p) = Colfactor * Density / PumpObj.BEP_Flow
                                Else
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                End If
                                PumpObj = Nothing
                            End If
                        End With
                        If (TempArray(p) < 0) Then TempArray(p) = GetSpecialOutputFlags(3, False)
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' Cumulative totals exist only in transient runs, so steady analysis always gets the
            ' marker, whether or not the pump was found. At step 0 nothing has accumulated yet, so
            ' 0 is written. The following cumulative cases use the same rules with a different
            ' accumulator.
            Case pumpsumOutputEnum.pumpsumVolumeFlowAcc 'vol flow rate cum (ft^3)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_Feet_Cubed(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                        TempArray(p) = GetSpecialOutputFlags(3, False) 'can not get total expected
                    Else
                        If (TimeStep = 0) Then 'set to zero, can not calculate
                            TempArray(p) = 0
                        Else
                            If (jctIndex > 0) Then 'get data from output file
                                ' This accumulator is scaled only when it is above the marker
                                ' threshold, so a marker is stored unchanged.
                                TempArray(p) = JctObj(jctIndex).JPump.OutputVolFlowAcc
                                If (TempArray(p) > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            Else 'could not find pump in output file, get from grid
                                If (dP > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * dP
                                Else
                                    TempArray(p) = dP
                                End If
                            End If
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumMassFlowAcc 'mass flow rate cum (lbm)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_lbm(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                        TempArray(p) = GetSpecialOutputFlags(3, False) 'can not get total expected
                    Else
                        If (TimeStep = 0) Then 'set to zero, can not calculate
                            TempArray(p) = 0
                        Else
                            If (jctIndex > 0) Then 'get data from output file
                                TempArray(p) = JctObj(jctIndex).JPump.OutputMassFlowAcc
                                If (TempArray(p) > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            Else 'could not find pump in output file, get from grid
                                If (dP > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * dP
                                Else
                                    TempArray(p) = dP
                                End If
                            End If
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumOverallPowerAcc 'overall power cum (kW_hr)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_kW_hr(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                        TempArray(p) = GetSpecialOutputFlags(3, False) 'can not get total expected
                    Else
                        If (TimeStep = 0) Then 'set to zero, can not calculate
                            TempArray(p) = 0
                        Else
                            If (jctIndex > 0) Then 'get data from output file
                                TempArray(p) = JctObj(jctIndex).JPump.OutputOverallPowerAcc
                                If (TempArray(p) > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            Else 'could not find pump in output file, get from grid
                                If (dP > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * dP
                                Else
                                    TempArray(p) = dP
                                End If
                            End If
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumIdealPowerAcc 'ideal power cum (kW_hr)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_kW_hr(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                        TempArray(p) = GetSpecialOutputFlags(3, False) 'can not get total expected
                    Else
                        If (TimeStep = 0) Then 'set to zero, can not calculate
                            TempArray(p) = 0
                        Else
                            If (jctIndex > 0) Then 'get data from output file
                                TempArray(p) = JctObj(jctIndex).JPump.OutputIdealPowerAcc
                                If (TempArray(p) > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            Else 'could not find pump in output file, get from grid
                                If (dP > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * dP
                                Else
                                    TempArray(p) = dP
                                End If
                            End If
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumShaftPowerAcc 'shaft power cum (kW_hr)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_kW_hr(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                        TempArray(p) = GetSpecialOutputFlags(3, False) 'can not get total expected
                    Else
                        If (TimeStep = 0) Then 'set to zero, can not calculate
                            TempArray(p) = 0
                        Else
                            If (jctIndex > 0) Then 'get data from output file
                                TempArray(p) = JctObj(jctIndex).JPump.OutputShaftPowerAcc
                                If (TempArray(p) > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            Else 'could not find pump in output file, get from grid
                                If (dP > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * dP
                                Else
                                    TempArray(p) = dP
                                End If
                            End If
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumMotorPowerAcc 'motor power cum (kW_hr)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_kW_hr(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                        TempArray(p) = GetSpecialOutputFlags(3, False) 'can not get total expected
                    Else
                        If (TimeStep = 0) Then 'set to zero, can not calculate
                            TempArray(p) = 0
                        Else
                            If (jctIndex > 0) Then 'get data from output file
                                TempArray(p) = JctObj(jctIndex).JPump.OutputMotorPowerAcc
                                If (TempArray(p) > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * TempArray(p)
                                End If
                            Else 'could not find pump in output file, get from grid
                                If (dP > GetSpecialOutputFlags(0, True)) Then
                                    TempArray(p) = Colfactor * dP
                                Else
                                    TempArray(p) = dP
                                End If
                            End If
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumDPo 'DP (psid)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_psid(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInt(OutType), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        With JctObj(jctIndex)
                            If (.SpecialConditionSolver = 1) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.SpecialConditionSolver = 2) Then 'special solve condition, Jct OFF
                                TempArray(p) = 0
                            ElseIf ((.JPump.IsFixedFlowPump) Or (.JPump.IsControlFlowPump)) Then
                                'Retrieve fixed flow pump or control flow pump pressure differrence
                                deltaP = -DP_Jct(jctIndex)
                                If (ConvertUnits) Then
                                    TempArray(p) = Units_Mod.ConvertPressure(deltaP, "", Units, -1)
                                Else
                                    TempArray(p) = deltaP
                                End If
                            Else 'get data from output file, it is a compressor
                                pipeIndex = JctObj(jctIndex).PipeIndex(1)
                                tmpData = CompressorDP(jctIndex, PipeObj(pipeIndex).OutputFlowPipe, False, -1, False, False, -1)
                                deltaP = tmpData * CommonNumbers.Sign(PipeObj(pipeIndex).OutputFlowPipe, True) 'to keep intake negative
                                If (ConvertUnits) Then
                                    TempArray(p) = Units_Mod.ConvertPressure(deltaP, "", Units, -1)
                                Else
                                    TempArray(p) = deltaP
                                End If
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' The ratio is outlet-pipe stagnation pressure at station 1 over inlet-pipe stagnation
            ' pressure at station 2. For example, 150 / 100 gives 1.5.
            Case pumpsumOutputEnum.pumpsumCompRatio 'pressure ratio (dimensionless)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_decimal(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInt(OutType), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then 'special solve condition, or Closed
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else 'outlet over inlet stagnation pressure
                                TempArray(p) = Colfactor * PipeObj(.PipeIndex(2)).OutputPressureStag(1) / PipeObj(.PipeIndex(1)).OutputPressureStag(2)
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' This is the mass counterpart of the BEP flow case. A volume-flow BEP is multiplied
            ' by inlet density, and a mass-flow BEP is only converted to lbm/s.
            Case pumpsumOutputEnum.pumpsumBEPMass 'BEP mass flow (lbm/sec)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_from_lbm_s(Units, -1, -1, -1) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInt(OutType), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                PumpObj = .JPump
                                JctStep = GetPumpSpeed(jctIndex, False) 'need to get current speed
                                If (PumpObj.BEP_Flow > 0) Then
                                    Select Case PumpObj.FlowType '0=volume flowrate, 1=mass flowrate
                                        Case FlowTypeEnum.TYPE_VOLFLOW
                                            TempArray(p) = JctStep * PumpObj.BEP_Flow * PipeObj(pipeIndex).OutputRhoStatic(2) * Units_Mod.Convert_To_CFS(PumpObj.FlowUnits) * Colfactor
                                        Case FlowTypeEnum.TYPE_MASSFLOW
                                            TempArray(p) = JctStep * PumpObj.BEP_Flow * Units_Mod.Convert_To_lbm_s(PumpObj.FlowUnits, -1, -1) * Colfactor
                                    End Select
                                Else
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                End If
                                PumpObj = Nothing
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' The polytropic constant is dimensionless, so neither the calculated nor the grid
            ' value is converted.
            Case pumpsumOutputEnum.pumpsumPoly 'pump polytropic constant (dimensionless)
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInt(OutType), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then 'special solve condition, or Closed
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                TempArray(p) = CalcCompressorPolytropicConstant(jctIndex)
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumEnergyCost 'installed cost (USD$)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_USDollars(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        ' Cost is available only in steady analysis and comes from the operation
                        ' cost type. In transient analysis the marker is written.
                        If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                            TempArray(p) = JctObj(jctIndex).GetCostForType(optobjCostTypeEnum.optobjCostTypeOperation) * Colfactor
                        Else
                            TempArray(p) = GetSpecialOutputFlags(3, False) 'no value for unsteady
                        End If
                    Else 'could not find pump in output file, get from grid
                        ' The grid cost is scaled without a marker-threshold check.
                        TempArray(p) = Colfactor * dP
                    End If
                Next p
            ' The four labels map to InOutJctPress columns 1 to 4. Elev chooses which junction
            ' elevation sets the ambient pressure, with 1 for inlet and 2 for outlet as marked
            ' below.
            Case pumpsumOutputEnum.pumpsumPStaticIn, pumpsumOutputEnum.pumpsumPStaticOut, pumpsumOutputEnum.pumpsumPStagIn, pumpsumOutputEnum.pumpsumPStagOut
                For p = ItemStart To ItemEnd
                    'get data from output file for time step inlet and outlet pressure
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, OutType, TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        'to get total discharge/suction pressure
                        Select Case OutType
                            Case pumpsumOutputEnum.pumpsumPStaticIn 'in
                                JctPsid = InOutJctPress(jctIndex, 1)
                                Elev = 1
                            Case pumpsumOutputEnum.pumpsumPStaticOut 'out
                                JctPsid = InOutJctPress(jctIndex, 2)
                                Elev = 2
                            Case pumpsumOutputEnum.pumpsumPStagIn ' & in
                                JctPsid = InOutJctPress(jctIndex, 3)
                                Elev = 1
                            Case pumpsumOutputEnum.pumpsumPStagOut ' & out
                                JctPsid = InOutJctPress(jctIndex, 4)
                                Elev = 2
                        End Select
                        If (JctPsid > GetSpecialOutputFlags(0, True)) Then
                            If (ConvertUnits) Then
                                'add the ambient pressure if units are absolute
                                If (Not Units_Mod.IsPressAbsolute(Units)) Then
                                    Density = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(jctIndex).JctElevation(Elev), 0) 'get ambient pressure based on elevation
                                Else
                                    Density = 0 'make sure nothing will be added
                                End If
                                'convert result
                                TempArray(p) = Units_Mod.ConvertPressure(JctPsid, "psia", Units, Density)
                            Else
                                TempArray(p) = JctPsid
                            End If
                        Else 'since can not retrieve data, check for model status
                            ' When no valid pressure is available, the marker depends on model
                            ' status. ModelStatus of 8 or more gets GetSpecialOutputFlags(4), and
                            ' anything lower gets GetSpecialOutputFlags(3).
                            If (JctObj(jctIndex).ModelStatus >= 8) Then
                                TempArray(p) = GetSpecialOutputFlags(4, False)
                            Else
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            End If
                        End If
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            If (ConvertUnits) Then
                                'add the ambient pressure if units are absolute
                                If (Not Units_Mod.IsPressAbsolute(Units)) Then
                                    ' The grid fallback cannot read elevations from solver
                                    ' objects. Ambient pressure therefore comes from the junction
                                    ' output, read from column 64 for the inlet and column 65 for
                                    ' the outlet. This call overwrites jctIndex, which is harmless
                                    ' here because jctIndex was already tested.
                                    Select Case OutType
                                        Case pumpsumOutputEnum.pumpsumPStaticIn, pumpsumOutputEnum.pumpsumPStagIn
                                            Elev = 1 'inlet Jct
                                        Case pumpsumOutputEnum.pumpsumPStaticOut, pumpsumOutputEnum.pumpsumPStagOut
                                            Elev = 2 'outlet Jct
                                    End Select
                                    ' In multi-scenario mode, the junction output row is found
                                    ' from the pump's tag and scenario. Otherwise it is the row
                                    ' the pump occupies in RowPumpIndex.
                                    If (Index = -1) Then
                                        tempOFIndex = MSJctOutput.GetRowFromTag(MSPumpSumOutput.ObjTag(p), MSPumpSumOutput.ScenIndex(p))
                                    Else
                                        tempOFIndex = RowPumpIndex(p)
                                    End If
                                    If (Elev = 1) Then
                                        GetJctIndexOrValueFromOutFile(Index, tempOFIndex, 64, TimeStep, FoundOutputFile, jctIndex, Density)
                                    Else
                                        GetJctIndexOrValueFromOutFile(Index, tempOFIndex, 65, TimeStep, FoundOutputFile, jctIndex, Density)
                                    End If
                                Else
                                    Density = 0
                                End If
                                TempArray(p) = Units_Mod.ConvertPressure(dP, "psia", Units, Density)
                            Else
                                TempArray(p) = dP
                            End If
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' The AOR limits are full-speed values and, unlike the POR limits, are not scaled by
            ' the current speed. CurrentConfig = 0 is handled first so that PumpConfig is never
            ' indexed with 0.
            Case pumpsumOutputEnum.pumpsumAORLower, pumpsumOutputEnum.pumpsumAORUpper
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_CFS(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        If (JctObj(jctIndex).JPump.CurrentConfig = 0) Then
                            TempArray(p) = GetSpecialOutputFlags(3, False)
                        Else
                            Select Case OutType
                                Case pumpsumOutputEnum.pumpsumAORLower
                                    FlowValue = JctObj(jctIndex).JPump.PumpConfig(JctObj(jctIndex).JPump.CurrentConfig).AORLowFlowFullSpeed 'always flowunits
                                Case Else
                                    FlowValue = JctObj(jctIndex).JPump.PumpConfig(JctObj(jctIndex).JPump.CurrentConfig).AORHighFlowFullSpeed 'always flowunits
                            End Select
                            If (JctObj(jctIndex).SpecialConditionSolver = 1) Or (JctObj(jctIndex).JctClosedBy <> vbNullString) Then 'special solve condition
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (FlowValue <= 0) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else 'get data from output file
                                pipeIndex = JctObj(jctIndex).PipeIndex(1)
                                With JctObj(jctIndex).JPump
                                    'always F flow
                                    Select Case .FlowType '0=volume flowrate, 1=mass flowrate
                                        Case FlowTypeEnum.TYPE_VOLFLOW
                                            TempArray(p) = FlowValue * Units_Mod.Convert_To_CFS(.PumpConfig(.CurrentConfig).AORFlowUnits) * Colfactor 'AOR flow to cfs
                                        Case FlowTypeEnum.TYPE_MASSFLOW
                                            If (PipeObj(pipeIndex).OutputRhoStatic(2) > 0) Then
                                                Density = PipeObj(pipeIndex).OutputRhoStatic(2)
                                            Else
                                                Density = SOLVMOD2.rho(pipeIndex, PipeObj(pipeIndex).OutputPressureStatic(2), PipeObj(pipeIndex).OutputTemperatureStatic(2), PipeObj(pipeIndex).OutputRg(2), -1)
                                            End If
                                            ' For mass-flow curves the AOR limit is converted with
                                            ' the AOR units when they exist, otherwise with the
                                            ' pump flow units. If neither exists, the marker is
                                            ' written.
                                            If (UnitsExist(.PumpConfig(.CurrentConfig).AORFlowUnits)) Then
                                                TempArray(p) = FlowValue / Density * Units_Mod.Convert_To_lbm_s(.PumpConfig(.CurrentConfig).AORFlowUnits, pipeIndex, -1) * Colfactor 'AOR flow to cfs
                                            ElseIf (UnitsExist(.FlowUnits)) Then
                                                TempArray(p) = FlowValue / Density * Units_Mod.Convert_To_lbm_s(.FlowUnits, pipeIndex, -1) * Colfactor 'AOR flow to cfs
                                            Else
                                                TempArray(p) = GetSpecialOutputFlags(3, False)
                                            End If
                                    End Select
                                End With
                            End If
                        End If
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            ' The POR limits are percentages of the speed-scaled BEP flow. For example, PORLower
            ' 70 with speed 1.0 and a BEP of 2 cfs gives 0.70 × 2 = 1.4 cfs before Colfactor.
            ' JctPsid holds that percentage here, not a pressure.
            Case pumpsumOutputEnum.pumpsumPORLower, pumpsumOutputEnum.pumpsumPORUpper
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_CFS(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1)
                        With JctObj(jctIndex)
                            If (JctObj(jctIndex).JPump.CurrentConfig = 0) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                Select Case OutType
                                    Case pumpsumOutputEnum.pumpsumPORLower
                                        JctPsid = .JPump.PumpConfig(.JPump.CurrentConfig).PORLower
                                    Case Else
                                        JctPsid = .JPump.PumpConfig(.JPump.CurrentConfig).PORUpper
                                End Select
                                If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then 'special solve condition
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                ElseIf (JctPsid <= 0) Then 'no operating range percentage
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                ElseIf (.JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                ElseIf (.JPump.PumpCategory = PumpCategoryEnum.PositiveDisplacement) Then
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                Else 'is a turbo pump
                                    PumpObj = .JPump
                                    JctStep = GetPumpSpeed(jctIndex, False) 'need to get current speed
                                    If (PumpObj.BEP_Flow > 0) Then 'operating Q, only using BEP Q as reference
                                        Select Case PumpObj.FlowType '0=volume flowrate, 1=mass flowrate
                                            Case FlowTypeEnum.TYPE_VOLFLOW
                                                FlowValue = JctStep * PumpObj.BEP_Flow * Units_Mod.Convert_To_CFS(PumpObj.FlowUnits) 'BEP oper Q to cfs
                                            Case FlowTypeEnum.TYPE_MASSFLOW
                                                FlowValue = JctStep * PumpObj.BEP_Flow / PipeObj(pipeIndex).OutputRhoStatic(2) * Units_Mod.Convert_To_lbm_s(PumpObj.FlowUnits, -1, -1) 'BEP oper Q to cfs
                                        End Select
                                    Else
                                        ' -1 marks a missing BEP flow so that the check below
                                        ' produces the marker.
                                        FlowValue = -1
                                    End If
                                    PumpObj = Nothing
                                    If (FlowValue > 0) Then
                                        TempArray(p) = (JctPsid / 100) * FlowValue * Colfactor
                                    Else
                                        TempArray(p) = GetSpecialOutputFlags(3, False)
                                    End If
                                End If
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumRhoInlet 'density (lbm/ft3)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_From_lbm_ft3(Units) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        pipeIndex = JctObj(jctIndex).PipeIndex(1) 'get pipe Index
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2) Or (.JctClosedBy <> vbNullString)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                ' This reports the inlet-pipe static density at station 2, and a
                                ' non-positive density gives the marker.
                                TempArray(p) = PipeObj(pipeIndex).OutputRhoStatic(2)
                                If (TempArray(p) > 0) Then 'valid density value
                                    TempArray(p) = TempArray(p) * Colfactor 'convert back to original units
                                Else
                                    TempArray(p) = GetSpecialOutputFlags(3, False)
                                End If
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        If (dP > GetSpecialOutputFlags(0, True)) Then
                            TempArray(p) = Colfactor * dP
                        Else
                            TempArray(p) = dP
                        End If
                    End If
                Next p
            Case pumpsumOutputEnum.pumpsumSpeedRPM 'pump speed (rpm)
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (JctObj(jctIndex).JPump.PumpType = PumpTypeEnum.PumpTypeCurve) Then
                                TempArray(p) = JctObj(jctIndex).JPump.PD_SpeedRPM
                            ElseIf (.JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpCategory = PumpCategoryEnum.PositiveDisplacement) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.CurrentConfig < 1) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpConfig(.JPump.CurrentConfig) Is Nothing) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (.JPump.PumpConfig(.JPump.CurrentConfig).RPM > 0) Then
                                ' Config RPM is scaled by the current speed fraction, for example
                                ' 1780 rpm × 0.9 = 1602 rpm.
                                TempArray(p) = .JPump.PumpConfig(.JPump.CurrentConfig).RPM * GetPumpSpeed(jctIndex, False)
                            Else
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        ' The grid speed is passed through unconverted, including markers.
                        TempArray(p) = dP
                    End If
                Next p
            ' Corrected speed is rated rpm times speed fraction divided by sqrt(inlet stagnation
            ' temperature / reference temperature). For example, 3600 × 1.0 / sqrt(540 / 520) ≈
            ' 3533 rpm. The temperatures are held in Object locals, so the division is late-bound
            ' under Option Strict Off.
            Case pumpsumOutputEnum.pumpsumCorrectedSpeed 'Compressor corrected speed (relationship to speed and temperature, rpm)
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        With JctObj(jctIndex)
                            If ((.SpecialConditionSolver = 1) Or (.SpecialConditionSolver = 2)) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (JctObj(jctIndex).JPump.PumpType <> PumpTypeEnum.PumpTypeCurve) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            ElseIf (JctObj(jctIndex).JPump.PumpCategory <> PumpCategoryEnum.JOESCompressor) Then
                                TempArray(p) = GetSpecialOutputFlags(3, False)
                            Else
                                pipeIndex = JctObj(jctIndex).PipeIndex(1)
                                Dim TempStag As Object = PipeObj(pipeIndex).OutputTemperatureStag(2)
                                Dim TempRef As Object = JctObj(jctIndex).JPump.compressorReferenceInletConditions.temperature
                                TempArray(p) = .JPump.RatedPumpSpeedRPM * GetPumpSpeed(jctIndex, False) / Sqrt(CDbl(TempStag / TempRef))
                            End If
                        End With
                    Else 'could not find pump in output file, get from grid
                        TempArray(p) = dP
                    End If
                Next p
            ' Corrected flow is mass flow × sqrt(T / Tref) × (Pref / P), using inlet stagnation
            ' values. For example, 10 lbm/s at 540 against 520 and 29.4 against 14.7 psia gives 10
            ' × 1.019 × 0.5 ≈ 5.10 lbm/s.
            Case pumpsumOutputEnum.pumpsumCorrectedMassFlow 'Compressor reference corrected flow (relationship to mass flow and temperature, lbm/s)
                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_from_lbm_s(Units, -1, -1, -1) 'remove conversion done when storing in grid
                For p = ItemStart To ItemEnd
                    'get data from output file for time step
                    GetPumpSumJctIndexOrValueFromOutFile(Index, p, RowPumpIndex, CInteger(OutType, False), TimeStep, FoundOutputFile, jctIndex, dP)
                    If (jctIndex > 0) Then
                        If ((JctObj(jctIndex).SpecialConditionSolver = 1) Or (JctObj(jctIndex).JctClosedBy <> vbNullString)) Then
                            TempArray(p) = 0
                        ElseIf (JctObj(jctIndex).JPump.PumpCategory <> PumpCategoryEnum.JOESCompressor) Then
                            TempArray(p) = GetSpecialOutputFlags(3, False)
                        Else
                            pipeIndex = JctObj(jctIndex).PipeIndex(1)
                            'have a compressor pump connected to 2 pipes
                            If ((ComponentData.SystemData.DatabaseSource = 2 Or ComponentData.SystemData.DatabaseSource = 3) And ComponentData.SolutionData.ConcentrationBalance) Then
                                Chempak.AFTSetConcentrations(NumberOfPureFluids, pipeIndex, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
                                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_from_lbm_s(Units, -1, -1, -1) 'remove conversion done when storing in grid
                            ElseIf ((ComponentData.SystemData.DatabaseSource = 6) And ComponentData.SolutionData.ConcentrationBalance) Then
                                SOLVMOD2.UpdateSTPConditions(pipeIndex, ComponentData.objtypesEnum.objtypePipe)
                                If (ConvertUnits) Then Colfactor = Units_Mod.Convert_from_lbm_s(Units, -1, -1, -1) 'remove conversion done when storing in grid
                            End If
                            Dim PressStag As Object = PipeObj(pipeIndex).OutputPressureStag(2)
                            Dim TempStag As Object = PipeObj(pipeIndex).OutputTemperatureStag(2)
                            Dim PressRef As Object = JctObj(jctIndex).JPump.compressorReferenceInletConditions.pressure
                            Dim TempRef As Object = JctObj(jctIndex).JPump.compressorReferenceInletConditions.temperature
                            Dim CorrFactor As Double = Sqrt(CDbl(TempStag / TempRef)) * (PressRef / PressStag)
                            TempArray(p) = Colfactor * PipeObj(pipeIndex).OutputFlowPipe * CorrFactor
                        End If
                    Else 'could not find pump in output file, get from grid
                        ' In a current-scenario display, rows from other scenarios get the marker
                        ' when the units are standard or normal, instead of a grid value scaled by
                        ' a factor from another scenario.
                        If ((ComponentData.OutputData.MultiScenDisplay = ScenarioEnum.CurrentScenario) AndAlso
                            (MSOutputScenarioIndex(MSPumpSumOutput.MSOutScenIndex(p)) <> ComponentData.ScenarioMgr.CurrentNumber) AndAlso
                            Units_Mod.IsStdNormFlow(Units)) Then 'for non-current scenario case within the multi-scenario feature
                            TempArray(p) = GetSpecialOutputFlags(3, False) 'also not required based on the MS GUI layout
                        Else
                            TempArray(p) = Colfactor * dP
                        End If
                    End If
                Next p
            ' An output type not listed above gets the marker for every row in the range, without
            ' looking anything up.
            Case Else
                For p = ItemStart To ItemEnd
                    TempArray(p) = GetSpecialOutputFlags(3, False)
                Next p
        End Select

    End Sub

#End Region

End Module
