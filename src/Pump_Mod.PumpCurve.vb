Option Strict Off
Option Explicit On

Partial Friend Module Pump_Mod

    ''' <summary>
    ''' Checks that a pump or compressor curve fit closes off the first quadrant: the pressure
    ''' rise at zero flow is positive and falls to zero at some positive flow. With JctIndex 0 the
    ''' constants Coefs(0 To Order) are checked (rise = sum of Coefs(i) * flow ^ i); otherwise the
    ''' constants of the junction's current pump configuration, where a raw data curve passes.
    ''' ShowWarning tells the user when the check fails.
    ''' </summary>
    Friend Function PumpCurveOK(ByVal JctIndex As Integer, ByVal Coefs() As Single, ByVal Order As Integer, ByVal ShowWarning As Boolean) As Boolean
        Dim C() As Double
        Dim i, n As Integer

        If JctIndex > 0 Then
            With JctObj(JctIndex).JPump
                ' A fixed flow, rise or ratio has no curve to check.
                If .PumpType <> GlobalDeclarations.PumpTypeEnum.PumpTypeCurve Then Return True
                With .PumpConfig(.CurrentConfig)
                    If .CurveFitType = 2 Then Return True
                    n = .NumCurveFitConsts - 1
                    If n < 0 Then Return True
                    ReDim C(n)
                    For i = 0 To n
                        C(i) = .CurveFitConstant(i)
                    Next i
                End With
            End With
        Else
            If Coefs Is Nothing Then Return True
            n = Order
            If n > Coefs.GetUpperBound(0) Then n = Coefs.GetUpperBound(0)
            ReDim C(n)
            For i = 0 To n
                C(i) = Coefs(i)
            Next i
        End If

        PumpCurveOK = CurveClosesFirstQuadrant(C)

        If Not PumpCurveOK And ShowWarning Then
            ShowMessage("The curve fit constants do not close off the first quadrant: the pressure rise does not fall from a positive value at zero flow to zero at some positive flow.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.Poor_Pump_Curve_Fits)
        End If

    End Function

    ''' <summary>
    ''' True when the polynomial C(0) + C(1) x + ... is positive at x = 0 and has a root at a
    ''' positive x. All positive roots lie below the Cauchy bound 1 + max |C(i) / C(n)|, so that
    ''' range is scanned for a sign change.
    ''' </summary>
    Private Function CurveClosesFirstQuadrant(ByVal C() As Double) As Boolean
        Const NumSteps As Integer = 2000
        Dim n, i, k As Integer
        Dim Bound, x, y As Double

        If C(0) <= 0.0# Then Return False
        n = C.GetUpperBound(0)
        Do While n > 0 AndAlso C(n) = 0.0#
            n -= 1
        Loop
        If n = 0 Then Return False
        ' A negative leading constant always turns the curve down through zero.
        If C(n) < 0.0# Then Return True

        Bound = 0.0#
        For i = 0 To n - 1
            If Math.Abs(C(i) / C(n)) > Bound Then Bound = Math.Abs(C(i) / C(n))
        Next i
        Bound += 1.0#

        For k = 1 To NumSteps
            x = Bound * k / NumSteps
            y = 0.0#
            For i = n To 0 Step -1
                y = y * x + C(i)
            Next i
            If y <= 0.0# Then Return True
        Next k
        Return False
    End Function

    ''' <summary>
    ''' Re-converts the raw data curves of a pump's configurations to solver units with the
    ''' junction's current standard conditions, so that standard and normal flow units follow a
    ''' change of the fluid's standard density.
    ''' </summary>
    Friend Sub UpdatePumpDataForSTP(ByVal JctIndex As Integer)
        Dim ConfigNum, DataSetIndex As Integer

        With JctObj(JctIndex).JPump
            For ConfigNum = 1 To .NumConfigs
                If .PumpConfig(ConfigNum).CurveFitType = 2 Then
                    DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(.PumpConfig(ConfigNum).RawDataFileName)
                    If DataSetIndex > 0 Then
                        ComponentData.RawDataManager(DataSetIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, JctIndex)
                    End If
                End If
            Next ConfigNum
        End With
    End Sub

End Module
