Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports System.Math
Imports DevExp = DevExpress.XtraCharts
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Web.HttpUtility
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.Utils
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.Office
Imports DevExpress.Spreadsheet

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    Private Sub CreateCompositePumpCurve _
                       (ByRef PumpJctIndex() As Integer, ByRef NumPumpsInCurve As Integer, ByRef Speed() As Single,
                        ByRef FactorDPFromPSID() As Single, ByRef FactorFlowToMDot() As Single,
                        ByRef ErrFlag As Boolean, Optional ByRef LocalNumPointsInCompositePumpCurve As Integer = 200,
                        Optional ByVal ShowCorrectedCurves As Boolean = False, Optional ByRef HToP() As Single = Nothing)
        ' hToP is an array that holds conversion value (mod downstream head) between small pumps and large pump
        ' NumPumpsInCurve--this is NOT necessarily the same as the global NumPumps variable; it depends on the
        ' number of checked choices in the chklst_PvSMultiplePumps (which is the list of pumps at the time this
        ' curve was being created.  It is also the same as the number of items in the PumpJctIndex array
        ' not including entry zero, which is unused.

        Dim k As Integer
        Dim ShutoffPressure, PumpDP, ShutoffHead As Single
        Dim ExplanationString As String

        Dim j, N, NumPumpsLosingPrime As Integer

        Dim i As Integer
        ' Entry zero is unused, as in PumpJctIndex. It is filled only when corrected curves are
        ' built, and it indexes PumpStationInfo.
        Dim ModJctIndex() As Integer = New Integer(NumPumpsInCurve) {}
        Dim ShowMisaVoFeatures As Boolean = False
        Dim AnySolveFailed As Boolean = False

        ' The text in CurveExplanationString is only built outside EXE mode.
        If EXE_Mode = False Then ShowMisaVoFeatures = True

        CompositePumpCurveData = New RawDataSet
        ' Group 1 holds the composite pressure and groups 2 to NumPumpsInCurve + 1 hold each
        ' pump's flow fraction, matching the AddXYData calls at the end.
        CompositePumpCurveData.ResetNumYGroups(NumPumpsInCurve + 1)

        If ShowCorrectedCurves Then
            CompositePumpCurveDataMod = New RawDataSet
            CompositePumpCurveDataMod.ResetNumYGroups(NumPumpsInCurve + 1)
        End If

        ExplanationString = ""

        ' Fewer than two pumps leaves the freshly reset data sets empty, because a composite needs
        ' at least two.
        If NumPumpsInCurve <= 1 Then WriteLog() : Exit Sub
        ' At least 5 points. The parameter is ByRef, so the raised value also reaches the caller.
        If LocalNumPointsInCompositePumpCurve < 5 Then LocalNumPointsInCompositePumpCurve = 5
        N = LocalNumPointsInCompositePumpCurve

        Dim ComPressureArray() As Single = New Single(N) {}
        Dim ComFlowArray() As Single = New Single(N) {}
        Dim PumpFlowOfCompositeArray(NumPumpsInCurve, N) As Single
        Dim PumpFactionFlowOfCompositeArray(NumPumpsInCurve, N) As Single

        Dim HeadAdder() As Single = New Single(NumPumpsInCurve) {}

        If ShowMisaVoFeatures Then
            CurveExplanationString += vbCrLf
            If ShowCorrectedCurves = False Then
                ExplanationString = "*** Creating Composite Pump Curve ***"
            Else
                ExplanationString = "*** Creating Corrected Composite Pump Curve ***"
            End If
            CurveExplanationString += vbCrLf & ExplanationString
            CurveExplanationString += vbCrLf
        End If

        If EnableMisaVoFeatures = True And ShowCorrectedCurves = True Then
            For j = 1 To NumPumpsInCurve
                ModJctIndex(j) = GetPumpStationIndex(PumpJctIndex(j))

            Next
        End If

        If ShowMisaVoFeatures Then
            ExplanationString = "Shutoff Pressure/Head"
            CurveExplanationString += vbCrLf & ExplanationString
        End If

        ShutoffPressure = 0.0!

        'Find the maximum shutoff pressure of all pumps and keep the shutoff head of each pump

        For j = 1 To NumPumpsInCurve
            i = PumpJctIndex(j)
            ' Flow 0 gives each pump's shutoff head; HeadAdder keeps it per pump for the
            ' lost-prime test below.
            ShutoffHead = CompressorDP(i, 0, True, Speed(j), False, False, -1.0!)
            HeadAdder(j) = ShutoffHead

            If ShowMisaVoFeatures Then
                ExplanationString = vbTab & JctObj(PumpJctIndex(j)).NumberAndName(True, 1, True)
                ExplanationString += "  " & FormattedNumber(ShutoffHead, ShutoffHead, ShutoffHead, -1)
                ExplanationString += " psid" & " (" & FormattedNumber(ShutoffHead * FactorDPFromPSID(j),
                                                                      ShutoffHead * FactorDPFromPSID(j),
                                                                      ShutoffHead * FactorDPFromPSID(j), -1)
                ExplanationString += ")"
                CurveExplanationString += vbCrLf & ExplanationString
            End If

            ' The composite starts at the highest shutoff head, so pumps with lower shutoff heads
            ' lose prime in the top rows. Example: shutoff heads 80 and 100 psid give 100.
            ShutoffPressure = Maximum(ShutoffPressure, ShutoffHead)

        Next

        'Now, start at the shutoff pressure point and work down to zero
        'IMPORTANT: K loop counts DOWN in this method
        NumPumpsLosingPrime = 1
        If ShowMisaVoFeatures Then
            CurveExplanationString += vbCrLf
            If ShowCorrectedCurves = False Then
                ExplanationString = "dP(psid), [mdot, split], CompFlow (graph units), CompHead (graph units)"
            Else
                ExplanationString = "dP(psid), [mdot, split, dPmod], CompFlow (graph units), CompHead (graph units)"
            End If
            CurveExplanationString += vbCrLf & ExplanationString
        End If
        ' Rows run from N, where PumpDP equals the highest shutoff pressure, to 0, where PumpDP is
        ' zero. Example: N = 200 and shutoff 100 psid gives 75 psid at k = 150.
        For k = N To 0 Step -1
            'At each pressure equal or less than Shutoff Pressure and greater than 0, find the
            '   corresponding pump FLOW for that pressure for EACH OF the pumps to be included in the composite
            '   pump curve.
            '   Then, add all the flows for the composite flow.
            'Shutoff pressure is based on the maximum shutoff pressure of all of the pumps
            PumpDP = k / N * ShutoffPressure

            If ShowMisaVoFeatures Then
                ExplanationString = PumpDP.ToString
            End If

            ' Each pump adds PumpDP in its own graph units and the sum is averaged afterwards;
            ' with equal factors the result is PumpDP converted once.
            For j = 1 To NumPumpsInCurve
                i = PumpJctIndex(j)
                ' A pump whose shutoff head matches the current pressure gets zero flow directly
                ' instead of being solved, so the top row needs no Newton search at zero flow.
                If NearRealNumbers(HeadAdder(j), PumpDP, 0.99999) Then
                    PumpFlowOfCompositeArray(j, k) = 0
                ElseIf PumpDP >= HeadAdder(j) Then
                    ' -1 marks a pump that has lost prime at this pressure. It is left out of the
                    ' flow sum and is given a fraction of -1.
                    PumpFlowOfCompositeArray(j, k) = -1.0!
                ElseIf k = N Then
                    PumpFlowOfCompositeArray(j, k) = FindPumpFlowForGivenDP _
                                                    (i, Speed(j), PumpDP, ErrFlag)
                    AnySolveFailed = AnySolveFailed Or ErrFlag
                ElseIf ShowCorrectedCurves Then
                    PumpFlowOfCompositeArray(j, k) = FindPumpFlowForGivenDP _
                                                    (i, Speed(j), PumpDP, ErrFlag,
                                                    PumpFlowOfCompositeArray(j, k + 1), ShowCorrectedCurves,
                                                    PumpStationInfo(ModJctIndex(j)).PumpStationPipingdP)
                    AnySolveFailed = AnySolveFailed Or ErrFlag
                Else
                    ' Solving from the top down lets each row start from the flow found one row
                    ' higher in pressure, k + 1.
                    PumpFlowOfCompositeArray(j, k) = FindPumpFlowForGivenDP _
                                                    (i, Speed(j), PumpDP, ErrFlag,
                                                    PumpFlowOfCompositeArray(j, k + 1))
                    AnySolveFailed = AnySolveFailed Or ErrFlag
                End If

                'Add the pressure in graph units
                ComPressureArray(k) = ComPressureArray(k) + PumpDP * FactorDPFromPSID(j)

                'Add the Output Flow for the given pressure
                'If the pump loses prime, the pump flow array will be -1.0.  Therefore, trap only positive flow numbers.
                If PumpFlowOfCompositeArray(j, k) > 0 Then _
                        ComFlowArray(k) = ComFlowArray(k) + PumpFlowOfCompositeArray(j, k) / FactorFlowToMDot(j)
            Next
            'Get the composite pressure (average over the pumps)
            ComPressureArray(k) = ComPressureArray(k) / NumPumpsInCurve

            'Add this code to trap situation where at very low flows (i.e. high Pressures), the pumps
            'lose prime (deltaP > HeadOut).  To solve, simply re-distribute the flow on the of the other pumps, i.e. treat
            'them as find flow with one less pump.
            If NumPumpsLosingPrime > 0 Then
                'Find out how many pumps are losing prime
                NumPumpsLosingPrime = 0
                ' NumPumpsLosingPrime starts at 1 so the first row is counted. Once a row has
                ' none, counting stops: lower rows have lower PumpDP, so no pump goes back above
                ' its shutoff head, and the solver never returns a negative flow.
                For j = 1 To NumPumpsInCurve
                    If PumpFlowOfCompositeArray(j, k) < 0 Then NumPumpsLosingPrime = NumPumpsLosingPrime + 1
                Next
            End If
            'Get each pump's fraction of the composite flow--if the pump has lost prime, set the fraction to -1
            For j = 1 To NumPumpsInCurve
                ' Fractions are taken in graph flow units, so over the pumps with flow they sum to
                ' 1. Example: flows 3 and 1 with unit factors give 0.75 and 0.25.
                If PumpFlowOfCompositeArray(j, k) < 0 Then
                    PumpFactionFlowOfCompositeArray(j, k) = -1.0#
                Else
                    'Trap MDot values that may be zero (we don't want a divide by zero error!
                    'If zero, use 1/(number of pumps with flow)
                    If ComFlowArray(k) = 0.0# Then
                        ' Only pumps with nonnegative flow reach here, so at least one pump has
                        ' flow and the divisor is at least 1. Example: 3 pumps with 1 losing prime
                        ' gives 0.5 each.
                        PumpFactionFlowOfCompositeArray(j, k) = 1.0 / (NumPumpsInCurve - NumPumpsLosingPrime)

                        'Add this code to trap situation where at very low flows (i.e. high Pressures), the pumps
                        'lose prime.  Here, if only one pump has flow (i.e. 1 of 2 pumps)
                        'then all the full composite flow comes through the single pumps
                    ElseIf NumPumpsInCurve - NumPumpsLosingPrime = 1 Then
                        PumpFactionFlowOfCompositeArray(j, k) = 1.0#

                    Else
                        'Divide by FactorFlowToMDOT to scale from User to SI units.
                        PumpFactionFlowOfCompositeArray(j, k) = _
                            PumpFlowOfCompositeArray(j, k) / FactorFlowToMDot(j) / ComFlowArray(k)

                    End If
                End If
                If ShowMisaVoFeatures Then
                    ExplanationString = ExplanationString _
                    & ",    " & PumpFlowOfCompositeArray(j, k).ToString _
                    & ", " & PumpFactionFlowOfCompositeArray(j, k).ToString
                    If ShowCorrectedCurves Then _
                    ExplanationString = ExplanationString _
                      & ", " & PumpStationInfo(ModJctIndex(j)).PumpStationPipingdP.GetInterpolatedValue _
                        (PumpFlowOfCompositeArray(j, k), 1, True, False, 0).ToString
                End If

            Next

            If ShowMisaVoFeatures Then
                ExplanationString = ExplanationString & ",    " & ComFlowArray(k).ToString _
                    & ", " & ComPressureArray(k).ToString
                CurveExplanationString += vbCrLf & ExplanationString
            End If

        Next
        If AnySolveFailed Then ErrFlag = True
        'Finally, place these values in CompositePumpCurveData--the thing to be graphed!
        If ShowCorrectedCurves Then

            CompositePumpCurveDataMod.ClearAllXYData()
            ' Points are added from k = N down to 0, so flow rises from the shutoff point to the
            ' zero-pressure end.
            For k = N To 0 Step -1
                CompositePumpCurveDataMod.AddXYData _
                        (ComFlowArray(k), ComPressureArray(k), 1, 0, False)
                For j = 1 To NumPumpsInCurve
                    CompositePumpCurveDataMod.AddXYData _
                        (ComFlowArray(k), PumpFactionFlowOfCompositeArray(j, k), j + 1, -1, False)
                Next
            Next

        Else
            CompositePumpCurveData.ClearAllXYData()
            ' Same layout as the corrected branch: group 1 is pressure, and group j + 1 is the
            ' fraction for pump j.
            For k = N To 0 Step -1
                CompositePumpCurveData.AddXYData _
                        (ComFlowArray(k), ComPressureArray(k), 1, 0, False)
                For j = 1 To NumPumpsInCurve
                    CompositePumpCurveData.AddXYData _
                        (ComFlowArray(k), PumpFactionFlowOfCompositeArray(j, k), j + 1, -1, False)
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the flow of pump JctIndex at Speed where CompressorDP equals DPTarget, solved by a
    ''' damped Newton iteration. ErrFlag is cleared on entry and set for a flat curve or when the
    ''' iteration cap is passed.
    ''' </summary>
    Private Function FindPumpFlowForGivenDP _
                        (ByRef JctIndex As Integer, ByRef Speed As Single, ByRef DPTarget As Single,
                        ByRef ErrFlag As Boolean, Optional ByRef FlowGuess As Single = 0.0!,
                        Optional ByRef ShowCorrectedCurves As Boolean = False,
                        Optional ByRef PumpStationPipingdP As RawDataSet = Nothing) As Single

        Dim ErrorMsg As String
        Dim FlowOld, ShutoffPressure, TargetError, FlowIncr As Single
        Dim Iterations, MaxIterations As Integer
        Dim EfficencyCurveIsDefault As Boolean
        Dim Flow, dP, dPdMDot As Double

        'Use Newton's method to solve for the flow of a single pump at the target dP
        'that when summed togther with other pumps in parallel, would give a composite pump curve.
        'The slope dP/dFlow is taken across points 1% above and below the current flow, and the
        'previous solution is used as the initial guess.

        EfficencyCurveIsDefault = False
        TargetError = 0.001
        ' Here ShutoffPressure holds the relative flow change of the last step, not a pressure.
        ShutoffPressure = 1000.0!
        MaxIterations = 5000
        FlowIncr = 0.1!
        ErrFlag = False

        ' Zero or negative guesses, including the -1 lost-prime marker, start from 0.01.
        If FlowGuess <= 0 Then FlowGuess = 0.01
        Flow = FlowGuess

        'Start the Error out at some number greater than the target error.

        Iterations = 0
        ' Stops when the relative step drops below TargetError or after MaxIterations passes.
        Do While Not ((ShutoffPressure < TargetError) Or (Iterations > MaxIterations))
            Incr(Iterations)

            FlowOld = Flow

            'Get the change of pressure at flow, flow+1%, flow - 1%.
            'If the slope is not negative, double the flow and try again.

            Dim LocalIterations As Integer
            LocalIterations = 0
            Do
                LocalIterations += 1

                dP = CompressorDP(JctIndex, Flow, True, Speed, False, False, -1.0!) - DPTarget

                Dim Flow1PctUp = Flow * 1.01
                Dim Flow1PctDn = Flow * 0.99

                ' calculate the slope of the pump curve at the current flowrate
                Dim dP1Up = CompressorDP(JctIndex, Flow1PctUp, True, Speed, False, False, -1.0!)
                Dim dP1Dn = CompressorDP(JctIndex, Flow1PctDn, True, Speed, False, False, -1.0!)
                ' Central difference over plus and minus 1%. Example: flow 10 samples 10.1 and
                ' 9.9, a span of 0.2.
                dPdMDot = (dP1Up - dP1Dn) / (Flow1PctUp - Flow1PctDn)

                'In the case where speedOfSmallPump = 0
                If Double.IsNaN(dPdMDot) Then dPdMDot = 0

                ' A flat spot is retried over plus and minus 10% before giving up.
                If NearRealNumbers(dPdMDot, 0.0, 0.99999) Then
                    Flow1PctUp = Flow * 1.1
                    Flow1PctDn = Flow * 0.9

                    Dim dPFlowNext = CompressorDP(JctIndex, Flow1PctUp, True, Speed, False, False, -1.0!)
                    Dim dPFlowPrevious = CompressorDP(JctIndex, Flow1PctDn, True, Speed, False, False, -1.0!)
                    dPdMDot = (dPFlowNext - dPFlowPrevious) / (Flow1PctUp - Flow1PctDn)
                    'If the slope is still zero at the default guess, try the flow in the pipe
                    If NearRealNumbers(dPdMDot, 0.0, 0.99999) And NearRealNumbers(FlowGuess, 0.01, 0.99999) Then
                        ' This applies only when the search began at the default guess. The flow
                        ' from the pipe at PipeIndex(2) then becomes the starting point.
                        Flow = PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputFlowPipe
                        Flow1PctUp = Flow * 1.1 : Flow1PctDn = Flow * 0.9
                        dPFlowNext = CompressorDP _
                                        (JctIndex, Flow1PctUp, True, -1.0!, Speed <> 0, False, -1.0!)
                        dPFlowPrevious = CompressorDP _
                                        (JctIndex, Flow1PctDn, True, -1.0!, Speed <> 0, False, -1.0!)
                        dPdMDot = (dPFlowNext - dPFlowPrevious) / (Flow1PctUp - Flow1PctDn)
                    End If

                    ' If the slope is still flat after both retries, the error is reported and
                    ' ErrFlag is set; the doubling below still runs.
                    If NearRealNumbers(dPdMDot, 0.0, 0.99999) Then
                        ErrorMsg = "Error calculating composite pump curve for " & JctObj(JctIndex).NumberAndName(True, 1, True) & "."
                        ErrorMsg += " The pump head curve has a region that is flat which cannot be solved with this graphing method."
                        ErrorMsg += " If you change the pump data slghtly to make it sloped it may resolve this error."
                        MsgBoxtoErrorMsg(ErrorMsg, MsgBoxStyle.Exclamation, AFTAppName)
                        ErrFlag = True
                    End If
                End If

                ' Newton needs a falling pump curve, so a zero or rising slope doubles the flow
                ' and retries, up to 100 times. Example: from the default 0.01, ten doublings
                ' reach about 10.24.
                If dPdMDot >= 0.0 Then FlowOld = Flow : Flow *= 2.0
            Loop While Not ((dPdMDot < 0.0) Or (LocalIterations > 100))

            Flow = Flow - dP / dPdMDot

            ' Only a tenth of the Newton step is taken, or a hundredth once a step has gone
            ' negative, so the solve stays stable on strongly curved pump data. Example: FlowOld
            ' 10 and a full step to 20 gives 11.
            Flow = FlowOld + (FlowIncr * (Flow - FlowOld))
            ' A negative flow restarts at 0.1 and cuts the step fraction to 0.01 for the rest of
            ' the solve.
            If Flow < 0.0 Then Flow = 0.1 : FlowIncr = 0.01

            ' check for NaN caused by SpeedOfSMallPump = 0 flowrate = 0.0 which is calculation at shutoff head on a pump
            If Double.IsNaN(Flow) Then Flow = 0.01

            ' Zero flow uses the absolute change so the test never divides by zero.
            If Flow = 0.0 Then
                ShutoffPressure = Abs(Flow - FlowOld)
            Else
                ' This is the relative change, and the loop stops below 0.001. Example: 10 to
                ' 10.005 gives 0.0005.
                ShutoffPressure = Abs((Flow - FlowOld) / Flow)
            End If

        Loop
        If Iterations > MaxIterations Then WriteLog() : FindPumpFlowForGivenDP = FlowGuess : ErrFlag = True : Exit Function
        FindPumpFlowForGivenDP = CType(Flow, Single)

    End Function


    ''' <summary>
    ''' True when every checked pump in chklst_PvSMultiplePumps uses test data with a nonzero
    ''' CurrentConfig. For two or more pumps, each one must also match the one before it in
    ''' efficiency data at the average upstream flow. No checked pumps gives False.
    ''' </summary>
    Private Function CheckEfficiencyCurvesIdentical() As Boolean
        ' special use for this form only, check if efficiency curves of checked small pumps are the same for all
        Dim NPumps, arrayindex As Integer
        Dim JIndexArray() As Integer
        Dim PipeIndex As Integer
        Dim ListIndex As Integer
        Dim i As Integer
        NPumps = chklst_PvSMultiplePumps.CheckedItems.Count
        Select Case NPumps

            Case 0
                CheckEfficiencyCurvesIdentical = False
            Case 1
                ' For one pump only the data type is checked. The array is filled from entry 0
                ' here, unlike the branch below.
                ReDim JIndexArray(NPumps)
                arrayindex = 0
                With chklst_PvSMultiplePumps
                    For ListIndex = 0 To .Items.Count - 1
                        ' want to check values only if the box is checked
                        If .GetItemChecked(ListIndex) = True Then
                            JIndexArray(arrayindex) = JctIndexFromTag(.Items(ListIndex).Value)
                            If JctObj(JIndexArray(arrayindex)).JPump.PumpType <> PumpTypeEnum.PumpTypeCurve Or _
                                JctObj(JIndexArray(arrayindex)).JPump.CurrentConfig = 0 Then
                                CheckEfficiencyCurvesIdentical = False
                                Exit Function
                            Else
                                arrayindex += 1
                            End If
                        End If
                    Next ListIndex
                End With
                CheckEfficiencyCurvesIdentical = True
            Case Else
                ' verify that the efficiency curves are close enough
                ReDim JIndexArray(NPumps)
                arrayindex = 0
                With chklst_PvSMultiplePumps
                    For ListIndex = 0 To .Items.Count - 1
                        ' want to check values only if the box is checked
                        If .GetItemChecked(ListIndex) = True Then
                            arrayindex += 1
                            JIndexArray(arrayindex) = JctIndexFromTag(.Items(ListIndex).Value)
                            ' fatal error in logic
                            If JIndexArray(arrayindex) = 0 Then
                                CheckEfficiencyCurvesIdentical = False
                                Exit Function
                            End If
                            If JctObj(JIndexArray(arrayindex)).JPump.PumpType <> PumpTypeEnum.PumpTypeCurve Or _
                                JctObj(JIndexArray(arrayindex)).JPump.CurrentConfig = 0 Then
                                CheckEfficiencyCurvesIdentical = False
                                Exit Function
                            End If
                        End If
                    Next ListIndex
                End With
                Dim QFromPipeSum As Double = 0
                For i = 1 To NPumps
                    PipeIndex = Abs(JctObj(JIndexArray(i)).PipeIndex(1))
                    QFromPipeSum += PipeObj(PipeIndex).OutputFlowPipe
                Next
                ' Example: upstream flows 4 and 6 give 5, the flow at which neighbouring pumps are
                ' compared.
                Dim Q_FromPipe As Double = QFromPipeSum / NPumps ' get average Mdot from upstream pipes
                CheckEfficiencyCurvesIdentical = True
                ' Each pump is compared with the one before it in list order, and the first
                ' mismatch gives False.
                For i = 2 To NPumps
                    If PumpConfigurationEfficiencyDataAreSame(JIndexArray(i), JIndexArray(i - 1), Q_FromPipe, 12) = False Then
                        CheckEfficiencyCurvesIdentical = False
                        Exit For
                    End If
                Next i
        End Select
    End Function

    ''' <summary>
    ''' True when the selected pump, or every checked pump, uses test data with a nonzero
    ''' CurrentConfig. Curve type 3 and an empty selection return False, the Boolean default.
    ''' </summary>
    Private Function PumpCurvesExist() As Boolean
        Dim NPumps, ArrayIndex, jindex As Integer
        Dim JIndexArray() As Integer
        Select Case cmb_PvSCurveType.SelectedIndex
            Case 0
                If lst_PvSSinglePumps.SelectedIndex < 0 Then
                    PumpCurvesExist = False
                Else
                    NPumps = 1
                    ReDim JIndexArray(NPumps)
                    With lst_PvSSinglePumps
                        JIndexArray(1) = JctIndexFromTag(.Items(.SelectedIndex).Value)
                    End With
                    If JctObj(JIndexArray(1)).JPump.PumpType <> PumpTypeEnum.PumpTypeCurve Or _
                        JctObj(JIndexArray(1)).JPump.CurrentConfig = 0 Then
                        PumpCurvesExist = False
                    Else
                        PumpCurvesExist = True
                    End If
                End If
            Case 1, 2

                NPumps = chklst_PvSMultiplePumps.CheckedItems.Count
                If NPumps = 0 Then
                    PumpCurvesExist = False
                    Exit Function
                Else
                    ' Set True first; any checked pump without test data turns it back to False.
                    PumpCurvesExist = True
                End If
                ReDim JIndexArray(NPumps)
                ArrayIndex = 0
                With chklst_PvSMultiplePumps
                    For jindex = 0 To .Items.Count - 1
                        ' want to check values only if the box is checked
                        If .GetItemChecked(jindex) = True Then
                            ArrayIndex = ArrayIndex + 1
                            JIndexArray(ArrayIndex) = JctIndexFromTag(.Items(jindex).Value)

                            If JctObj(JIndexArray(ArrayIndex)).JPump.PumpType <> PumpTypeEnum.PumpTypeCurve Or _
                                JctObj(JIndexArray(ArrayIndex)).JPump.CurrentConfig = 0 Then
                                PumpCurvesExist = False
                                Exit Function
                            End If
                        End If
                    Next jindex
                End With
            Case 3
        End Select
    End Function

    ''' <summary>
    ''' Tabs are addressed by position, so these indexes follow the page order of tab_Specs.
    ''' Reordering pages changes which ones are hidden.
    ''' </summary>
    Private Sub ArrangeForm()
        tab_Specs.TabPages.Item(2).PageVisible = False
        tab_Specs.TabPages.Item(3).PageVisible = False
        tab_Specs.TabPages.Item(9).PageVisible = False
        ' Tab 7 shows only when XTSEnabled.
        If XTSEnabled Then tab_Specs.TabPages.Item(7).PageVisible = True Else tab_Specs.TabPages.Item(7).PageVisible = False
        tab_Specs.TabPages.Item(5).PageVisible = False
        tab_Specs.TabPages.Item(8).PageVisible = False
        tab_Specs.TabPages.Item(0).Text = "  &Compressor/Fan vs. System Curve  "


        If ShowSolutionsGraph = False Then
            tab_Specs.TabPages.Item(6).PageVisible = False
        Else

        End If
    End Sub

    Private Sub TVW_TransientPipeSelect_NodeMouseDoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TVW_TransientPipeSelect.NodeMouseDoubleClick
        BTN_AddPipe_Click(btn_TransientPipeSelectAddPipe, New System.EventArgs())
    End Sub


    Private Sub TVW_TransientPipeSelect_AfterSelect(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles TVW_TransientPipeSelect.AfterSelect
        lst_TransientPipeSections.SelectedIndex = -1
        ' Every node Tag must be a string of at least two characters, because Substring(0, 2)
        ' throws on a shorter one.
        If eventArgs.Node.Tag.Substring(0, 2) = "px" Then
            btn_TransientPipeSelectAddPipe.Enabled = False
        ElseIf eventArgs.Node.Tag.Substring(0, 2) = "po" And eventArgs.Node.Tag.Length <= 6 Then
            btn_TransientPipeSelectAddPipe.Enabled = False
        Else
            btn_TransientPipeSelectAddPipe.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the pump list for the chosen curve type. Type 0 uses the single pump list, types 1
    ''' and 2 use the checked list of several pumps, and type 3 lists pump/junction pairs. Every
    ''' optional control is hidden first and re-shown for the chosen type.
    ''' </summary>
    Private Sub cmb_PvSCurveType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_PvSCurveType.SelectedIndexChanged
        Dim i As Integer

        UpdatePumpListBox()

        cmb_PVSFlowType.Visible = False ' hidden in favor of label seen below
        cmb_PVSFlowType.SelectedIndex = 1
        ' Called directly because setting SelectedIndex to the value it already has raises no
        ' SelectedIndexChanged.
        cmb_PVSFlowType_SelectedIndexChanged(Nothing, Nothing)
        lbl_PvSFlowType.Visible = True
        lbl_PvSFlowType.Text = "Mass Flow Rate Units:"
        cmb_PvSXUnits.Dock = DockStyle.Fill

        cmb_PvSPressureType.Visible = False
        cmb_PvSPressureType.SelectedIndex = 1
        lbl_PvSPressureType.Visible = True
        lbl_PvSPressureType.Text = "Pressure Units:"
        cmb_PvSYUnits.Dock = DockStyle.Fill


        lbl_PvSShowIndividualPumpCurves.Visible = False
        chk_PvSShowIndividualPumpCurves.Visible = False
        lbl_PvSGenerationMethod.Visible = False
        cmb_PvSGenerationMethod.Visible = False

        chk_PvSShowCompositePumpCurves.Visible = False
        chk_PvSShowCompositeEfficiencyCurve.Visible = False
        lbl_PvSShowCompositeEfficiencyCurve.Visible = False

        If cmb_PvSCurveType.SelectedIndex = 1 Then

            lbl_PvSGenerationMethod.Visible = True
            cmb_PvSGenerationMethod.Visible = True
            cmb_PvSGenerationMethod.Enabled = True
            lst_PvSSinglePumps.Visible = False
            btn_PvSSelectAllControlValves.Enabled = True
            cmb_PvSGenerationMethod.SelectedIndex = 0

            With chklst_PvSMultiplePumps
                .Visible = True
                .BindStart()
                For i = 1 To NumPumpsWithFlow
                    ' Types 0 to 2 list only pumps whose DownstreamJctForTakeoffCalcs is -1; type
                    ' 3 takes only those above 0.
                    If PumpData(i).DownstreamJctForTakeoffCalcs = -1 Then .RENVEVIAListAdd _
                        (PumpData(i).ListString, CInt((PumpData(i).Number)))
                Next
                .BindEnd()
                .SelectedItems.Clear()
                .SelectedIndex = -1
            End With

            DirtySet = True

        End If

        If cmb_PvSCurveType.SelectedIndex = 2 Then

            cmb_PvSGenerationMethod.Enabled = False
            lst_PvSSinglePumps.Visible = False
            btn_PvSSelectAllControlValves.Enabled = True
            cmb_PvSGenerationMethod.SelectedIndex = 0

            chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Unchecked
            chk_PvSShowIndividualPumpCurvesEnabled(False)

            chk_PvSShowCompositePumpCurves.CheckState = CheckState.Unchecked
            chk_PvSShowCompositePumpCurvesEnabled(False)

            chk_PvSShowCompositeEfficiencyCurveEnabled(EfficiencyCurveExists)
            ' Disabling also unchecks, so no checked state is left on a control that can't be
            ' changed.
            If chk_PvSShowCompositeEfficiencyCurve.Enabled = False Then chk_PvSShowCompositeEfficiencyCurve.CheckState = CheckState.Unchecked

            With chklst_PvSMultiplePumps
                .Visible = True
                .BindStart()

                For i = 1 To NumPumpsWithFlow
                    If PumpData(i).DownstreamJctForTakeoffCalcs = -1 Then .RENVEVIAListAdd _
                        (PumpData(i).ListString, CInt((PumpData(i).Number)))
                Next

                .BindEnd()
                .SelectedItems.Clear()
                .SelectedIndex = -1
            End With

            DirtySet = True

        End If

        If cmb_PvSCurveType.SelectedIndex = 0 _
          Or cmb_PvSCurveType.SelectedIndex = 3 Then

            cmb_PvSGenerationMethod.Enabled = False
            chklst_PvSMultiplePumps.Visible = False

            If cmb_PvSCurveType.SelectedIndex = 0 Then

                With lst_PvSSinglePumps
                    .Visible = True
                    .BindStart()
                    For i = 1 To NumPumpsWithFlow
                        If PumpData(i).DownstreamJctForTakeoffCalcs = -1 Then .RENVEVIAListAdd _
                            (PumpData(i).ListString, CInt((PumpData(i).Number)))
                    Next
                    .BindEnd()
                    .SelectedItems.Clear()
                    .SelectedIndex = -1
                    ' Selects the first entry when there is one, so a pump is chosen by default.
                    If .Items.Count > 0 Then .SelectedIndex = 0
                End With

                DirtySet = True

            Else

                With lst_PvSSinglePumps
                    .Visible = True
                    .BindStart()

                    For i = 1 To NumPumpsWithFlow
                        ' Each entry shows the pump and the junction from
                        ' DownstreamJctForTakeoffCalcs joined by "/", and it carries the pump
                        ' number.
                        If PumpData(i).DownstreamJctForTakeoffCalcs > 0 Then
                            Dim UpstreamJct As Integer = JctIndexFromTag _
                                (PumpData(i).DownstreamJctForTakeoffCalcs)

                            .RENVEVIAListAdd _
                                (JctObj(JctIndexFromTag(PumpData(i).Number)).NumberAndName(True, 1, False) _
                                 & "/" & JctObj(UpstreamJct).NumberAndName(True, 1, False), CInt(PumpData(i).Number))
                        End If
                    Next

                    .BindEnd()
                    .SelectedItems.Clear()
                    .SelectedIndex = -1
                    If .Items.Count > 0 Then .SelectedIndex = 0
                End With

                DirtySet = True

            End If
        End If

        tl_PvS.Height = tl_PvS.Height - 1

        If cmb_PvSCurveType.SelectedIndex = 0 _
          Or cmb_PvSCurveType.SelectedIndex = 3 Then

            pnl_PVSPumpsListCommands.Visible = False
        Else
            pnl_PVSPumpsListCommands.Visible = True
        End If

        ' Validation runs after all the visibility and selection changes above.
        ValidateMe()

    End Sub

End Class
