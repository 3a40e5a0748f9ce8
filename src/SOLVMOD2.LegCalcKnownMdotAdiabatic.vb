' Finds a pipe leg's outlet state for a known mass flow under adiabatic friction flow. The inlet
' Mach and the pipe's total fL/D give the outlet Mach, capped at 1 when choked. Stagnation
' temperature and enthalpy stay constant, static values follow Fanno ratios, and inlet and outlet
' rows may be saved.
Option Strict Off
Option Explicit On

Partial Module SOLVMOD2
	
	Private Sub LegCalcKnownMdot_Adiabatic(ByRef Pipe As Integer, ByRef Mdot_pipe As Double, ByRef M1 As Double, ByRef M2 As Double, ByRef gamma1 As Double, ByRef GAMMA2 As Double, ByRef CP1 As Single, ByRef Z1 As Double, ByRef Z2 As Double, ByRef Po_1 As Double, ByRef Po_2 As Double, ByRef To_1 As Double, ByRef To_2 As Double, ByRef T1 As Double, ByRef T2 As Double, ByRef Ho_1 As Double, ByRef Ho_2 As Double, ByRef P1 As Double, ByRef P2 As Double, Optional ByRef SaveInternalResults As Boolean = True)
		Dim fL_D As Single
		Dim fL_Di As Single
		Dim CHOKED As Boolean
		
		Dim TRatio1 As Double
		Dim TRatio2 As Double
		' A zero or negative inlet Mach means no flow, so the outlet copies the inlet.
		If M1 <= 0 Then
			GAMMA2 = gamma1
			Z2 = Z1
			To_2 = To_1
			Ho_2 = Ho_1
			Po_2 = Po_1
			T2 = T1
			P2 = P1
		Else
			Dim pipeproperty As Pipe_Cls
			pipeproperty = PipeObj(Pipe)
            ' K-factor is scaled by D/L into an equivalent friction factor, so K=0.5 with D/L=0.01
            ' adds 0.005.
            fL_D = f_factor(Pipe, Mdot_pipe, Re_Arrow(Pipe, Mdot_pipe, T1, P1, False, False, 0.0#, 0.0#, 0.0#, 0.0#), False, -1.0F, True, -1.0F) +
                   GetPipeKFactor(Pipe, -1.2201901E+20F) * pipeproperty.IDFeet(diaChangeEnum.diaSolverReduced) / pipeproperty.LengthTotalFeet
            fL_Di = fL_D * pipeproperty.LengthTotalFeet / pipeproperty.IDFeet(diaChangeEnum.diaSolverReduced)

            M2 = MachAdiabaticFromfL_D(M1, 2, gamma1, fL_Di, CHOKED, -1.0#)
            ' When not choked, a fatal solver error exits before any outlet values are set.
            If CHOKED Then M2 = 1.0# Else If FatalSolverErrorExists() Then Exit Sub

            GAMMA2 = gamma1
            Z2 = Z1
            To_2 = To_1
            Ho_2 = Ho_1

            ' For gamma 1.4 with M1=0.5 and M2=1, T2=0.875·T1 and P2≈0.468·P1.
            TRatio1 = (gamma1 + 1.0#) / (2.0# + (gamma1 - 1.0#) * M1 ^ 2)
			TRatio2 = (gamma1 + 1.0#) / (2.0# + (gamma1 - 1.0#) * M2 ^ 2)
			P2 = P1 * M1 / M2 * (TRatio2 / TRatio1) ^ 0.5
			T2 = T1 * TRatio2 / TRatio1
			Dim RgasPipe As Double = PipeObj(Pipe).OutputRg(1)
			Po_2 = PStag(Pipe, P2, M2, GAMMA2, RgasPipe, To_2, T2, -1.0F)
			If SaveInternalResults Then

				Dim icat As Long = 0
                SaveInternalPipeResults(icat, 0.0#, Pipe, Mdot_pipe, Po_1, To_1, Ho_1, M1, T1, P1, Z1, 0.0#, fL_D, 0.0F, 0.0F, 0.0F)
                icat = 10
				SaveInternalPipeResults(icat, PipeObj(Pipe).LengthTotalFeet, Pipe, Mdot_pipe, Po_2, To_2, Ho_2, M2, T2, P2, Z2, 0.0#, fL_D, 0.0F, 0.0F, 0.0F)
			End If

		End If

    End Sub
	
	Friend Sub MapSteadyResultsToMOCSections(ByVal Pipe As Integer)
	End Sub
End Module
