Partial Module Pump_Mod

    ''' <summary>
    ''' Estimates the crank angles (degrees) at which the self-acting valves of a single-acting
    ''' reciprocating pump open and close. Angle 0 is the piston at the head end (top dead centre),
    ''' so the suction stroke runs from 0 to 180 and the discharge stroke from 180 to 360.
    '''
    ''' The liquid is taken to have a constant bulk modulus, so a volume V changes pressure by
    ''' dP = -K dV / V. After top dead centre the liquid left in the clearance volume (Clearance
    ''' percent of the swept volume) must expand until its pressure has fallen by the pressure rise
    ''' before the suction valve opens; the suction valve closes at bottom dead centre. On the
    ''' discharge stroke the full cylinder must be compressed by the pressure rise before the
    ''' discharge valve opens; it closes at top dead centre (360). The piston position follows the
    ''' slider-crank relation x = r (1 - cos a) + L - Sqrt(L^2 - r^2 sin^2 a).
    '''
    ''' When the clearance liquid cannot expand enough within the stroke, CanOpenSuctionValve is
    ''' False: the suction valve opens and closes at 180 and the discharge valve at 360. The fluid
    ''' density does not enter this estimate.
    ''' </summary>
    Friend Sub EstimateValveTimingCrankAngles(ByVal Stroke_Feet As Single, ByVal CrankRadius_Feet As Single, ByVal RodLength_Feet As Single,
                                              ByVal PressureRise_psia As Single, ByVal ClearancePercent As Single,
                                              ByVal FluidDensity_lbm_ft3 As Single, ByVal FluidBulkModulus_psia As Single,
                                              ByRef CanOpenSuctionValve As Boolean,
                                              ByRef SuctionValveOpeningAngle_Degrees As Single, ByRef SuctionValveClosingAngle_Degrees As Single,
                                              ByRef DischargeValveOpeningAngle_Degrees As Single, ByRef DischargeValveClosingAngle_Degrees As Single)

        ' Clearance volume over piston area, as a length
        Dim ClearanceLength As Double = ClearancePercent / 100.0# * Stroke_Feet
        Dim Compression As Double = PressureRise_psia / FluidBulkModulus_psia

        ' Piston travel from top dead centre at which each valve opens
        Dim SuctionOpenTravel As Double = ClearanceLength * (Math.Exp(Compression) - 1.0#)
        Dim DischargeOpenTravel As Double = (ClearanceLength + Stroke_Feet) * Math.Exp(-Compression) - ClearanceLength

        SuctionValveClosingAngle_Degrees = 180
        DischargeValveClosingAngle_Degrees = 360
        CanOpenSuctionValve = SuctionOpenTravel < Stroke_Feet
        If Not CanOpenSuctionValve Then
            SuctionValveOpeningAngle_Degrees = 180
            DischargeValveOpeningAngle_Degrees = 360
            Exit Sub
        End If

        Dim SuctionAngle As Double = CrankAngleAtPistonTravel(SuctionOpenTravel, Stroke_Feet, CrankRadius_Feet, RodLength_Feet)
        SuctionValveOpeningAngle_Degrees = CSng(SuctionAngle)
        ' The piston comes back along the same positions, so the discharge angle mirrors the angle
        ' of the same travel on the suction stroke.
        DischargeValveOpeningAngle_Degrees = CSng(360 - CrankAngleAtPistonTravel(DischargeOpenTravel, Stroke_Feet, CrankRadius_Feet, RodLength_Feet))

    End Sub

    ''' <summary>
    ''' Crank angle (degrees, 0 to 180) at which the piston has moved Travel from top dead centre.
    ''' Travel is limited to 0 to Stroke. Found by bisection, as the travel rises steadily with the
    ''' angle over the stroke.
    ''' </summary>
    Private Function CrankAngleAtPistonTravel(ByVal Travel As Double, ByVal Stroke As Double, ByVal CrankRadius As Double, ByVal RodLength As Double) As Double
        If Travel <= 0 Then Return 0
        If Travel >= Stroke Then Return 180
        Dim Low As Double = 0, High As Double = Math.PI, Middle As Double
        For Iter As Integer = 1 To 60
            Middle = (Low + High) / 2
            Dim Sine As Double = Math.Sin(Middle)
            Dim PistonTravel As Double = CrankRadius * (1 - Math.Cos(Middle)) + RodLength - Math.Sqrt(RodLength ^ 2 - (CrankRadius * Sine) ^ 2)
            If PistonTravel < Travel Then
                Low = Middle
            Else
                High = Middle
            End If
        Next
        Return (Low + High) / 2 * 180 / Math.PI
    End Function

End Module
