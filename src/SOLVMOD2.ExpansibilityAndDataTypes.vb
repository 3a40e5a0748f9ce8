Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

    Friend Sub SetExpansibilityFactor()

        'Checks the expansibility for square-edged orifices and standard venturis. Other junctions get the default value.
        'This code and formulae are from Crane (for a rectangular orifice in a large duct).
        'This code is from Crane (for a rounded leading edge (nozzle) in a large duct).
        'See Fluid Mechanics, Perry 5-44.

        Dim Special As Boolean
        Dim FlowPk As Integer
        Dim NonFlowPk As Integer

        Dim denoExpansibilityFactor, AreaRatio, xValveOrifice As Double
        Dim Continuity As Boolean

        Dim y, x2DividedByGamma, Numerator As Double
        Dim upstreamStaticPressure, downstreampressure As Double

        Dim PipeIndexAtSourceSide, PipeIndexAtConsumerSide As Integer
        Dim EndIndexAtSourceSide, EndIndexAtConsumerSide As Integer

        For j = 1 To MaxJctIndex
            'Reset for each junction.
            Special = False
            FlowPk = JctObj(j).PipeIndex(1)
            NonFlowPk = JctObj(j).PipeIndex(2)
            ' Zero flow counts as forward flow. The source pipe meets the junction at its end 2
            ' when it is the flow pipe, and at its end 1 otherwise.
            If PipeObj(FlowPk).OutputFlowPipe >= 0 Then
                PipeIndexAtSourceSide = FlowPk
                PipeIndexAtConsumerSide = NonFlowPk
                EndIndexAtSourceSide = 2
                EndIndexAtConsumerSide = 1
            Else
                PipeIndexAtSourceSide = NonFlowPk
                PipeIndexAtConsumerSide = FlowPk
                EndIndexAtSourceSide = 1
                EndIndexAtConsumerSide = 2
            End If
            Select Case JctObj(j).JctType
                Case JunctionType.rvOrifice
                    If JctObj(j).JOrifice.LossType = JunctionOrifice.LossTypeEnum.rvSquareEdged Then

                        'The selection of one formula over the other depends on whether the flow is un-choked or choked.
                        Continuity = (SolverLegObj(PipeObj(PipeIndexAtSourceSide).PipeInWhichLeg).ChokeStatus >= LegChokeStatusEnum.legChokeStatusUpstreamChoked AndAlso PipeObj(PipeIndexAtSourceSide).ChokeStatus = ChokeParams.CHOKED_REGULAR)
                        ' The expansibility check only runs when the source leg and pipe are not
                        ' both in a choked state.
                        If Not Continuity Then
                            Special = True
                            AreaRatio = JctObj(j).JOrifice.FlowAreaSolver
                            xValveOrifice = JctObj(j).JOrifice.LossValueUser

                            'Y is the dimensionless parameter that is defined by (99) in Crane Technical Paper No. 410.
                            'X2 * (1.0 - Y) is the right-hand-side of (99).
                            'See (80) for the definition of X2.

                            y = (AreaRatio / PipeObj(PipeIndexAtSourceSide).Area(diaChangeEnum.diaSolverReduced)) ^ 0.5
                            ' Example: a flow area of 0.25 of the pipe area gives y = 0.5 and y^2
                            ' = 0.25, so the denominator is 1 / 0.75 = 1.333.
                            denoExpansibilityFactor = 1.0 / (1.0 - (y ^ 2)) 'This is the denominator for (99).
                        End If
                    End If

                Case JunctionType.rvVenturi
                    If JctObj(j).JVenturi.LossType = JunctionVenturi.LossTypeEnum.rvStandard Then
                        Continuity = (SolverLegObj(PipeObj(PipeIndexAtSourceSide).PipeInWhichLeg).ChokeStatus >= LegChokeStatusEnum.legChokeStatusUpstreamChoked AndAlso PipeObj(PipeIndexAtSourceSide).ChokeStatus = ChokeParams.CHOKED_REGULAR)
                        If Not Continuity Then
                            Special = True
                            'Y is the dimensionless parameter that is defined by (97) in Crane Technical Paper No. 410.
                            'X * (1.0 + Y) is the right-hand-side of (97).
                            'See (90) for the definition of X.

                            'We don't need to use the height of the venturi tube at the throat, because the effect of the tube's height cancels between the numerator and denominator.

                            AreaRatio = JctObj(j).JVenturi.FlowArea * Units_Mod.Convert_To_Feet_Squared(JctObj(j).JVenturi.FlowAreaUnits)   'assuming it is feet squared here.
                            xValveOrifice = JctObj(j).JVenturi.LossValueUser

                            y = (AreaRatio / PipeObj(PipeIndexAtSourceSide).Area(diaChangeEnum.diaSolverReduced)) ^ 0.5
                            ' Example: with y^2 = 0.25 the denominator is 1.25 / 0.75 = 1.667.
                            denoExpansibilityFactor = (1.0 + (y ^ 2)) / (1.0 - (y ^ 2)) 'This is the denominator for (97).
                        End If
                    End If
            End Select
            ' Special is only set in this iteration, so the y and denominator from an earlier
            ' junction are never used for a junction that takes the default.
            If Not Special Then
                JctObj(j).Expansibility = GetSpecialOutputFlags(3, False) 'Default value.
            ElseIf Not Continuity Then
                'Ratio of specific heats at the source-side end of the pipe.
                x2DividedByGamma = PipeObj(PipeIndexAtSourceSide).OutputGamma(EndIndexAtSourceSide)
                'Static pressure at the source-side end of the pipe.
                upstreamStaticPressure = PipeObj(PipeIndexAtSourceSide).OutputPressureStatic(EndIndexAtSourceSide)
                ' The junction pressure difference is scaled by the denominator of (97) or (99)
                ' for the current junction type, and then taken relative to the upstream static
                ' pressure.
                downstreampressure = denoExpansibilityFactor * DP_Jct(j)

                Numerator = (1.0 - (downstreampressure / upstreamStaticPressure))

                Dim y1, y2 As Double
                ' Numerator is raised to fractional powers, so a negative Numerator gives NaN, the
                ' comparison below is then false, and no message is raised.
                y1 = Numerator ^ ((1.0 - x2DividedByGamma) / x2DividedByGamma) + (x2DividedByGamma - 1.0) / 2.0 * y ^ 4 * Numerator ^ (2.0 / x2DividedByGamma)

                y2 = (x2DividedByGamma + 1.0) / 2.0 'This is the rhs of (48) in Crane Technical Paper No. 410.
                ' y2 is the critical value, and the message is raised once it is reached or
                ' passed.
                If y1 >= y2 Then
                    Dim Msg As New List(Of String)
                    Msg.Add(JctObj(j).NumberAndName(True, 1, True))
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.PerryCriticalPressureRatio, Msg, JctObj(j).Number, False)
                End If
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Returns False, after warning and marking each offending junction undefined, when any
    ''' characteristic-sourced valve has a non-numeric input xT or fewer than 2 valid open-percent
    ''' points.
    ''' </summary>
    Friend Function AllValveCharacteristicsOK() As Boolean
        'We cannot proceed if at least one valve doesn't have necessary data defined.
        Dim valveJunctionsMissingDataList As New SortedList(Of Integer, Integer)

        ' The list is keyed by junction number, so the message lists junctions in number order.
        ' Two junctions with the same number would make Add throw.
        For jdx As Integer = 1 To MaxJctIndex
            Select Case JctObj(jdx).JctType
                Case JunctionType.rvValve
                    If JctObj(jdx).JValve.ValveSource = valveSourceEnum.valveSourceCharacteristic Then
                        If Not IsNumeric(JctObj(jdx).JValve.XT(diaChangeEnum.diaInput)) Then
                            valveJunctionsMissingDataList.Add(JctObj(jdx).Number, jdx)
                        Else
                            If JctObj(jdx).JValve.OpenPctInfo.GetNumValidPoints(3) < 2 Then
                                valveJunctionsMissingDataList.Add(JctObj(jdx).Number, jdx)
                            End If
                        End If
                    End If
            End Select
        Next jdx
        If valveJunctionsMissingDataList.Count > 0 Then
            Dim msg As String = "The following valve-type junctions need to have xT specified for the Characteristic Data before the model can be run." & vbCrLf
            For idx As Integer = 0 To valveJunctionsMissingDataList.Count - 1
                msg &= vbCrLf & JctObj(valveJunctionsMissingDataList.Values(idx)).NumberAndName(True, 1, False)
            Next
            msg &= vbCrLf & "Please make the necessary corrections."
            ShowMessage(msg, MessageBoxButtons.OK, vbExclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            For Each jdx As Integer In valveJunctionsMissingDataList.Values
                ' The input xT is overwritten only when it was not numeric.
                If Not IsNumeric(JctObj(jdx).JValve.XT(diaChangeEnum.diaInput)) Then
                    JctObj(jdx).JValve.XtSet(-9.0E+29, diaChangeEnum.diaInput)
                End If
                JctObj(jdx).Defined = False
                ' This is called once per offending junction, with the same arguments each time.
                SetModelDefinedStatus(1, False)
            Next
            Return False
        Else
            Return True
        End If
    End Function

    Public Structure FluidData
        Public Number As Integer
        Public con() As Single
    End Structure

    Friend Enum KnownPropEnum As Integer
        KnownPropHo = 0
        KnownPropPo = 1
        KnownPropTo = 2
        KnownPropP = 3
        KnownPropT = 4
        KnownPropM = 5
    End Enum

    Public Structure TabularData
        Public NData As Integer
        Public Number() As Integer
        Public RefPressure() As Single
        Public con(,) As Single
    End Structure

    Private Enum specialPipeLossEnum As Integer
        specialPipeLossUpstreamStatic = 0
        specialPipeLossDownstreamStatic = 1
        specialPipeLossUpstreamMixing = 2
    End Enum
End Module
