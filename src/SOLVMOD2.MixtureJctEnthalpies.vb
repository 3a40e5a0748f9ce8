' Computes stagnation enthalpy and temperature at mixing junctions by balancing the enthalpy flow
' carried in against the enthalpy flow the outflows would carry at a trial state.
' CalcJctEnthalpiesForMixtures first saves every pipe and junction concentration. For each
' qualifying dynamic-mixture junction it then sums inflow mass and per-component enthalpy flow,
' and scales the outflow pipe flows to match the inflow. It solves with a bracketed search for a
' junction temperature and, when no single feeding pipe is identified, a second search for the
' junction enthalpy. Each component is evaluated by forcing a pipe or junction to that pure
' component, so concentrations are restored after each junction and again at the end.
' CalcRefEnthalpy separately returns a reference enthalpy plus specific heat times the temperature
' difference for property set 1.
Imports System.Data.OleDb
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.Filtering.Internal
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.UserSkins

Partial Module SOLVMOD2

#Region " Calculate Enthalpy at junctions "
	' ****************************************************
	' s/r calcJctEnth
	'
	' Purpose: computes the enthalpy of the junctions
	'   Written 05/14/07
	' ****************************************************
	''' <summary>
	''' Calculate the enthalpy at the junctions.
	''' </summary>
	''' <remarks></remarks>
	Private Sub CalcJctEnthalpiesForMixtures()


        ' DeltaStaticPressure serves as a scratch pressure (static, stagnation or partial, as each
        ' step needs), and DeltaPressureDriving holds the residual EnthalpyStagnation minus SIF
        ' inside both solver loops.
        Dim DeltaStaticPressure As Double, Temperature_Jct As Double, TemperatureFlow_Total As Double,
            Temperature_Iterate As Double, Temperature_Interpolated As Double
        Dim jb As Integer, f As Integer, iPipe As Integer
        Dim MassFlowRate_Jct_Inflow As Double, EnthalpyFlow_Total As Double, EnthalpyFlow_Sum As Double, FlowLeg_Sum As Double
        Dim Count As Integer, iLeg As Integer
        Dim Temperature_InFlow As Double
        Dim End1 As Integer, pb As Integer
        Dim EnthalpyFromTemperature As Double
        Dim Pressure_Pipe_Jct(,) As Double
        ' Indexed (pipe, component) from 1. Rows for outflow pipes get static pressure times each
        ' component's mole fraction before the iterations, so the loops reuse these partial
        ' pressures without recomputing them.
        Pressure_Pipe_Jct = New Double(MaxPipeIndex, NumberOfPureFluids) {}
        Dim Enthalpy_Jct_Pipe(,) As Double
        ' Row jb receives the junction stagnation pressure times each mole fraction when the
        ' junction has a negative FlowJct. These values are passed as the pressure argument of
        ' H_From_T in both loops.
        Enthalpy_Jct_Pipe = New Double(MaxJctIndex, NumberOfPureFluids) {}
        Dim EnthalpyStagnation As Double, SIF As Double, DeltaPressureDriving As Double
        Dim DrivingPressure As Single
        Dim Iteration As Integer
        Dim TemperatureBracket(2) As Double
        Dim DeltaBracket(2) As Double
        Dim EnthalpyBracket(2) As Double
        Dim Enthalpy_Jct As Double, Enthalpy_Interpolated As Double, EnthalpyFlow_Legs As Double, SItemp As Double
        Dim CurrentSingle As Single, NextSingle As Single
        Dim JctIsDynamicMixture As Boolean
        Dim PipeNo As Integer
        ' Indexed by pipe number; slot 0 carries the junction's own flow magnitude when that flow
        ' is not counted as an inflow.
        Dim MassFlowRate_Jct_Pipe(MaxPipeIndex) As Double

        ' Tolerance on the absolute residual; each loop stops once the residual falls below it or
        ' after 1000 passes.
        DrivingPressure = 0.0001F
        ' Seeded inverted (max slot very low, min slot very high) so the first inflow temperature
        ' sets both. Slot 2 then tracks the highest and slot 1 the lowest inflow temperature,
        ' until the temperature loop re-seeds them as its bracket.
        TemperatureBracket(2) = -1.0E+30
        TemperatureBracket(1) = 1.0E+30
        DeltaBracket(2) = -1.0E+30
        DeltaBracket(1) = 1.0E+30
        EnthalpyBracket(2) = -1.0E+30
        EnthalpyBracket(1) = 1.0E+30

        ' Saved first because the per-component steps below overwrite concentrations with pure
        ' values. Every restore returns to this snapshot, and GetSavedConc reads from it.
        For iPipe = 1 To MaxPipeIndex
            PipeObj(iPipe).SaveRestoreConcentrations(saverestoreEnum.dataSave)
        Next

        For jb = 1 To MaxJctIndex
            JctObj(jb).SaveRestoreConcentrations(saverestoreEnum.dataSave)
        Next

        ' save jct and pipe stagnation parameters
        For jb = 1 To MaxJctIndex

            With JctObj(jb)

                JctIsDynamicMixture = .IsDynamicMixture
                If JctIsDynamicMixture = False Then
                    'not dynamic mixing
                Else
                    'only compute if multiple inflows to jct  or specified inflow to jct and not boundry jct
                    If (.NumOpenLegsAtJct > 1) And ((JctFluidSource(jb) = False) Or (.JctType = 1)) Then

                        'Get pipe which flows into branch junction
                        PipeNo = PipePhysicallyFlowsIntoJct(jb)

                        If PipeNo > 0 And JctIsDynamicMixture = False Then
                            'single inflow to branch junction
                            End1 = FindPipeEndpoint(PipeNo, jb)
                            MassFlowRate_Jct_Inflow = Math.Abs(PipeObj(PipeNo).OutputFlowPipe)
                            EnthalpyFlow_Total = Math.Abs(PipeObj(PipeNo).OutputFlowPipe) * EnthalpyStagnationLocal(PipeNo, End1)
                        Else

                            'dynamic case ------------------------------------------

                            'ordinary dynamic mixing junction with multiple inflowing pipes.
                            'Note GetSavedConc is current concentration

                            MassFlowRate_Jct_Inflow = 0.0
                            EnthalpyFlow_Total = 0.0
                            EnthalpyStagnation = 0.0
                            TemperatureFlow_Total = 0.0

                            ' Inflow legs are those whose signed entry at this junction has the
                            ' same sign as the leg flow. Legs of type PRV_JS or above are skipped
                            ' here and in every leg loop below.
                            For Count = 1 To .NumLegsAtJct

                                iLeg = .LegsAtJct(Count)
                                If Math.Sign(.LegsAtJctSigned(Count)) = Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                    SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                    ' A positive signed entry selects the leg's last pipe and a
                                    ' negative one its first pipe; the same choice recurs in each
                                    ' leg loop of this routine.
                                    If .LegsAtJctSigned(Count) > 0 Then
                                        'pipe flows into Jct
                                        PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                    Else
                                        'pipe flows out of jct
                                        PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                    End If
                                    End1 = FindPipeEndpoint(PipeNo, jb)

                                    ' Loads the pipe's saved mass fractions as Single so
                                    ' SwitchMixtureFraction can fill MoleFractionHolder, whose
                                    ' entries split the pipe pressure into partial pressures.
                                    For f = 1 To NumberOfPureFluids
                                        MassFractionHolder(f) = CSng(PipeObj(PipeNo).GetSavedConc(f))
                                    Next

                                    Call SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)

                                    ' compute enthalpy at jct based on pipe concentration
                                    For pb = 1 To NumberOfPureFluids
                                        ' Each component present in the pipe contributes
                                        ' separately, and absent components add nothing. Example:
                                        ' a pipe with flow 8 and saved fractions 0.75 and 0.25
                                        ' adds 6 and 2 to the inflow mass.
                                        If PipeObj(PipeNo).GetSavedConc(pb) > 0.0 Then

                                            ' find inflow conditions
                                            MassFlowRate_Jct_Inflow += Math.Abs(PipeObj(PipeNo).OutputFlowPipe) * PipeObj(PipeNo).GetSavedConc(pb)

                                            ' Forcing the pipe to the pure component makes
                                            ' GetPandTStatic and H_From_T use that component's
                                            ' properties; the saved snapshot later brings back the
                                            ' mixture.
                                            SetPurePipeConcentration(PipeNo, pb)
                                            With PipeObj(PipeNo)
                                                ' Fills DeltaStaticPressure and Temperature_Jct with
                                                ' the static state at the junction end of the pipe.
                                                GetPandTStatic(PipeNo, .OutputPressureStag(End1), .OutputTemperatureStag(End1), .OutputMachNumber(End1), .OutputGamma(End1), .OutputRg(End1),
                                                   DeltaStaticPressure, Temperature_Jct, -1.0)
                                                ' Partial pressure of this component at the pipe
                                                ' end; slot (1,1) only holds it for the H_From_T
                                                ' call that follows.
                                                Pressure_Pipe_Jct(1, 1) = DeltaStaticPressure * MoleFractionHolder(pb)

                                                'Find out which point is the highest and which is the lowest
                                                If Temperature_Jct > TemperatureBracket(2) Then
                                                    TemperatureBracket(2) = Temperature_Jct
                                                End If
                                                If Temperature_Jct < TemperatureBracket(1) Then
                                                    TemperatureBracket(1) = Temperature_Jct
                                                End If

                                                EnthalpyFromTemperature = H_From_T(Temperature_Jct, Pressure_Pipe_Jct(1, 1), PipeNo)
                                                'stagnation enthalpy accounts for KE 
                                                EnthalpyFlow_Total += PipeObj(PipeNo).GetSavedConc(pb) * Math.Abs(PipeObj(PipeNo).OutputFlowPipe) * (EnthalpyFromTemperature + 0.5 * (.OutputASonic(End1) * .OutputMachNumber(End1)) ^ 2 / 25036.849038259825)
                                                TemperatureFlow_Total += PipeObj(PipeNo).GetSavedConc(pb) * Math.Abs(PipeObj(PipeNo).OutputFlowPipe) * Temperature_Jct
                                            End With
                                        End If
                                    Next
                                End If
                            Next

                        End If

                        'mass flow rates of the pipes flowing out of the jct
                        ReDim MassFlowRate_Jct_Pipe(MaxPipeIndex)

                        For Count = 1 To .NumLegsAtJct

                            iLeg = .LegsAtJct(Count)
                            ' Outflow legs are those whose signed entry and leg flow differ in
                            ' sign. Each one's pipe flow magnitude is recorded under its pipe
                            ' number.
                            If Math.Sign(.LegsAtJctSigned(Count)) <> Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                If .LegsAtJctSigned(Count) > 0 Then
                                    PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                Else
                                    PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                End If

                                MassFlowRate_Jct_Pipe(PipeNo) = Math.Abs(PipeObj(PipeNo).OutputFlowPipe)

                            End If
                        Next

                        ' A type 1 junction with positive FlowJct adds its external flow to the
                        ' inflow. Any other case, including a negative FlowJct, puts the flow
                        ' magnitude in slot 0 so it counts with the outflows.
                        If .JctType = 1 And JctObj(jb).FlowJct > 0.0 Then
                            'add the jct inflow
                            MassFlowRate_Jct_Inflow += JctObj(jb).FlowJct
                            'Determine the enthalpy of the inflowing mass
                            If JctIsDynamicMixture = False Then
                                ' With flag 1 the boundary value in Temperature_InFlowPipe is used
                                ' as an enthalpy; otherwise it is a temperature converted with
                                ' H_From_T at the junction stagnation pressure.
                                If .JBranch.BoundaryTempEnthFlag = 1 Then
                                    EnthalpyFlow_Total += JctObj(jb).FlowJct * Temperature_InFlowPipe(jb)
                                Else
                                    'get enthalpy of flowing mass from temperature
                                    If PipeNo = 0 Then PipeNo = .PipeIndex(1)
                                    Temperature_InFlow = CommonNumbers.CDouble(CStr(Temperature_InFlowPipe(jb)), False, False)
                                    EnthalpyFlow_Total += JctObj(jb).FlowJct * H_From_T(Temperature_InFlow, .OutputPressureStag, -jb)
                                End If

                            Else

                                ' Writes the branch inflow composition into the junction's
                                ' OutputConc; the restore after this junction is solved returns it
                                ' to the saved values.
                                For f = 1 To NumberOfPureFluids
                                    .OutputConc(f) = Concentration_BranchInFlow(jb, f)
                                    MassFractionHolder(f) = CSng(.OutputConc(f))
                                Next

                                Call SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)

                                For pb = 1 To NumberOfPureFluids
                                    If Concentration_BranchInFlow(jb, pb) > 0.0 Then

                                        ' The junction's component partial pressure is its
                                        ' stagnation pressure times the mole fraction, and no
                                        ' kinetic term is added for this inflow.
                                        DeltaStaticPressure = .OutputPressureStag
                                        DeltaStaticPressure *= MoleFractionHolder(pb)

                                        ' With flag 1 the boundary value is an enthalpy, and its
                                        ' temperature is found with T_FROM_H_Arrow. Only the
                                        ' temperature branch widens the inflow temperature range.
                                        If .JBranch.BoundaryTempEnthFlag = 1 Then
                                            EnthalpyFromTemperature = Temperature_InFlowPipe(jb)
                                            SetPureJctConcentration(jb, pb)
                                            Temperature_Jct = T_FROM_H_Arrow(EnthalpyFromTemperature, DeltaStaticPressure, -jb)
                                        Else

                                            SetPureJctConcentration(jb, pb)
                                            Temperature_Jct = Temperature_InFlowPipe(jb)
                                            If Temperature_Jct > TemperatureBracket(2) Then
                                                TemperatureBracket(2) = Temperature_Jct
                                            End If
                                            If Temperature_Jct < TemperatureBracket(1) Then
                                                TemperatureBracket(1) = Temperature_Jct
                                            End If
                                            ' A negative index (-jb) is passed wherever the
                                            ' junction is the object being evaluated; pipe
                                            ' evaluations pass the pipe number.
                                            EnthalpyFromTemperature = H_From_T(Temperature_Jct, DeltaStaticPressure, -jb)

                                        End If

                                        ' Both sums weight by concentration times flow magnitude,
                                        ' matching the pipe inflows, so the temperature sum
                                        ' divided by inflow mass gives a flow-weighted
                                        ' temperature.
                                        EnthalpyFlow_Total += Concentration_BranchInFlow(jb, pb) * Math.Abs(JctObj(jb).FlowJct) * EnthalpyFromTemperature
                                        TemperatureFlow_Total += Concentration_BranchInFlow(jb, pb) * Math.Abs(JctObj(jb).FlowJct) * Temperature_Jct
                                    End If
                                Next

                            End If

                        Else
                            'the jct flow is not associated with a pipe so it is kept in slot zero
                            MassFlowRate_Jct_Pipe(0) = Math.Abs(JctObj(jb).FlowJct)
                        End If

                        ' With no inflow the junction keeps its previous outputs.
                        If MassFlowRate_Jct_Inflow = 0.0 Then
                            'no inflow to the junction
                        Else

                            'at least one inflow exists

                            'mass flow rates of the outflowing pipes are scaled by the fraction of the total flow
                            SItemp = MassFlowRate_Jct_Pipe(0)

                            For Count = 1 To .NumLegsAtJct
                                iLeg = .LegsAtJct(Count)
                                If Math.Sign(.LegsAtJctSigned(Count)) <> Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                    SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                    If .LegsAtJctSigned(Count) > 0 Then
                                        PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                    Else
                                        PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                    End If

                                    SItemp += MassFlowRate_Jct_Pipe(PipeNo)
                                End If
                            Next

                            ' Scales each outflow pipe so the outflows plus slot 0 carry the
                            ' inflow total. Example: inflow 10, outflow pipes 4 and 4, slot 0 zero
                            ' gives SItemp 8, and each pipe becomes 4*10/8 = 5. Slot 0 itself is
                            ' not scaled.
                            For Count = 1 To .NumLegsAtJct

                                iLeg = .LegsAtJct(Count)
                                If Math.Sign(.LegsAtJctSigned(Count)) <> Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                   SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                    If .LegsAtJctSigned(Count) > 0 Then
                                        PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                    Else
                                        PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                    End If
                                    ' scale the mass flow rate by the fraction of the total flow
                                    MassFlowRate_Jct_Pipe(PipeNo) = MassFlowRate_Jct_Pipe(PipeNo) * MassFlowRate_Jct_Inflow / SItemp
                                End If
                            Next

                            ' EnthalpyStagnation becomes the target: the inflow enthalpy flow
                            ' minus the kinetic energy carried out by each outflow pipe, so the
                            ' loops only have to match static enthalpy flows.
                            EnthalpyStagnation = EnthalpyFlow_Total
                            For Count = 1 To .NumLegsAtJct
                                iLeg = .LegsAtJct(Count)
                                If Math.Sign(.LegsAtJctSigned(Count)) <> Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                   SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                    If .LegsAtJctSigned(Count) > 0 Then
                                        PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                    Else
                                        PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                    End If
                                    End1 = FindPipeEndpoint(PipeNo, jb)

                                    'remove the kinetic energy of the outflowing pipes
                                    EnthalpyStagnation -= Math.Abs(SolverLegObj(iLeg).FlowLeg) * 0.5 * (PipeObj(PipeNo).OutputASonic(End1) * PipeObj(PipeNo).OutputMachNumber(End1)) ^ 2 / 25036.849038259825

                                    For f = 1 To NumberOfPureFluids
                                        MassFractionHolder(f) = CSng(PipeObj(PipeNo).GetSavedConc(f))
                                    Next

                                    Call SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)

                                    ' first get proper output pressure static
                                    With PipeObj(PipeNo)
                                        ' Static pressure at the pipe end, split into component
                                        ' partial pressures. It is computed once because it does
                                        ' not depend on the temperature being iterated.
                                        DeltaStaticPressure = PStatic(PipeNo, .OutputPressureStag(End1), .OutputMachNumber(End1), .OutputGamma(End1), .OutputRg(End1),
                                            .OutputTemperatureStag(End1), .OutputTemperatureStatic(End1), -1)
                                    End With

                                    'partial pressures of the pipe components
                                    For pb = 1 To NumberOfPureFluids
                                        Pressure_Pipe_Jct(PipeNo, pb) = DeltaStaticPressure * MoleFractionHolder(pb)
                                    Next
                                End If
                            Next

                            ' A type 1 junction with negative FlowJct counts as one more outflow.
                            ' Its concentrations are restored so OutputConc holds the saved
                            ' mixture before mole fractions are taken.
                            If .JctType = 1 And JctObj(jb).FlowJct < 0.0 Then

                                For f = 1 To NumberOfPureFluids
                                    .SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                                    MassFractionHolder(f) = CSng(.OutputConc(f))
                                Next

                                Call SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)

                                DeltaStaticPressure = .OutputPressureStag
                                For pb = 1 To NumberOfPureFluids
                                    Enthalpy_Jct_Pipe(jb, pb) = DeltaStaticPressure * MoleFractionHolder(pb)
                                Next

                            End If

                            If JctIsDynamicMixture Then

                                'start from the flow weighted temperature of the inflows
                                Temperature_Iterate = TemperatureFlow_Total / MassFlowRate_Jct_Inflow
                                ' A flow-weighted value outside the observed inflow range is
                                ' replaced by the midpoint of the highest and lowest inflow
                                ' temperatures. Example: inflows 3 at 500 and 1 at 600 give 2100/4
                                ' = 525, which lies inside and is kept.
                                If Temperature_Iterate > TemperatureBracket(2) Or Temperature_Iterate < TemperatureBracket(1) Then
                                    Temperature_Iterate = CommonNumbers.Avg_D(TemperatureBracket(2), TemperatureBracket(1))
                                End If
                                Temperature_Iterate = TemperatureLimit(Temperature_Iterate)

                                ' Re-seeded as an empty bracket: slot 1 will hold the highest
                                ' temperature found with a positive residual and slot 2 the lowest
                                ' with a negative one. The ±1E+30 values mark a slot as unset.
                                TemperatureBracket(2) = 1.0E+30
                                TemperatureBracket(1) = -1.0E+30
                                DeltaBracket(2) = 1.0E+30
                                DeltaBracket(1) = -1.0E+30
                                ' Starting the residual at 10 keeps the loop from ending before
                                ' its first pass.
                                DeltaPressureDriving = 10.0
                                SIF = 0.0
                                Iteration = 0

                                Do Until Math.Abs(DeltaPressureDriving) < DrivingPressure Or Iteration > 1000
                                    Iteration += 1
                                    SIF = 0.0
                                    ' SIF is the enthalpy flow the outflows would carry at the
                                    ' trial temperature, summed per component at each pipe's
                                    ' stored partial pressure and scaled flow.
                                    For Count = 1 To .NumLegsAtJct
                                        iLeg = .LegsAtJct(Count)
                                        If Math.Sign(.LegsAtJctSigned(Count)) <> Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                            SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                            If .LegsAtJctSigned(Count) > 0 Then
                                                PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                            Else
                                                PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                            End If

                                            End1 = FindPipeEndpoint(PipeNo, jb)

                                            For pb = 1 To NumberOfPureFluids
                                                If PipeObj(PipeNo).GetSavedConc(pb) > 0.0 Then
                                                    SetPurePipeConcentration(PipeNo, pb)
                                                    EnthalpyFromTemperature = H_From_T(Temperature_Iterate, Pressure_Pipe_Jct(PipeNo, pb), PipeNo)
                                                    SIF += PipeObj(PipeNo).GetSavedConc(pb) * Math.Abs(MassFlowRate_Jct_Pipe(PipeNo)) * EnthalpyFromTemperature
                                                End If
                                            Next
                                        End If
                                    Next

                                    ' The junction's own outflow adds to SIF; with flag 1 the
                                    ' fixed boundary enthalpy is used whatever the trial
                                    ' temperature.
                                    If .JctType = 1 And JctObj(jb).FlowJct < 0.0 Then
                                        For pb = 1 To NumberOfPureFluids
                                            If .GetSavedConc(pb) > 0.0 Then
                                                If .JBranch.BoundaryTempEnthFlag = 1 Then
                                                    EnthalpyFromTemperature = Temperature_InFlowPipe(jb)
                                                Else
                                                    SetPureJctConcentration(jb, pb)
                                                    EnthalpyFromTemperature = H_From_T(Temperature_Iterate, Enthalpy_Jct_Pipe(jb, pb), -jb)
                                                End If
                                                SIF += .GetSavedConc(pb) * Math.Abs(JctObj(jb).FlowJct) * EnthalpyFromTemperature
                                            End If
                                        Next
                                    End If

                                    DeltaPressureDriving = EnthalpyStagnation - SIF
                                    If Math.Abs(DeltaPressureDriving) > DrivingPressure Then

                                        ' Once either bracket slot is set, the next estimate is
                                        ' interpolated toward a zero residual. It uses the current
                                        ' point and whichever stored point has the smaller
                                        ' residual magnitude.
                                        If DeltaBracket(2) < 1.0E+29 Or DeltaBracket(1) > -1.0E+29 Then

                                            If Math.Abs(DeltaBracket(2)) < Math.Abs(DeltaBracket(1)) Then
                                                ' Equal residuals at both points give nothing to
                                                ' interpolate along, so the current temperature is
                                                ' accepted and the loop ends.
                                                If DeltaPressureDriving = DeltaBracket(2) Then
                                                    DeltaPressureDriving = 0.0
                                                    Temperature_Interpolated = Temperature_Iterate
                                                Else
                                                    Temperature_Interpolated = CommonNumbers.Interpolate_Y_Double(0.0, DeltaPressureDriving, DeltaBracket(2), Temperature_Iterate, TemperatureBracket(2))
                                                End If
                                            Else
                                                If DeltaPressureDriving = DeltaBracket(1) Then
                                                    DeltaPressureDriving = 0.0
                                                    Temperature_Interpolated = Temperature_Iterate
                                                Else
                                                    Temperature_Interpolated = CommonNumbers.Interpolate_Y_Double(0.0, DeltaPressureDriving, DeltaBracket(1), Temperature_Iterate, TemperatureBracket(1))
                                                End If
                                            End If

                                            ' The current point replaces a bracket end only if it
                                            ' tightens it. Example: a start at 500 with residual
                                            ' +50 sets slot 1 and steps to 510; a residual of -30
                                            ' there sets slot 2, giving the bracket 500 to 510.
                                            If DeltaPressureDriving < 0.0 Then
                                                If Temperature_Iterate < TemperatureBracket(2) Then
                                                    DeltaBracket(2) = DeltaPressureDriving
                                                    TemperatureBracket(2) = Temperature_Iterate
                                                End If
                                            ElseIf DeltaPressureDriving > 0.0 Then
                                                If Temperature_Iterate > TemperatureBracket(1) Then
                                                    DeltaBracket(1) = DeltaPressureDriving
                                                    TemperatureBracket(1) = Temperature_Iterate
                                                End If
                                            End If

                                            ' Comparing at Single precision ends the search once a
                                            ' new estimate no longer changes the value at that
                                            ' precision, even if the residual is still above
                                            ' tolerance.
                                            CurrentSingle = CSng(Temperature_Iterate)
                                            NextSingle = CSng(Temperature_Interpolated)
                                            If Math.Abs(CurrentSingle - NextSingle) <> 0.0F Then
                                                Temperature_Iterate = Temperature_Interpolated
                                            Else
                                                DeltaPressureDriving = 0.0
                                            End If

                                            ' With both ends set, an estimate that leaves the
                                            ' bracket is replaced by interpolating between the two
                                            ' ends.
                                            If TemperatureBracket(2) < 1.0E+29 And TemperatureBracket(1) > -1.0E+29 Then
                                                If Temperature_Iterate < TemperatureBracket(1) Or Temperature_Iterate > TemperatureBracket(2) Then
                                                    Temperature_Iterate = CommonNumbers.Interpolate_Y_Double(0.0, DeltaBracket(1), DeltaBracket(2), TemperatureBracket(1), TemperatureBracket(2))
                                                End If
                                            End If

                                        Else

                                            ' While no bracket exists, a positive residual raises
                                            ' the trial temperature by 10 and a negative one
                                            ' lowers it by 10.
                                            If DeltaPressureDriving > 0.0 Then
                                                DeltaBracket(1) = DeltaPressureDriving
                                                TemperatureBracket(1) = Temperature_Iterate
                                                Temperature_Iterate += 10.0
                                            Else
                                                DeltaBracket(2) = DeltaPressureDriving
                                                TemperatureBracket(2) = Temperature_Iterate
                                                Temperature_Iterate -= 10.0
                                            End If

                                        End If
                                    End If

                                    ' Every new trial temperature is passed through
                                    ' TemperatureLimit before the next pass.
                                    Temperature_Iterate = TemperatureLimit(Temperature_Iterate)

                                Loop
                                ' After 1000 passes the solver error is set and the remaining
                                ' junctions are skipped.
                                If Iteration > 1000 Then
                                    System.Diagnostics.Debug.Assert(False)
                                    SolverError = SolverErrorEnum.MIXTURE_ENTHALPY_CONVERGENCE_ERROR
                                    GoTo RestoreAllConcentrations
                                End If

                                Temperature_Jct = Temperature_Iterate
                            End If

                            'restore inflow parameters to full mix jct from appropriate inflowing pipe
                            PipeNo = PipePhysicallyFlowsIntoJct(jb)

                            If JctIsDynamicMixture = False Then
                                .OutputEnthalpyStag = EnthalpyFlow_Total / MassFlowRate_Jct_Inflow
                            ElseIf PipeNo > 0 Then

                                ' Pipes are restored to their mixtures so PStatic and H_From_T
                                ' below use the full composition rather than the last pure
                                ' component.
                                For iPipe = 1 To MaxPipeIndex
                                    PipeObj(iPipe).SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                                Next

                                End1 = FindPipeEndpoint(PipeNo, jb)
                                'just pass the one pipe which flows into the junction
                                With PipeObj(PipeNo)
                                    DeltaStaticPressure = PStatic(PipeNo, .OutputPressureStag(End1), .OutputMachNumber(End1), .OutputGamma(End1), .OutputRg(End1),
                                        .OutputTemperatureStag(End1), .OutputTemperatureStatic(End1), -1)
                                End With

                                ' The output stagnation enthalpy is the mixture static enthalpy at
                                ' the converged temperature plus that pipe's kinetic term.
                                EnthalpyFromTemperature = H_From_T(Temperature_Jct, DeltaStaticPressure, PipeNo)
                                .OutputEnthalpyStag = EnthalpyFromTemperature + 0.5 * (PipeObj(PipeNo).OutputASonic(End1) * PipeObj(PipeNo).OutputMachNumber(End1)) ^ 2 / 25036.849038259825

                            Else

                                'no single pipe flows into the jct

                                For iPipe = 1 To MaxPipeIndex
                                    PipeObj(iPipe).SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                                Next

                                'compute average enthalpy of the outflows weighted by abs(massflow rate)
                                EnthalpyFlow_Legs = 0.0
                                SItemp = 0.0

                                For Count = 1 To .NumLegsAtJct
                                    iLeg = .LegsAtJct(Count)
                                    If Math.Sign(.LegsAtJctSigned(Count)) <> Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                       SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                        If .LegsAtJctSigned(Count) > 0 Then
                                            PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                        Else
                                            PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                        End If

                                        End1 = FindPipeEndpoint(PipeNo, jb)

                                        SItemp += Math.Abs(MassFlowRate_Jct_Pipe(PipeNo))

                                        With PipeObj(PipeNo)
                                            DeltaStaticPressure = PStatic(PipeNo, .OutputPressureStag(End1), .OutputMachNumber(End1), .OutputGamma(End1), .OutputRg(End1),
                                                .OutputTemperatureStag(End1), .OutputTemperatureStatic(End1), -1)
                                            EnthalpyFromTemperature = H_From_T(Temperature_Iterate, DeltaStaticPressure, PipeNo)
                                            EnthalpyFlow_Legs += Math.Abs(MassFlowRate_Jct_Pipe(PipeNo)) * (EnthalpyFromTemperature + 0.5 * (.OutputASonic(End1) * .OutputMachNumber(End1)) ^ 2 / 25036.849038259825)
                                        End With
                                    End If
                                Next

                                If .JctType = 1 And JctObj(jb).FlowJct < 0.0 Then

                                    SItemp += Math.Abs(JctObj(jb).FlowJct)
                                    .SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                                    DeltaStaticPressure = .OutputPressureStag
                                    EnthalpyFromTemperature = H_From_T(Temperature_Iterate, DeltaStaticPressure, -jb)
                                    EnthalpyFlow_Legs += Math.Abs(JctObj(jb).FlowJct) * EnthalpyFromTemperature
                                End If

                                ' Fallback order for the guess: the outflow average, then the
                                ' inflow average if the junction output is still zero, else the
                                ' junction's previous output.
                                If SItemp <> 0.0 Then
                                    Enthalpy_Jct = EnthalpyFlow_Legs / SItemp
                                ElseIf .OutputEnthalpyStag = 0.0 And MassFlowRate_Jct_Inflow <> 0.0 Then
                                    Enthalpy_Jct = EnthalpyFlow_Total / MassFlowRate_Jct_Inflow
                                Else
                                    Enthalpy_Jct = .OutputEnthalpyStag
                                End If

                                ' Second bracketed search, now on the junction stagnation
                                ' enthalpy. It keeps the same residual, update rules and 1000-pass
                                ' cap as the temperature search, and its blind steps are 10
                                ' enthalpy units.
                                DeltaPressureDriving = 10.0
                                Iteration = 0
                                SIF = 0.0
                                EnthalpyBracket(2) = 1.0E+30
                                EnthalpyBracket(1) = -1.0E+30
                                DeltaBracket(2) = 1.0E+30
                                DeltaBracket(1) = -1.0E+30

                                Do Until Math.Abs(DeltaPressureDriving) < DrivingPressure Or Iteration > 1000
                                    Iteration += 1

                                    ' Restored every pass because the per-component calls below
                                    ' leave pipes at pure concentrations, while T_FROM_H_Arrow
                                    ' needs each pipe's mixture.
                                    For iPipe = 1 To MaxPipeIndex
                                        PipeObj(iPipe).SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                                    Next

                                    SIF = 0.0
                                    For Count = 1 To .NumLegsAtJct
                                        iLeg = .LegsAtJct(Count)
                                        If Math.Sign(.LegsAtJctSigned(Count)) <> Math.Sign(SolverLegObj(iLeg).FlowLeg) And
                                           SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then

                                            If .LegsAtJctSigned(Count) > 0 Then
                                                PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                            Else
                                                PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                            End If

                                            End1 = FindPipeEndpoint(PipeNo, jb)

                                            With PipeObj(PipeNo)
                                                'static enthalpy of the outflowing pipe
                                                EnthalpyFromTemperature = Enthalpy_Jct - 0.5 * (.OutputASonic(End1) * .OutputMachNumber(End1)) ^ 2 / 25036.849038259825
                                                DeltaStaticPressure = PStatic(PipeNo, .OutputPressureStag(End1), .OutputMachNumber(End1), .OutputGamma(End1), .OutputRg(End1),
                                                    .OutputTemperatureStag(End1), .OutputTemperatureStatic(End1), -1)
                                            End With

                                            Temperature_Jct = T_FROM_H_Arrow(EnthalpyFromTemperature, DeltaStaticPressure, PipeNo)

                                            For pb = 1 To NumberOfPureFluids
                                                If PipeObj(PipeNo).GetSavedConc(pb) > 0.0 Then
                                                    SetPurePipeConcentration(PipeNo, pb)
                                                    EnthalpyFromTemperature = H_From_T(Temperature_Jct, Pressure_Pipe_Jct(PipeNo, pb), PipeNo)
                                                    SIF += PipeObj(PipeNo).GetSavedConc(pb) * Math.Abs(MassFlowRate_Jct_Pipe(PipeNo)) * EnthalpyFromTemperature
                                                End If
                                            Next
                                        End If
                                    Next

                                    If .JctType = 1 And JctObj(jb).FlowJct < 0.0 Then
                                        .SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                                        ' For the junction outflow, the temperature comes from the
                                        ' trial enthalpy at stagnation pressure, with no kinetic
                                        ' term removed.
                                        Temperature_Jct = T_FROM_H_Arrow(Enthalpy_Jct, .OutputPressureStag, -jb)
                                        For pb = 1 To NumberOfPureFluids
                                            If .GetSavedConc(pb) > 0.0 Then
                                                If .JBranch.BoundaryTempEnthFlag = 1 Then
                                                    EnthalpyFromTemperature = Temperature_InFlowPipe(jb)
                                                Else
                                                    SetPureJctConcentration(jb, pb)
                                                    EnthalpyFromTemperature = H_From_T(Temperature_Jct, Enthalpy_Jct_Pipe(jb, pb), -jb)
                                                End If
                                                SIF += .GetSavedConc(pb) * Math.Abs(JctObj(jb).FlowJct) * EnthalpyFromTemperature
                                            End If
                                        Next
                                    End If

                                    DeltaPressureDriving = EnthalpyStagnation - SIF
                                    If Math.Abs(DeltaPressureDriving) > DrivingPressure Then

                                        If DeltaBracket(2) < 1.0E+29 Or DeltaBracket(1) > -1.0E+29 Then

                                            If Math.Abs(DeltaBracket(2)) < Math.Abs(DeltaBracket(1)) Then
                                                If DeltaPressureDriving = DeltaBracket(2) Then
                                                    DeltaPressureDriving = 0.0
                                                    Enthalpy_Interpolated = Enthalpy_Jct
                                                Else
                                                    Enthalpy_Interpolated = CommonNumbers.Interpolate_Y_Double(0.0, DeltaPressureDriving, DeltaBracket(2), Enthalpy_Jct, EnthalpyBracket(2))
                                                End If
                                            Else
                                                If DeltaPressureDriving = DeltaBracket(1) Then
                                                    DeltaPressureDriving = 0.0
                                                    Enthalpy_Interpolated = Enthalpy_Jct
                                                Else
                                                    Enthalpy_Interpolated = CommonNumbers.Interpolate_Y_Double(0.0, DeltaPressureDriving, DeltaBracket(1), Enthalpy_Jct, EnthalpyBracket(1))
                                                End If
                                            End If

                                            ' EnthalpyBracket slot 1 keeps the highest enthalpy
                                            ' with a positive residual and slot 2 the lowest with
                                            ' a negative one, mirroring the temperature search.
                                            If DeltaPressureDriving < 0.0 Then
                                                If Enthalpy_Jct < EnthalpyBracket(2) Then
                                                    DeltaBracket(2) = DeltaPressureDriving
                                                    EnthalpyBracket(2) = Enthalpy_Jct
                                                End If
                                            ElseIf DeltaPressureDriving > 0.0 Then
                                                If Enthalpy_Jct > EnthalpyBracket(1) Then
                                                    DeltaBracket(1) = DeltaPressureDriving
                                                    EnthalpyBracket(1) = Enthalpy_Jct
                                                End If
                                            End If

                                            ' The Single-precision comparison ends the search when
                                            ' the interpolated enthalpy no longer changes the
                                            ' stored value.
                                            CurrentSingle = CSng(Enthalpy_Jct)
                                            NextSingle = CSng(Enthalpy_Interpolated)
                                            If Math.Abs(CurrentSingle - NextSingle) <> 0.0F Then
                                                Enthalpy_Jct = Enthalpy_Interpolated
                                            Else
                                                DeltaPressureDriving = 0.0
                                            End If

                                            ' An estimate outside both set ends is replaced by
                                            ' interpolation between them.
                                            If EnthalpyBracket(2) < 1.0E+29 And EnthalpyBracket(1) > -1.0E+29 Then
                                                If Enthalpy_Jct < EnthalpyBracket(1) Or Enthalpy_Jct > EnthalpyBracket(2) Then
                                                    Enthalpy_Jct = CommonNumbers.Interpolate_Y_Double(0.0, DeltaBracket(1), DeltaBracket(2), EnthalpyBracket(1), EnthalpyBracket(2))
                                                End If
                                            End If

                                        Else

                                            If DeltaPressureDriving > 0.0 Then
                                                DeltaBracket(1) = DeltaPressureDriving
                                                EnthalpyBracket(1) = Enthalpy_Jct
                                                Enthalpy_Jct += 10.0
                                            Else
                                                DeltaBracket(2) = DeltaPressureDriving
                                                EnthalpyBracket(2) = Enthalpy_Jct
                                                Enthalpy_Jct -= 10.0
                                            End If

                                        End If
                                    End If

                                Loop
                                ' Same failure handling as the temperature search.
                                If Iteration > 1000 Then
                                    System.Diagnostics.Debug.Assert(False)
                                    SolverError = SolverErrorEnum.MIXTURE_ENTHALPY_CONVERGENCE_ERROR
                                    GoTo RestoreAllConcentrations
                                End If

                                .OutputEnthalpyStag = Enthalpy_Jct
                            End If

                            ' Restoring here makes the next junction start from the saved
                            ' concentrations, including the OutputConc overwritten for branch
                            ' inflows.
                            For iPipe = 1 To MaxPipeIndex
                                PipeObj(iPipe).SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                            Next
                            .SaveRestoreConcentrations(saverestoreEnum.dataRestore)

                            If MassFlowRate_Jct_Inflow <> 0.0 Then
                                ' Type 9 junctions keep their existing stagnation temperature; all
                                ' others take the temperature matching the new enthalpy at
                                ' stagnation pressure.
                                If .JctType = 9 Then
                                Else
                                    .OutputTemperatureStag = T_FROM_H_Arrow(.OutputEnthalpyStag, .OutputPressureStag, -jb)
                                End If
                            Else
                                ' Type 11 junctions are left unchanged. Otherwise the enthalpy is
                                ' the flow-weighted sum of pipe-end stagnation enthalpies divided
                                ' by the net signed leg flow, taken as a magnitude.
                                If .JctType <> 11 Then
                                    Count = 1
                                    FlowLeg_Sum = 0.0
                                    EnthalpyFlow_Sum = 0.0
                                    For Count = 1 To .NumLegsAtJct
                                        iLeg = .LegsAtJct(Count)
                                        If SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then
                                            FlowLeg_Sum += SolverLegObj(iLeg).FlowLeg
                                            If .LegsAtJctSigned(Count) > 0 Then
                                                PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                            Else
                                                PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                            End If
                                            End1 = FindPipeEndpoint(PipeNo, jb)
                                            EnthalpyFlow_Sum += Math.Abs(PipeObj(PipeNo).OutputFlowPipe) * EnthalpyStagnationLocal(PipeNo, End1)
                                        End If
                                    Next

                                    If FlowLeg_Sum <> 0.0 Then
                                        .OutputEnthalpyStag = Math.Abs(EnthalpyFlow_Sum / FlowLeg_Sum)
                                    Else
                                        ' With zero net leg flow, the first leg's pipe-end
                                        ' stagnation enthalpy is used, provided that leg's type is
                                        ' below PRV_JS.
                                        iLeg = .LegsAtJct(1)
                                        If SolverLegObj(iLeg).LegType < SolverLegType.PRV_JS Then
                                            If .LegsAtJctSigned(1) > 0 Then
                                                PipeNo = SolverLegObj(iLeg).LastPipeIndex(False)
                                            Else
                                                PipeNo = SolverLegObj(iLeg).PipeIndex(1)
                                            End If
                                            End1 = FindPipeEndpoint(PipeNo, jb)
                                            .OutputEnthalpyStag = EnthalpyStagnationLocal(PipeNo, End1)
                                        End If
                                    End If
                                End If
                            End If

                        End If

                    End If
                End If
            End With

        Next jb

        ' Final restore, so that no pipe or junction stays at a pure-component concentration after
        ' this routine. The convergence-error exits above come here too.
