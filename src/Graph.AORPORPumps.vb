Partial Module Graph

    Partial Friend Class AORPORProcessor

        ''' <summary>
        ''' Registers the AOR and POR bounds of pump junction JctIdx for the curve keyed by
        ''' PumpSpeed and Modified (see GetKey), as flows in the graph's FlowUnits of FlowType, so
        ''' ProcessPoints can find where the curve crosses them. The AOR bounds are the current
        ''' configuration's flows at minimum speed for MinSpeed and at full speed otherwise; the
        ''' POR bounds are PORLower and PORUpper percent of the BEP flow scaled by SpeedFraction,
        ''' as in the pump summary. A bound that is not set is stored as -1 and FinalizePoints
        ''' leaves it out. Earlier interpolated values for the key are dropped.
        ''' </summary>
        Friend Sub AddPump(JctIdx As Integer, PumpSpeed As PumpSpeedEnum, Modified As Boolean, FlowUnits As String, FlowType As Integer, SpeedFraction As Single)
            Dim key As String = GetKey(JctIdx, PumpSpeed, Modified)
            Dim AORLow As Single = -1
            Dim AORHigh As Single = -1
            Dim PORLow As Single = -1
            Dim PORHigh As Single = -1

            Try
                Dim Density As Double = SOLVMOD2.DensityStaticInPipe(Math.Abs(GlobalDeclarations.JctObj(JctIdx).PipeIndex(1)), 2)
                With GlobalDeclarations.JctObj(JctIdx).JPump
                    If .CurrentConfig > 0 Then
                        With .PumpConfig(.CurrentConfig)
                            Dim AORUnits As String = If(UnitsExist(.AORFlowUnits), .AORFlowUnits, GlobalDeclarations.JctObj(JctIdx).JPump.FlowUnits)
                            If PumpSpeed = PumpSpeedEnum.MinSpeed Then
                                AORLow = PumpFlowToGraphFlow(.AORLowFlowMinSpeed, AORUnits, GlobalDeclarations.JctObj(JctIdx).JPump.FlowType, FlowUnits, FlowType, Density)
                                AORHigh = PumpFlowToGraphFlow(.AORHighFlowMinSpeed, AORUnits, GlobalDeclarations.JctObj(JctIdx).JPump.FlowType, FlowUnits, FlowType, Density)
                            Else
                                AORLow = PumpFlowToGraphFlow(.AORLowFlowFullSpeed, AORUnits, GlobalDeclarations.JctObj(JctIdx).JPump.FlowType, FlowUnits, FlowType, Density)
                                AORHigh = PumpFlowToGraphFlow(.AORHighFlowFullSpeed, AORUnits, GlobalDeclarations.JctObj(JctIdx).JPump.FlowType, FlowUnits, FlowType, Density)
                            End If
                            Dim BEPFlow As Single = PumpFlowToGraphFlow(GlobalDeclarations.JctObj(JctIdx).JPump.BEP_Flow, GlobalDeclarations.JctObj(JctIdx).JPump.FlowUnits, GlobalDeclarations.JctObj(JctIdx).JPump.FlowType, FlowUnits, FlowType, Density)
                            If BEPFlow > 0 Then
                                If .PORLower > 0 Then PORLow = .PORLower / 100 * BEPFlow * SpeedFraction
                                If .PORUpper > 0 Then PORHigh = .PORUpper / 100 * BEPFlow * SpeedFraction
                            End If
                        End With
                    End If
                End With
            Catch ex As Exception

            End Try

            valAORLx(key) = AORLow
            valAORUx(key) = AORHigh
            valPORLx(key) = PORLow
            valPORUx(key) = PORHigh
            valAORLy.Remove(key)
            valAORUy.Remove(key)
            valPORLy.Remove(key)
            valPORUy.Remove(key)
        End Sub

        ''' <summary>
        ''' Flow Value in the pump's Units (a mass flow when PumpFlowType is
        ''' FlowTypeEnum.TYPE_MASSFLOW, else a volume flow) in the graph's GraphUnits of
        ''' GraphFlowType. Density (lbm/ft3) links mass and volume flow. A value that is not set
        ''' (0 or less) gives -1.
        ''' </summary>
        Private Function PumpFlowToGraphFlow(Value As Single, Units As String, PumpFlowType As Integer, GraphUnits As String, GraphFlowType As Integer, Density As Double) As Single
            If Value <= 0 Or Density <= 0 Then Return -1
            Dim FlowCFS As Double
            If PumpFlowType = GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW Then
                FlowCFS = Value * Convert_To_lbm_s(Units) / Density
            Else
                FlowCFS = Value * Convert_To_CFS(Units)
            End If
            If GraphFlowType = GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW Then
                Return CSng(FlowCFS * Density * Convert_from_lbm_s(GraphUnits))
            End If
            Return CSng(FlowCFS * Convert_From_CFS(GraphUnits))
        End Function

    End Class

End Module
