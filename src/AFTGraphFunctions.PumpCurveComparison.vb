Partial Module AFTGraphFunctions

    ''' <summary>
    ''' True when the current configurations of pump junctions JctIndex1 and JctIndex2 give the
    ''' same head rise at mass flow Flow (lbm/s), to Digits significant digits. The curves are read
    ''' in the pumps' own units, so pumps whose flow or pressure/head units differ count as
    ''' different. Flow is changed to those units with the static density at the inlet end of the
    ''' first pump. A pump without a configuration gives False.
    ''' </summary>
    Friend Function PumpConfigurationHeadDataAreSame(ByVal JctIndex1 As Integer, ByVal JctIndex2 As Integer, ByVal Flow As Double, ByVal Digits As Integer) As Boolean
        Dim CurveFlow As Double
        If Not PumpCurveUnitsAreSame(JctIndex1, JctIndex2, Flow, CurveFlow) Then Return False
        With JctObj(JctIndex1).JPump
            If .PressureType <> JctObj(JctIndex2).JPump.PressureType OrElse .PressureUnits <> JctObj(JctIndex2).JPump.PressureUnits Then Return False
        End With
        Return ValuesAreSameToDigits(JctObj(JctIndex1).JPump.CalcHeadRise(JctObj(JctIndex1).JPump.CurrentConfig, CurveFlow),
                                     JctObj(JctIndex2).JPump.CalcHeadRise(JctObj(JctIndex2).JPump.CurrentConfig, CurveFlow), Digits)
    End Function

    ''' <summary>
    ''' As PumpConfigurationHeadDataAreSame for the efficiency of the current configurations. Two
    ''' configurations without efficiency data count as the same; one with and one without do not.
    ''' </summary>
    Friend Function PumpConfigurationEfficiencyDataAreSame(ByVal JctIndex1 As Integer, ByVal JctIndex2 As Integer, ByVal Flow As Double, ByVal Digits As Integer) As Boolean
        Dim CurveFlow As Double
        If Not PumpCurveUnitsAreSame(JctIndex1, JctIndex2, Flow, CurveFlow) Then Return False
        Dim Pump1 As Pump = JctObj(JctIndex1).JPump
        Dim Pump2 As Pump = JctObj(JctIndex2).JPump
        If Pump1.PumpConfig(Pump1.CurrentConfig).EfficiencyDataExists <> Pump2.PumpConfig(Pump2.CurrentConfig).EfficiencyDataExists Then Return False
        If Not Pump1.PumpConfig(Pump1.CurrentConfig).EfficiencyDataExists Then Return True
        Return ValuesAreSameToDigits(Pump1.CalcEfficiency(Pump1.CurrentConfig, CurveFlow), Pump2.CalcEfficiency(Pump2.CurrentConfig, CurveFlow), Digits)
    End Function

    ''' <summary>
    ''' True when both pumps have a configuration and the same flow type and units. CurveFlow is
    ''' then mass flow Flow (lbm/s) in those units.
    ''' </summary>
    Private Function PumpCurveUnitsAreSame(ByVal JctIndex1 As Integer, ByVal JctIndex2 As Integer, ByVal Flow As Double, ByRef CurveFlow As Double) As Boolean
        Dim Pump1 As Pump = JctObj(JctIndex1).JPump
        Dim Pump2 As Pump = JctObj(JctIndex2).JPump
        If Pump1.CurrentConfig = 0 Or Pump2.CurrentConfig = 0 Then Return False
        If Pump1.FlowType <> Pump2.FlowType OrElse Pump1.FlowUnits <> Pump2.FlowUnits Then Return False
        If Pump1.FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW Then
            CurveFlow = Flow * Convert_from_lbm_s(Pump1.FlowUnits)
        Else
            Dim Density As Double = SOLVMOD2.DensityStaticInPipe(Math.Abs(JctObj(JctIndex1).PipeIndex(1)), 2)
            If Density <= 0 Then Return False
            CurveFlow = Flow / Density * Convert_From_CFS(Pump1.FlowUnits)
        End If
        Return True
    End Function

    ''' <summary>
    ''' True when Value1 and Value2 agree to Digits significant digits, e.g. 1234.5 and 1234.4
    ''' agree to 4 digits but not to 5.
    ''' </summary>
    Private Function ValuesAreSameToDigits(ByVal Value1 As Double, ByVal Value2 As Double, ByVal Digits As Integer) As Boolean
        If Value1 = Value2 Then Return True
        Dim Largest As Double = Math.Max(Math.Abs(Value1), Math.Abs(Value2))
        Return Math.Abs(Value1 - Value2) < 0.5 * Largest * 10 ^ (1 - Digits)
    End Function

End Module
