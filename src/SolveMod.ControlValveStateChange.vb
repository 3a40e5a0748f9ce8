' Decides, after a solver pass, whether control valves and spray nozzles should switch state, and
' posts messages about spray nozzles and orifices. ControlValveStateChange reads the solved pipe
' pressures and flow at a control valve junction and compares them with the valve's fully open
' behaviour. It reports through its ByRef arguments a failure flag, a cause and a pressure
' shortfall. SprayStateChange gives a yes/no answer for one nozzle, while CheckSprayState and
' CheckOrificeLossModel walk junction rows 1 to MaxJctIndex and add messages to the shared message
' manager. All of them read the shared junction and pipe arrays in GlobalDeclarations, and the
' choke test briefly changes one junction's status.
Option Strict Off
Option Explicit On

Imports ARROW.BusinessLogic
Imports ARROW.Submittal

Partial Module SolveMod


    ''' <summary>
    ''' Returns True when the valve at JctIndex cannot hold its setting. ValveFailedFlag is set to 1
    ''' or 2, SolverFailureState names the cause, and PressureDeficit gets the fully open drop minus
    ''' the current drop. A junction that is not a control valve returns False with only
    ''' PressureDeficit cleared.
    ''' </summary>
    Friend Function ControlValveStateChange(ByRef JctIndex As Integer, ByRef ValveFailedFlag As Integer, ByRef SolverFailureState As GlobalDeclarations.CVFailedCause, _
                                            Optional ByRef PressureDeficit As Single = 0.0) As Boolean
        ControlValveStateChange = False
        PressureDeficit = 0

        If GlobalDeclarations.JctObj(JctIndex).JctType <> JctType.ControlValve Then Exit Function

        Dim UpLegNum As Integer
        Dim DownLegNum As Integer

        With GlobalDeclarations.JctObj(JctIndex)
            ' The leg whose signed entry is positive is taken as upstream. If neither entry is
            ' positive, both leg numbers stay 0 and DownLegNum is filled from the outlet pipe's
            ' leg further down.
            If .LegsAtJctSigned(1) > 0 Then
                UpLegNum = .LegsAtJct(1)
                DownLegNum = .LegsAtJct(2)
            ElseIf .LegsAtJctSigned(2) > 0 Then
                UpLegNum = .LegsAtJct(2)
                DownLegNum = .LegsAtJct(1)
            End If
        End With
        Dim KNum As Single
        Dim PStag1 As Single, PStag2 As Single, PDiff As Single, PFullyOpen As Double
        Dim InPipeIndex As Integer, OutPipeIndex As Integer
        Dim InPipeEndPt As Integer, OutPipeEndPt As Integer
        Dim flow As Double, DeltaP As Double
        Dim dp_deficit As Double
    Dim KCorrectionFactor As Single

        With GlobalDeclarations.JctObj(JctIndex)

            InPipeIndex = .PipeIndex(1)
            OutPipeIndex = .PipeIndex(2)

            InPipeEndPt = FindPipeEndpoint(InPipeIndex, JctIndex)
            OutPipeEndPt = FindPipeEndpoint(OutPipeIndex, JctIndex)

            ' Flow comes from the inlet pipe, and DeltaP is the stagnation pressure at the inlet
            ' pipe's end at the valve minus that at the outlet pipe's end at the valve.
            flow = GlobalDeclarations.PipeObj(InPipeIndex).OutputFlowPipe
            DeltaP = (GlobalDeclarations.PipeObj(InPipeIndex).OutputPressureStag(InPipeEndPt) - GlobalDeclarations.PipeObj(OutPipeIndex).OutputPressureStag(OutPipeEndPt))

            KCorrectionFactor = GetKCorrectForNonnewtonian(JctIndex, InPipeIndex, 0, -1, -1.2201901E+20F, False)
            PFullyOpen = .JControlValve.GetFullOpenDP(flow, KCorrectionFactor)
            ' dp_deficit is the extra drop the valve would take when fully open. For example, a
            ' fully open drop of 5 against a current drop of 3 gives 2, the figure stored in
            ' PressureDeficit on any failure.
            dp_deficit = PFullyOpen - DeltaP

            If DownLegNum = 0 Then DownLegNum = GlobalDeclarations.PipeObj(OutPipeIndex).PipeInWhichLeg

            If JctIsPRV(JctIndex) Then
                Dim OutletJctIndex As Integer = SolverLegObj(DownLegNum).LastJctIndex

                ValveFailedFlag = False
                PStag1 = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)).OutputPressureStag(2)
                PStag2 = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(JctIndex).PipeIndex(2)).OutputPressureStag(1)
                ' PDiff uses the inlet pipe's end 2 and the outlet pipe's end 1. It is below zero
                ' when the outlet side pressure is higher than the inlet side pressure.
                PDiff = PStag1 - PStag2
                ' Reverse flow in a downstream leg whose type ranks below LegTypePump is tested
                ' first, and the sign of PDiff only chooses which backflow cause is reported.
                If (SolverLegObj(DownLegNum).FlowLeg < 0) And SolverLegObj(DownLegNum).LegType < SolverLegObject.legtypeEnum.LegTypePump Then
                    ValveFailedFlag = 2
                    ControlValveStateChange = True
                    If PDiff < 0 Then
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedOutletBackflowPressureDrops
                    Else
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedOutletBackflowAddPressureNeeded
                    End If
                    PressureDeficit = dp_deficit
                ElseIf ((PDiff < 0) And (SolverLegObj(DownLegNum).LegType < SolverLegObject.legtypeEnum.LegTypePump)) Then
                    ValveFailedFlag = 1
                    ControlValveStateChange = True
                    SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedInletAddPressureNeeded
                    PressureDeficit = dp_deficit
                ' Only loss types of 0 and above, or -2, get the resistance test. A computed K
                ' below the fully open K, scaled by the non-Newtonian factor, while ValveState is
                ' False means the valve needs less resistance than it gives when fully open.
                ElseIf .JControlValve.LossType >= 0 Or .JControlValve.LossType = -2 Then
                    KNum = GetCtrlVlvKValue(JctIndex, False)
                    If (KNum < .JControlValve.FullyOpenK(JctIndex, flow) * KCorrectionFactor) And (.JControlValve.ValveState = False) Then
                        ValveFailedFlag = 1
                        ControlValveStateChange = True
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedInletAddPressureNeeded
                        PressureDeficit = dp_deficit
                    End If
                End If
            ElseIf JctIsPSV(JctIndex) Then
                Dim OutletJctIndex As Integer = SolverLegObj(DownLegNum).LastJctIndex

                ValveFailedFlag = 0
                PStag1 = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)).OutputPressureStag(2)
                PStag2 = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(JctIndex).PipeIndex(2)).OutputPressureStag(1)
                PDiff = PStag1 - PStag2
                ' For a PSV the same tests map to the opposite flags from the PRV: backflow gives
                ' 1, while a pressure rise or a K that is too low gives 2.
                If (SolverLegObj(DownLegNum).FlowLeg < 0) And SolverLegObj(DownLegNum).LegType < SolverLegObject.legtypeEnum.LegTypePump Then
                    ValveFailedFlag = 1
                    ControlValveStateChange = True
                    If PDiff < 0 Then
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedInletBacklowPressureDrops
                    Else
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedInletBacklowAddPressureNeeded
                    End If
                    PressureDeficit = dp_deficit
                ElseIf ((PDiff < 0) And SolverLegObj(DownLegNum).LegType < SolverLegObject.legtypeEnum.LegTypePump) Then
                    ValveFailedFlag = 2
                    ControlValveStateChange = True
                    SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedOutletAddPressureNeeded
                    PressureDeficit = dp_deficit
                ElseIf .JControlValve.LossType >= 0 Or .JControlValve.LossType = -2 Then
                    KNum = GetCtrlVlvKValue(JctIndex, False)
                    If (KNum < .JControlValve.FullyOpenK(JctIndex, flow) * KCorrectionFactor) And (.JControlValve.ValveState = False) Then
                        ValveFailedFlag = 2
                        ControlValveStateChange = True
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedOutletAddPressureNeeded
                        PressureDeficit = dp_deficit
                    End If
                End If
            ElseIf JctIsFCV(JctIndex) Then
                Dim OutletJctIndex As Integer = SolverLegObj(DownLegNum).LastJctIndex

                ValveFailedFlag = 0
                PStag1 = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)).OutputPressureStag(2)
                PStag2 = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(JctIndex).PipeIndex(2)).OutputPressureStag(1)
                PDiff = PStag1 - PStag2
                ' An FCV has no backflow test. A pressure rise gives flag 1 and a K that is too
                ' low gives flag 2, and both report the inlet cause.
                If ((PDiff < 0) And (SolverLegObj(DownLegNum).LegType < SolverLegObject.legtypeEnum.LegTypePump)) Then
                    ValveFailedFlag = 1
                    ControlValveStateChange = True
                    SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedInletAddPressureNeeded
                    PressureDeficit = dp_deficit
                ElseIf .JControlValve.LossType >= 0 Or .JControlValve.LossType = -2 Then
                    KNum = GetCtrlVlvKValue(JctIndex, False)
                    If (KNum < .JControlValve.FullyOpenK(JctIndex, flow) * KCorrectionFactor) And (.JControlValve.ValveState = False) Then
                        ValveFailedFlag = 2
                        ControlValveStateChange = True
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedInletAddPressureNeeded
                        PressureDeficit = dp_deficit
                    End If
                End If
            End If

            ' Choking is checked only when the tests above found nothing. Other valve kinds keep
            ' the caller's flag, so for them the check runs only if the flag came in as 0.
            If ValveFailedFlag = 0 Then
                Dim i = FindPipeEndpoint(InPipeIndex, JctIndex)
                With GlobalDeclarations.PipeObj(InPipeIndex)
                    'check whether the control valve is choked, and thereby whether it can reach its fully open delta p
                    Dim SavedStatus As Integer = GlobalDeclarations.JctObj(JctIndex).ModelStatus
                    ' The junction is marked IgnoreObject just for the choke test, which uses the
                    ' inlet pipe's state at the valve end and the valve's CdA. Its saved status is
                    ' then restored, so later solver steps see it unchanged.
                    GlobalDeclarations.JctObj(JctIndex).ModelStatus = GlobalDeclarations.ObjectStatusType.IgnoreObject
                    If IsFlowChokedAtJct(JctIndex, InPipeIndex, flow, .OutputTemperatureStag(i), .OutputPressureStag(i), GlobalDeclarations.JctObj(JctIndex).CdASolver(False), .OutputGamma(i), .OutputZ(i), .OutputRg(i), .OutputMachNumber(i)) Then
                        ValveFailedFlag = 1
                        ControlValveStateChange = True
                        SolverFailureState = GlobalDeclarations.CVFailedCause.CVFailedSonicWhenFullyOpen
                        PressureDeficit = dp_deficit
                    End If
                    GlobalDeclarations.JctObj(JctIndex).ModelStatus = SavedStatus
                End With
            End If

        End With

    End Function

	''' <summary>
	''' Returns True when a spray nozzle's open or closed state disagrees with the solution. Other
	''' junction types return False.
	''' </summary>
	Private Function SprayStateChange(ByRef JctIndex As Integer) As Boolean
		SprayStateChange = False
		If GlobalDeclarations.JctObj(JctIndex).JctType <> JctType.SprayNozzle Then Exit Function

			With GlobalDeclarations.JctObj(JctIndex)
				' OutPrsDiff is the junction stagnation pressure minus the nozzle exit pressure;
				' for example, 110 against 100 gives 10.
				Dim OutPrsDiff As Double = GlobalDeclarations.JctObj(JctIndex).OutputPressureStag - .JSpray.ExitPressureSolver

				Select Case .JSpray.FlowState
				Case GlobalDeclarations.FlowStateType.FlowOn
					' An open nozzle is checked only under the EES flow rate condition. Without a
					' junction equation it flips when net flow into the junction is not negative,
					' and with one it flips when the pressure margin is zero or less.
					If .SpecialCondition = GlobalDeclarations.SpecialConditionType.SprayNozzleEESFlowRate Then
						If .JctEqnNumber = 0 And (NetFlowIntoJunction(JctIndex, 1) >= 0) Then SprayStateChange = True
						If (.JctEqnNumber > 0) And (OutPrsDiff <= 0) Then SprayStateChange = True
					End If
				Case GlobalDeclarations.FlowStateType.FlowOff
					' A closed nozzle flips once the margin is positive, so the 110 against 100
					' case above would reopen it.
					If OutPrsDiff > 0 Then SprayStateChange = True
				End Select

			End With

	End Function

	''' <summary>
	''' Posts one message for each closed nozzle under the EES flow rate condition, saying whether
	''' its pressure margin agrees with it being closed. Rows are mapped to junction indices through
	''' JctIndexFromRow.
	''' </summary>
	Private Sub CheckSprayState()
		Dim RowIndex As Integer
		Dim i As Integer
		Dim PressureDiff As Double

		For RowIndex = 1 To GlobalDeclarations.MaxJctIndex 'check for on/off change in spray nozzles
			i = JctIndexFromRow(RowIndex)
			If GlobalDeclarations.JctObj(i).JctType <> JctType.SprayNozzle Then Continue For

			With GlobalDeclarations.JctObj(i)
				PressureDiff = GlobalDeclarations.JctObj(i).OutputPressureStag - .JSpray.ExitPressureSolver

				If (.JSpray.FlowState = GlobalDeclarations.FlowStateType.FlowOff) And (.SpecialCondition = GlobalDeclarations.SpecialConditionType.SprayNozzleEESFlowRate) And (PressureDiff <= 0) Then
                    CodeBase.GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.SprayClosed, New List(Of String) From {CStr(.Number)}, .Number, False)
				ElseIf (.JSpray.FlowState = GlobalDeclarations.FlowStateType.FlowOff) And (.SpecialCondition = GlobalDeclarations.SpecialConditionType.SprayNozzleEESFlowRate) And (PressureDiff > 0) Then
                    CodeBase.GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.SprayClosedButShouldBeOpen, New List(Of String) From {CStr(.Number)}, .Number, False)
				End If

			End With

		Next RowIndex

	End Sub
	''' <summary>
	''' Posts a discharge coefficient model message for each orifice whose loss and exit types are
	''' both tabular, naming the orifice through NumberAndName.
	''' </summary>
	Private Sub CheckOrificeLossModel()
		Dim RowIndex As Integer
		Dim JctIndex As Integer

		For RowIndex = 1 To GlobalDeclarations.MaxJctIndex 'check for orifice discharge coefficient model

			JctIndex = JctIndexFromRow(RowIndex)
			If GlobalDeclarations.JctObj(JctIndex).JctType = JctType.Orifice Then
				With GlobalDeclarations.JctObj(JctIndex)
					If .JOrifice.LossType = GlobalDeclarations.LossType.Tabular AndAlso .JOrifice.ExitType = GlobalDeclarations.ExitType.Tabular Then
                        CodeBase.GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.OrificeDischargeCoefficientModel, New List(Of String) From {.NumberAndName(True, 1, True)}, .Number, False)
					End If
				End With
			End If

		Next RowIndex

	End Sub

	Private Sub UpdateTankNonRefPressure(Optional ByRef LocalJctIndex As Integer = 0, Optional ByVal IgnoreSolverError As Boolean = False)

	End Sub

End Module