RestoreAllConcentrations:
        For iPipe = 1 To MaxPipeIndex
            PipeObj(iPipe).SaveRestoreConcentrations(saverestoreEnum.dataRestore)
        Next
        For jb = 1 To MaxJctIndex
            JctObj(jb).SaveRestoreConcentrations(saverestoreEnum.dataRestore)
        Next

    End Sub   '************** END  BRANCH JUNCTION ENTHALPY CALCULATION SECTION *******************

    ''' <summary>
    ''' Compute the Enthalpy value at the reference temperature for the indicated fluid.
    ''' </summary>
    ''' <param name="T1">Temperature at which the enthalpy is to be determined</param>
    ''' <param name="Pipe">Pipe number</param>
    ''' <returns>Enthalpy value at the reference temperature of the fluid</returns>
    Private Function CalcRefEnthalpy(T1 As Double, ByRef Pipe As Integer) As Double
        ' Only property set 1 is used, since K is fixed at 1; Pipe is passed on only to CP_Arrow.
        Dim K As Integer
        K = 1
        Dim TAv As Double
        Dim CP_Prop1 As Single
        ' Factor of 0.5 added 03/26/03.

        If cp_Prop(K).Number = 0 And ComponentData.SystemData.DatabaseSource = 1 And ComponentData.SystemData.ProjectFluid(1).SpecificHeatCurveFitType = -3 Then
            CP_Prop1 = cp_Prop(K).con(0)
        Else
            ' Example: T1 600 with TRef 500 evaluates the specific heat at 550.
            TAv = 0.5 * (T1 + TRef_Prop(K))
            TAv = TemperatureLimit(TAv)
            CP_Prop1 = CP_Arrow(Pipe, TAv, 0.0)
            ' On this error the function returns without assigning, so the result is the Double
            ' default of 0.
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
        End If

        'Changed from dT to (cp * (T-Tref)) to allow setting Href=0 to get Cp*T
        CalcRefEnthalpy = HRef_Prop(K) + CP_Prop1 * (T1 - TRef_Prop(K))

    End Function 'CalcRefE


#End Region


End Module
