Partial Module Pump_Mod

    ''' <summary>
    ''' Name of a slurry derating method (Pump.SlurryDerateMethod, numbered as
    ''' GlobalDeclarations.SlurryDerateMethodEnum), as the pump form lists and prints it. A number
    ''' outside the list gives "".
    ''' </summary>
    Friend Function DerateMethodText(ByVal DerateMethod As Integer) As String
        Select Case DerateMethod
            Case SlurryDerateMethodEnum.SlurryDerateMethodNone : Return "None - Do Not Derate"
            Case SlurryDerateMethodEnum.SlurryDerateMethodHI : Return "ANSI/HI 12.1-12.6-2016"
            Case SlurryDerateMethodEnum.SlurryDerateMethodWarman : Return "Warman"
            Case SlurryDerateMethodEnum.SlurryDerateMethodUser : Return "User Specified"
            Case SlurryDerateMethodEnum.SlurryDerateMethod4CMHI : Return "4-Component ANSI/HI 12.1-12.6-2016"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Name of a four-quadrant data source (Pump.FourQuadSource, numbered as
    ''' GlobalDeclarations.PumpFourQuadModelEnum): "User Specified", or the built-in data set by its
    ''' specific speed in US units, for example "Specific Speed (US) = 1800". ShortForm gives the
    ''' symbol form, "Ns = 1800". A number outside the list gives "".
    ''' </summary>
    Friend Function GetPumpFourQuadText(ByVal FourQuadSource As Integer, ByVal ShortForm As Boolean) As String
        ' US specific speed of each built-in data set, in PumpFourQuadModelEnum order from 1.
        Dim SpecificSpeeds() As Integer = {1800, 7600, 13500, 810, 1500, 1140, 1320, 1490, 1565, 1935, 4400, 2160,
                                           3300, 3725, 3940, 5000, 5200, 6340, 6790, 6940, 8760, 1030, 1700, 5420, 10800, 13500}
        If FourQuadSource = PumpFourQuadModelEnum.PumpFourQuadModelUser Then Return "User Specified"
        If FourQuadSource < 1 Or FourQuadSource > SpecificSpeeds.Length Then Return ""

        Dim Text As String
        If ShortForm Then
            Text = "Ns = " & SpecificSpeeds(FourQuadSource - 1)
        Else
            Text = "Specific Speed (US) = " & SpecificSpeeds(FourQuadSource - 1)
        End If
        ' Two data sets share Ns 13500; the second is Ayder's.
        If FourQuadSource = PumpFourQuadModelEnum.PumpFourQuadModelSpeed13500_Ayder Then Text &= " (Ayder)"
        Return Text
    End Function

    ''' <summary>
    ''' Which steady-state pump curve a four-quadrant pump uses (Pump.FourQuadRatedConditions,
    ''' numbered as GlobalDeclarations.fourquadratedconditionsOptions), as the options of the pump
    ''' form's "Steady State Pump Curve" frame name it. A number outside the list gives "".
    ''' </summary>
    Friend Function GetSteadyStatePumpCurveText(ByVal RatedConditions As Integer) As String
        Select Case RatedConditions
            Case fourquadratedconditionsOptions.fourquadratedconditionsUseSteadyState : Return "Use Data on Pump Model Tab"
            Case fourquadratedconditionsOptions.fourquadratedconditionsUseBEP : Return "Use BEP from User Pump Curve"
            Case fourquadratedconditionsOptions.fourquadratedconditionsFourQuadInSteadyState : Return "Use Four Quadrant Data"
        End Select
        Return ""
    End Function

End Module
