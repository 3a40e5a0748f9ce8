' Runs post-solution checks and helpers for the solver over the global 1-based PipeObj, JctObj and
' SolverLegObj arrays. The pressure-limit check compares each pipe's solved end pressures with the
' user limits and posts one message per limit that lists the offending pipes. A nomograph lookup
' turns pipe diameter, particle size and particle SG into a solids velocity by chaining table
' interpolations with straight-line constructions. A junction helper nets the signed leg flows.
' The isolated-reference routine walks legs through runs of bad pipes, sets their pressures from a
' reference, and repeats whole passes until a pass sets nothing, then reports conflicting
' stagnant-region pressures in a dialog and through SolverError.
Option Strict Off
Option Explicit On
Imports System.Math
Imports DevExpress.XtraEditors
Partial Module SolveMod

    ''' <summary>
    ''' Reads solved pipe-end pressures, so it needs a finished solution. A pipe is reported once
    ''' per limit however many ends or pressure kinds cross that limit.
    ''' </summary>
    Private Sub CheckPressureLimits()

        Dim PipeIndex As Integer
        Dim PipeEnd As Integer
        ' Pipe numbers are held as text so they can be sorted numerically and then prefixed with
        ' "P" for the message.
        Dim MaxPresProblemPipeList As New List(Of String)
        Dim MinPresProblemPipeList As New List(Of String)
        Dim MaxPresLimitExceeded As Boolean
        Dim MinPresLimitExceeded As Boolean

        ' The check runs only when heat transfer is modeled.
        If Not IsHeatTransferModeled() Then Exit Sub
        ' Both limits below -9999 count as unset, so there is nothing to check.
        If (SolutionData.MaxPressureLimit < -9999 And SolutionData.MinPressureLimit < -9999) Then Exit Sub

        For PipeIndex = 1 To MaxPipeIndex
            MaxPresLimitExceeded = False
            MinPresLimitExceeded = False
            With PipeObj(PipeIndex)
                ' Bad pipes have no usable output pressures and are never reported.
                If PipeObj(PipeIndex).SolutionStatus = SolutionStatusEnum.PipeIsBad Then Continue For
                ' By default both ends are checked, so the loop runs from end 1 to end 2.
                Dim StartingEnd As Integer = 1
                Dim EndingEnd As Integer = 2
                ' With BeforeSecondJctSolved only end 2 is checked (loop 2 To 2).
                If PipeObj(PipeIndex).SolutionStatus = SolutionStatusEnum.BeforeSecondJctSolved Then StartingEnd = 2
                ' With SecondJctSolved only end 1 is checked (loop 1 To 1).
                If PipeObj(PipeIndex).SolutionStatus = SolutionStatusEnum.SecondJctSolved Then EndingEnd = 1
                For PipeEnd = StartingEnd To EndingEnd
                    ' A pressure near the limit counts as reaching it, which gives the "at or
                    ' above" meaning of the message. The same rule applies to stagnation and
                    ' static pressure and to both limits.
                    If CommonNumbers.NearRealNumbers(.OutputPressureStag(PipeEnd), MaxPressureLimit, 0.99999) _
                        Or .OutputPressureStag(PipeEnd) > MaxPressureLimit Then
                        MaxPresLimitExceeded = True
                    End If
                    If CommonNumbers.NearRealNumbers(.OutputPressureStag(PipeEnd), MinPressureLimit, 0.99999) _
                        Or .OutputPressureStag(PipeEnd) < MinPressureLimit Then
                        MinPresLimitExceeded = True
                    End If

                    ' A static pressure of exactly zero is treated as not yet computed, so it is
                    ' derived and written back into the pipe's output before it is compared.
                    If .OutputPressureStatic(PipeEnd) = 0 Then
                        .OutputPressureStatic(PipeEnd) = PressureStaticInPipe(PipeIndex, PipeEnd)
                    End If
                    If CommonNumbers.NearRealNumbers(.OutputPressureStatic(PipeEnd), MaxPressureLimit, 0.99999) _
                        Or .OutputPressureStatic(PipeEnd) > MaxPressureLimit Then
                        MaxPresLimitExceeded = True
                    End If
                    If CommonNumbers.NearRealNumbers(.OutputPressureStatic(PipeEnd), MinPressureLimit, 0.99999) _
                        Or .OutputPressureStatic(PipeEnd) < MinPressureLimit Then
                        MinPresLimitExceeded = True
                    End If
                Next PipeEnd

                ' Flags are reset for each pipe, so one pipe adds at most one entry to each list.
                If MaxPresLimitExceeded Then MaxPresProblemPipeList.Add(CStr(.Number))
                If MinPresLimitExceeded Then MinPresProblemPipeList.Add(CStr(.Number))

            End With
        Next PipeIndex

        If MaxPresProblemPipeList.Count > 0 Then
            ' Sorting must happen before the "P" prefix is added, because CInt would fail on "P3".
            ' A numeric compare puts "10" after "9", where a text sort would not.
            MaxPresProblemPipeList.Sort(Function(p1, p2) CInt(p1).CompareTo(CInt(p2)))
            For i As Integer = 0 To MaxPresProblemPipeList.Count - 1
                MaxPresProblemPipeList(i) = "P" & MaxPresProblemPipeList(i)
            Next i
            Dim infoList As New List(Of String)
            ' The whole list goes in as a single info string, for example "P2, P9, P10".
            infoList.Add(String.Join(", ", MaxPresProblemPipeList))
            MessageManager.addMessage(MessageMgr.messageTypeEnum.PipePresAtOrAboveUserMaxPres, infoList, -1, False)
        End If
        ' Same reporting steps as above, for the minimum limit.
        If MinPresProblemPipeList.Count > 0 Then
            MinPresProblemPipeList.Sort(Function(p1, p2) CInt(p1).CompareTo(CInt(p2)))
            For i As Integer = 0 To MinPresProblemPipeList.Count - 1
                MinPresProblemPipeList(i) = "P" & MinPresProblemPipeList(i)
            Next i
            Dim infoList As New List(Of String)
            infoList.Add(String.Join(", ", MinPresProblemPipeList))
            MessageManager.addMessage(MessageMgr.messageTypeEnum.PipePresAtOrBelowUserMinPres, infoList, -1, False)
        End If
    End Sub

    ''' <summary>
    ''' Debug dump of every solver leg. SendToGenDebugFile chooses the general debug file over the
    ''' Debug output window.
    ''' </summary>
    Friend Sub dbgPrintLegObjList( ByVal SendToGenDebugFile As Boolean )
        Dim LegIndex As Integer
        Dim DebugStr As String

        For LegIndex = 1 To NumSolverLegObjs
            DebugStr = "==== Leg #" & ToSTR(LegIndex) & " ===="
            If SendToGenDebugFile Then
                WriteDebugLineToFile(DebugStr, 0, "", 8, 0, False)
            Else
                Debug.Print(DebugStr)
            End If
            ' Each leg writes its own details after its header line, to the same destination.
            SolverLegObj(LegIndex).dbgPrintObjList(SendToGenDebugFile)
        Next LegIndex
    End Sub

    ' Given the pipe diameter, particle size and particle SG find the user defined MV directly
    Friend Function GetVSMFromNomograph(ByVal LocalPipeDiaMeters As Single, ByVal LocalParticleSize As Single, ByVal LocalParticleSG As Single) As Single

        ' nomograph data

        Dim NDDF As Single ' Index found in the data arrays
        Dim NDVTempV As Single ' Index just before NDDF
        Dim NDRefLine As Single ' Nomograph position of the reference line
        Dim NDpointD As Single ' Nomograph position of the pipe diameter
        Dim NDpointP4, NDpointD5 As Single ' Nomograph positions of the particle size
        Dim NDVTempPA As Single ' Slope between nomograph points
        Dim NDpointP2 As Single ' Nomograph position of the 3027 micron line
        Dim NDVTempP As Single ' Nomograph position on the 3027 micron line
        Dim NDVS As Single ' Solids velocity for a particle SG of 2.65
        Dim NDJYS, NDJYI As Single ' Nomograph positions of the particle SG
        Dim NDJG As Single ' Nomograph position of the 3027 micron line
        Dim NDJVS As Single ' Nomograph position corrected for the particle SG
        Dim NDFinalVS As Single ' Solids velocity returned

        ' Each table is dimensioned to its count and filled from index 1, so index 0 is never
        ' read.
        Const NDDataValCount As Integer = 36    'size
        Const NDDataValCount1 As Integer = 33   'size
        Const NDDataValCount2 As Integer = 20   'size
        Const NDDataValCount3 As Integer = 32   'size

        Dim NDVDATA(NDDataValCount) As Single ' Pipe diameters in meters
        Dim NDPADATA(NDDataValCount) As Integer ' Nomograph positions for the pipe diameters
        Dim NDVDATA1(NDDataValCount1) As Single ' Particle sizes
        Dim NDPADATA1(NDDataValCount1) As Integer ' Nomograph positions for the particle sizes, first scale
        Dim NDPADATA2(NDDataValCount1) As Integer ' Nomograph positions for the particle sizes, second scale
        Dim NDVDATA2(NDDataValCount2) As Single ' Solids velocity values
        Dim NDPADATA4(NDDataValCount2) As Integer ' Nomograph positions of the velocities on the 3027 micron line
        Dim NDVDATA3(NDDataValCount3) As Single ' Particle SG values
        Dim NDPADATA3(NDDataValCount3) As Integer ' Nomograph positions for the particle SG, first scale
        Dim NDPADATA5(NDDataValCount3) As Integer ' Nomograph positions for the particle SG, second scale
        Dim NDPADATA6(NDDataValCount2) As Integer ' Nomograph positions of the velocities corrected for the particle SG

        ' A non-positive input returns 0 before any table is built or searched.
        If LocalPipeDiaMeters <= 0 Or LocalParticleSize <= 0 Or LocalParticleSG <= 0 Then Return 0

        '    ND Data value representing points on nomograph from Index
        NDVDATA(1) = 0.1! : NDVDATA(2) = 0.11! : NDVDATA(3) = 0.12! : NDVDATA(4) = 0.13! : NDVDATA(5) = 0.14! : NDVDATA(6) = 0.15! : NDVDATA(7) = 0.16! : NDVDATA(8) = 0.17! : NDVDATA(9) = 0.18! : NDVDATA(10) = 0.19! : NDVDATA(11) = 0.2!
        NDVDATA(12) = 0.21! : NDVDATA(13) = 0.22! : NDVDATA(14) = 0.23! : NDVDATA(15) = 0.24! : NDVDATA(16) = 0.25! : NDVDATA(17) = 0.26! : NDVDATA(18) = 0.27! : NDVDATA(19) = 0.28! : NDVDATA(AutoDetectCount) = 0.29! : NDVDATA(21) = 0.3!
        NDVDATA(22) = 0.32! : NDVDATA(23) = 0.34! : NDVDATA(24) = 0.36! : NDVDATA(25) = 0.38! : NDVDATA(26) = 0.4! : NDVDATA(27) = 0.42! : NDVDATA(28) = 0.44! : NDVDATA(29) = 0.46! : NDVDATA(30) = 0.48! : NDVDATA(31) = 0.5!
        NDVDATA(32) = 0.6! : NDVDATA(33) = 0.7! : NDVDATA(34) = 0.8! : NDVDATA(35) = 0.9! : NDVDATA(36) = 1

        ' Diameter positions rise with diameter (0.1 m at 298 up to 1 m at 4119). They are
        ' positions along the reference line at horizontal position 326.
        NDPADATA(1) = 298 : NDPADATA(2) = 570 : NDPADATA(3) = 836 : NDPADATA(4) = 1066 : NDPADATA(5) = 1270 : NDPADATA(6) = 1476 : NDPADATA(7) = 1608 : NDPADATA(8) = 1750 : NDPADATA(9) = 1880 : NDPADATA(10) = 2004
        NDPADATA(11) = 2110 : NDPADATA(12) = 2212 : NDPADATA(13) = 2304 : NDPADATA(14) = 2386 : NDPADATA(15) = 2466 : NDPADATA(16) = 2540 : NDPADATA(17) = 2608 : NDPADATA(18) = 2674 : NDPADATA(19) = 2734 : NDPADATA(AutoDetectCount) = 2792
        NDPADATA(21) = 2848 : NDPADATA(22) = 2940 : NDPADATA(23) = 3028 : NDPADATA(24) = 3114 : NDPADATA(25) = 3182 : NDPADATA(26) = 3254 : NDPADATA(27) = 3312 : NDPADATA(28) = 3370 : NDPADATA(29) = 3424 : NDPADATA(30) = 3468
        NDPADATA(31) = 3516 : NDPADATA(32) = 3704 : NDPADATA(33) = 3848 : NDPADATA(34) = 3958 : NDPADATA(35) = 4044 : NDPADATA(36) = 4119

        ' Particle sizes rise from 0.15 to 30. Each size has a horizontal position (NDPADATA1) and
        ' a vertical position (NDPADATA2), so the size scale is a curve rather than a straight
        ' line.
        NDVDATA1(1) = 0.15! : NDVDATA1(2) = 0.18! : NDVDATA1(3) = 0.2! : NDVDATA1(4) = 0.25! : NDVDATA1(5) = 0.3! : NDVDATA1(6) = 0.35! : NDVDATA1(7) = 0.4! : NDVDATA1(8) = 0.45! : NDVDATA1(9) = 0.5! : NDVDATA1(10) = 0.55! : NDVDATA1(11) = 0.6!
        NDVDATA1(12) = 0.65! : NDVDATA1(13) = 0.7! : NDVDATA1(14) = 0.75! : NDVDATA1(15) = 0.8! : NDVDATA1(16) = 0.85! : NDVDATA1(17) = 0.9! : NDVDATA1(18) = 0.95! : NDVDATA1(19) = 1! : NDVDATA1(AutoDetectCount) = 1.5!
        NDVDATA1(21) = 2! : NDVDATA1(22) = 2.5! : NDVDATA1(23) = 3! : NDVDATA1(24) = 3.5! : NDVDATA1(25) = 4! : NDVDATA1(26) = 4.5! : NDVDATA1(27) = 5! : NDVDATA1(28) = 7.5! : NDVDATA1(29) = 10! : NDVDATA1(30) = 15!
        NDVDATA1(31) = 20! : NDVDATA1(32) = 25! : NDVDATA1(33) = 30!

        NDPADATA1(1) = 2350 : NDPADATA1(2) = 2333 : NDPADATA1(3) = 2316 : NDPADATA1(4) = 2284 : NDPADATA1(5) = 2255 : NDPADATA1(6) = 2236 : NDPADATA1(7) = 2216 : NDPADATA1(8) = 2200 : NDPADATA1(9) = 2183 : NDPADATA1(10) = 2167 : NDPADATA1(11) = 2156
        NDPADATA1(12) = 2144 : NDPADATA1(13) = 2133 : NDPADATA1(14) = 2124 : NDPADATA1(15) = 2114 : NDPADATA1(16) = 2105 : NDPADATA1(17) = 2096 : NDPADATA1(18) = 2084 : NDPADATA1(19) = 2069 : NDPADATA1(AutoDetectCount) = 2013
        NDPADATA1(21) = 1966 : NDPADATA1(22) = 1936 : NDPADATA1(23) = 1903 : NDPADATA1(24) = 1878 : NDPADATA1(25) = 1854 : NDPADATA1(26) = 1835 : NDPADATA1(27) = 1817 : NDPADATA1(28) = 1739 : NDPADATA1(29) = 1676 : NDPADATA1(30) = 1601
        NDPADATA1(31) = 1545 : NDPADATA1(32) = 1494 : NDPADATA1(33) = 1450

        ' Vertical positions fall to 1590 near size 0.5 and then rise again. The point is used
        ' only as a pair with NDPADATA1.
        NDPADATA2(1) = 2308 : NDPADATA2(2) = 2022 : NDPADATA2(3) = 1906 : NDPADATA2(4) = 1734 : NDPADATA2(5) = 1650 : NDPADATA2(6) = 1615 : NDPADATA2(7) = 1598 : NDPADATA2(8) = 1592 : NDPADATA2(9) = 1590 : NDPADATA2(10) = 1595 : NDPADATA2(11) = 1604
        NDPADATA2(12) = 1616 : NDPADATA2(13) = 1627 : NDPADATA2(14) = 1638 : NDPADATA2(15) = 1651 : NDPADATA2(16) = 1665 : NDPADATA2(17) = 1677 : NDPADATA2(18) = 1694 : NDPADATA2(19) = 1716 : NDPADATA2(AutoDetectCount) = 1810
        NDPADATA2(21) = 1889 : NDPADATA2(22) = 1936 : NDPADATA2(23) = 1990 : NDPADATA2(24) = 2033 : NDPADATA2(25) = 2072 : NDPADATA2(26) = 2105 : NDPADATA2(27) = 2134 : NDPADATA2(28) = 2262 : NDPADATA2(29) = 2366 : NDPADATA2(30) = 2489
        NDPADATA2(31) = 2584 : NDPADATA2(32) = 2666 : NDPADATA2(33) = 2739

        ' Velocities fall from 10 to 1.1 as their positions in NDPADATA4 rise, so a higher
        ' position on the 3027 line means a lower velocity.
        NDVDATA2(1) = 10! : NDVDATA2(2) = 9! : NDVDATA2(3) = 8! : NDVDATA2(4) = 7! : NDVDATA2(5) = 6! : NDVDATA2(6) = 5! : NDVDATA2(7) = 4! : NDVDATA2(8) = 3.5! : NDVDATA2(9) = 3! : NDVDATA2(10) = 2.5! : NDVDATA2(11) = 2!
        NDVDATA2(12) = 1.9! : NDVDATA2(13) = 1.8! : NDVDATA2(14) = 1.7! : NDVDATA2(15) = 1.6! : NDVDATA2(16) = 1.5! : NDVDATA2(17) = 1.4! : NDVDATA2(18) = 1.3! : NDVDATA2(19) = 1.2! : NDVDATA2(AutoDetectCount) = 1.1!

        NDPADATA4(1) = 298 : NDPADATA4(2) = 342 : NDPADATA4(3) = 400 : NDPADATA4(4) = 482 : NDPADATA4(5) = 588 : NDPADATA4(6) = 738 : NDPADATA4(7) = 962 : NDPADATA4(8) = 1130 : NDPADATA4(9) = 1342 : NDPADATA4(10) = 1644
        NDPADATA4(11) = 2094 : NDPADATA4(12) = 2214 : NDPADATA4(13) = 2344 : NDPADATA4(14) = 2492 : NDPADATA4(15) = 2658 : NDPADATA4(16) = 2848 : NDPADATA4(17) = 3060 : NDPADATA4(18) = 3312 : NDPADATA4(19) = 3602 : NDPADATA4(AutoDetectCount) = 3944

        ' SG values 1.1 to 20. Entry 18 is 2.65, the SG the uncorrected scale is drawn for;
        ' NDPADATA3 gives horizontal and NDPADATA5 vertical positions.
        NDVDATA3(1) = 1.1! : NDVDATA3(2) = 1.15! : NDVDATA3(3) = 1.2! : NDVDATA3(4) = 1.25! : NDVDATA3(5) = 1.3! : NDVDATA3(6) = 1.4! : NDVDATA3(7) = 1.5! : NDVDATA3(8) = 1.6! : NDVDATA3(9) = 1.7! : NDVDATA3(10) = 1.8! : NDVDATA3(11) = 1.9!
        NDVDATA3(12) = 2! : NDVDATA3(13) = 2.1! : NDVDATA3(14) = 2.2! : NDVDATA3(15) = 2.3! : NDVDATA3(16) = 2.4! : NDVDATA3(17) = 2.5! : NDVDATA3(18) = 2.65! : NDVDATA3(19) = 2.8! : NDVDATA3(AutoDetectCount) = 3!
        NDVDATA3(21) = 3.5! : NDVDATA3(22) = 4! : NDVDATA3(23) = 4.5! : NDVDATA3(24) = 5! : NDVDATA3(25) = 6! : NDVDATA3(26) = 7! : NDVDATA3(27) = 8! : NDVDATA3(28) = 9! : NDVDATA3(29) = 10! : NDVDATA3(30) = 12!
        NDVDATA3(31) = 16! : NDVDATA3(32) = 20!

        NDPADATA3(1) = 804 : NDPADATA3(2) = 884 : NDPADATA3(3) = 982 : NDPADATA3(4) = 1032 : NDPADATA3(5) = 1089 : NDPADATA3(6) = 1175 : NDPADATA3(7) = 1251 : NDPADATA3(8) = 1314 : NDPADATA3(9) = 1368 : NDPADATA3(10) = 1414 : NDPADATA3(11) = 1453
        NDPADATA3(12) = 1493 : NDPADATA3(13) = 1530 : NDPADATA3(14) = 1558 : NDPADATA3(15) = 1590 : NDPADATA3(16) = 1617 : NDPADATA3(17) = 1643 : NDPADATA3(18) = 1677 : NDPADATA3(19) = 1710 : NDPADATA3(AutoDetectCount) = 1750
        NDPADATA3(21) = 1828 : NDPADATA3(22) = 1899 : NDPADATA3(23) = 1954 : NDPADATA3(24) = 2001 : NDPADATA3(25) = 2077 : NDPADATA3(26) = 2139 : NDPADATA3(27) = 2187 : NDPADATA3(28) = 2232 : NDPADATA3(29) = 2269 : NDPADATA3(30) = 2324
        NDPADATA3(31) = 2411 : NDPADATA3(32) = 2470

        NDPADATA5(1) = 677 : NDPADATA5(2) = 815 : NDPADATA5(3) = 987 : NDPADATA5(4) = 1076 : NDPADATA5(5) = 1174 : NDPADATA5(6) = 1326 : NDPADATA5(7) = 1459 : NDPADATA5(8) = 1568 : NDPADATA5(9) = 1664 : NDPADATA5(10) = 1747 : NDPADATA5(11) = 1813
        NDPADATA5(12) = 1886 : NDPADATA5(13) = 1949 : NDPADATA5(14) = 1999 : NDPADATA5(15) = 2054 : NDPADATA5(16) = 2103 : NDPADATA5(17) = 2146 : NDPADATA5(18) = 2209 : NDPADATA5(19) = 2267 : NDPADATA5(AutoDetectCount) = 2338
        NDPADATA5(21) = 2476 : NDPADATA5(22) = 2597 : NDPADATA5(23) = 2692 : NDPADATA5(24) = 2774 : NDPADATA5(25) = 2906 : NDPADATA5(26) = 3014 : NDPADATA5(27) = 3099 : NDPADATA5(28) = 3178 : NDPADATA5(29) = 3242 : NDPADATA5(30) = 3341
        NDPADATA5(31) = 3493 : NDPADATA5(32) = 3600

        ' Corrected-velocity positions fall as the index rises (4119 down to 473), unlike
        ' NDPADATA4. This is why the lookup against this table is the only one that passes True.
        NDPADATA6(1) = 4119 : NDPADATA6(2) = 4075 : NDPADATA6(3) = 4017 : NDPADATA6(4) = 3935 : NDPADATA6(5) = 3829 : NDPADATA6(6) = 3679 : NDPADATA6(7) = 3455 : NDPADATA6(8) = 3287 : NDPADATA6(9) = 3075 : NDPADATA6(10) = 2773
        NDPADATA6(11) = 2323 : NDPADATA6(12) = 2203 : NDPADATA6(13) = 2073 : NDPADATA6(14) = 1925 : NDPADATA6(15) = 1759 : NDPADATA6(16) = 1569 : NDPADATA6(17) = 1357 : NDPADATA6(18) = 1105 : NDPADATA6(19) = 815 : NDPADATA6(AutoDetectCount) = 473

        ' Get the point for the pipe diameter.
        NDDF = CommonNumbers.FindIndexJustAfterSingle(LocalPipeDiaMeters, NDVDATA, NDDataValCount, False)
        ' A result of 1 is moved to 2 so the bracket (NDVTempV, NDDF) always uses valid indices;
        ' inputs at or below the first entry use the first segment.
        If NDDF = 1 Then NDDF = 2
        NDVTempV = NDDF - 1
        NDRefLine = 326.0!
        ' Vertical position of the diameter on the reference line. This is the first point of the
        ' straight-line construction.
        NDpointD = CommonNumbers.Interpolate_Y(LocalPipeDiaMeters, NDVDATA(NDVTempV), NDVDATA(NDDF), NDPADATA(NDVTempV), NDPADATA(NDDF))

        ' Get the points for the particle size.
        NDDF = CommonNumbers.FindIndexJustAfterSingle(LocalParticleSize, NDVDATA1, NDDataValCount1, False)
        If NDDF = 1 Then NDDF = 2
        NDVTempV = NDDF - 1
        ' Horizontal coordinate of the particle-size point, interpolated with the same bracket as
        ' its vertical coordinate below.
        NDpointP4 = CommonNumbers.Interpolate_Y(LocalParticleSize, NDVDATA1(NDVTempV), NDVDATA1(NDDF), NDPADATA1(NDVTempV), NDPADATA1(NDDF))
        NDpointD5 = CommonNumbers.Interpolate_Y(LocalParticleSize, NDVDATA1(NDVTempV), NDVDATA1(NDDF), NDPADATA2(NDVTempV), NDPADATA2(NDDF))

        ' Slope of the line from (326, NDpointD) through the particle-size point (NDpointP4,
        ' NDpointD5). For example, with NDpointD = 434, P4 = 2316 and D5 = 1906, the slope is 1472
        ' / 1990 ≈ 0.740.
        NDVTempPA = (NDpointD5 - NDpointD) / (NDpointP4 - NDRefLine)

        NDpointP2 = 3027.0!                                     'This is the only constant value, although this could be changed to allow for different values in the future.
        ' Extends that line to horizontal position 3027. With the numbers above: 0.740 × 2701 +
        ' 434 ≈ 2432, which lies between NDPADATA4(13) = 2344 and NDPADATA4(14) = 2492, so the
        ' velocity falls between 1.8 and 1.7.
        NDVTempP = NDVTempPA * (NDpointP2 - NDRefLine) + NDpointD

        NDDF = CommonNumbers.FindIndexJustAfterInteger(NDVTempP, NDPADATA4, NDDataValCount2, False)
        If NDDF = 1 Then NDDF = 2
        NDVTempV = NDDF - 1
        ' Here the roles are swapped: positions are the x values and velocities the y values.
        NDVS = CommonNumbers.Interpolate_Y(NDVTempP, NDPADATA4(NDVTempV), NDPADATA4(NDDF), NDVDATA2(NDVTempV), NDVDATA2(NDDF))

        ' The nomograph is drawn for a particle SG of 2.65
        If CommonNumbers.NearRealNumbers(LocalParticleSG, 2.65, 0.99999) Then
            ' At SG 2.65 the velocity read from the 3027 line is final, so no second construction
            ' is needed.
            NDFinalVS = NDVS
        Else
            'interpolation for the particle SG
            NDDF = CommonNumbers.FindIndexJustAfterSingle(LocalParticleSG, NDVDATA3, NDDataValCount3, False)
            If NDDF = 1 Then NDDF = 2
            NDVTempV = NDDF - 1
            ' Horizontal coordinate of the SG point; the next line gives its vertical coordinate
            ' from the second scale.
            NDJYS = CommonNumbers.Interpolate_Y(LocalParticleSG, NDVDATA3(NDVTempV), NDVDATA3(NDDF), NDPADATA3(NDVTempV), NDPADATA3(NDDF))
            NDJYI = CommonNumbers.Interpolate_Y(LocalParticleSG, NDVDATA3(NDVTempV), NDVDATA3(NDDF), NDPADATA5(NDVTempV), NDPADATA5(NDDF))

            ' Second construction: the line from (326, NDVTempP) through the SG point (NDJYS,
            ' NDJYI). 326 is the same reference position as NDRefLine.
            NDVTempPA = (NDJYI - NDVTempP) / (NDJYS - 326)

            NDJG = 3027.0!
            ' Extends the corrected line to horizontal position 3027 to get the SG-corrected
            ' position.
            NDJVS = NDVTempPA * (NDJG - 326) + NDVTempP

            ' True matches the descending order of NDPADATA6. The other lookups search ascending
            ' tables and pass False.
            NDDF = CommonNumbers.FindIndexJustAfterInteger(NDJVS, NDPADATA6, NDDataValCount2, True)
            If NDDF = 1 Then NDDF = 2
            NDVTempV = NDDF - 1
            ' Uses the same velocity list NDVDATA2 as the uncorrected lookup, now indexed by
            ' corrected positions.
            NDFinalVS = CommonNumbers.Interpolate_Y(NDJVS, NDPADATA6(NDVTempV), NDPADATA6(NDDF), NDVDATA2(NDVTempV), NDVDATA2(NDDF))
        End If

        Return NDFinalVS

    End Function

    ' Routine to add the flows into a junction.
    Private Function SumFlowAtJct(ByRef JctIndex As Integer) As Single

        ' Sums flow with signs and returns the magnitude of the net. The caller learns how much
        ' flow is unbalanced at the junction, but not its direction.
        Dim TotalInFlow As Single
        Dim LegIndex As Integer
        Dim LegElement As Integer
        Dim LegObjIndex As Integer
        Dim LocalFlow As Single

        With JctObj(JctIndex)
            TotalInFlow = 0.0#
            For LegElement = 1 To .NumLegsAtJct
                ' The sign of each entry gives the leg's orientation at this junction; its
                ' magnitude is the SolverLegObj index.
                LegIndex = .LegsAtJctSigned(LegElement)
                'W - Warning; This is an integer index specific value
                LegObjIndex = Abs(LegIndex)
                With SolverLegObj(LegObjIndex)
                    ' A flow whose sign matches the entry's sign adds. For example, entry +2 with
                    ' flow 3 adds 3, and entry -7 with flow 2 subtracts 2, for a result of 1. A
                    ' zero flow has Sign 0, never matches, and subtracts nothing.
                    If Sign(LegIndex) = Sign(.FlowLeg) Then
                        TotalInFlow += Abs(.FlowLeg)
                    Else
                        TotalInFlow -= Abs(.FlowLeg)
                    End If
                End With
            Next LegElement
            ' Abs makes the result the same whichever orientation convention gives the surplus.
            Return Abs(TotalInFlow)
        End With
    End Function

    ''' <summary>
    ''' Each listed leg is walked pipe by pipe from its first junction. A run of bad pipes is
    ''' opened, and it is closed when the walk meets a good pipe, a junction flow cannot pass, a
    ''' solved adjacent junction, or the leg's last junction. If a reference is known when the run
    ''' closes, SetIsolatedPipeRunPressure fills it and a further full pass is forced. Passes stop
    ''' once a pass sets nothing.
    ''' </summary>
    Private Sub UpdateIsolatedRefPressures(ByVal NumIsolatedLegs As Integer, ByRef IsolatedLegList As Integer())
        ' This sub fills in pressures for branches that flow from an isolated
        ' pipe run junction.

        Dim IsoPipeLegFlowsTowardJct(NumSolverLegObjs) As Integer
        Dim Iso_JI As Integer
        Dim Iso_PI As Integer
        Dim LastJI As Integer
        Dim AdjJI As Integer
        Dim JctPressure As Double
        ' Positions along the current leg (1 = its first pipe) where the open run of bad pipes
        ' starts and ends. 0 means no run is open.
        Dim AtJctPipeHasFirstRefPres As Integer
        Dim AtJctPipeHasSecondRefPres As Integer
        ' Position of the pipe, or the junction step, that supplied JctPressure for the open run.
        ' 0 means no reference is known yet.
        Dim ThisLegsFirstRefPresJct As Integer
        ' 1-based position of the current pipe along the leg, incremented once per step.
        Dim Iso_NumberTimesAtJct As Integer
        Dim pointPres As Single
        Dim RefPipeIndex As Integer
        Dim RefPresLocation As Integer
        Dim RefPresListLength As Integer  'RefPresListLength = number of pipes with a duplicate pressure
        ' 1-based list of pipes whose reference pressures conflict with one already in use. It
        ' grows one slot at a time with ReDim Preserve.
        Dim RefPipeList() As Integer = Nothing
        Dim ListIndex As Integer
        Dim LegIndexPtr As Integer
        Dim DataText() As String = Nothing
        Dim HeaderOffset As Integer
        Dim FooterOffset As Integer
        Dim PipeIndex As Integer

        For LegIndexPtr = 1 To NumSolverLegObjs
            IsoPipeLegFlowsTowardJct(LegIndexPtr) = 0
        Next LegIndexPtr

        ' The duplicate list is kept across passes, and each add first checks membership, so a
        ' pipe seen on several passes is listed once.
        RefPresListLength = 0
        Dim NumberOfVariables As Integer = -1
        ' -1 forces the first pass. Each call to SetIsolatedPipeRunPressure sets it back to -1, so
        ' another pass runs.
        Do While NumberOfVariables <> 0
            NumberOfVariables = 0
            For LegIndexPtr = 1 To NumIsolatedLegs
                'W - Warning; This is an integer index specific value
                Dim LegIndex As Integer
                LegIndex = IsolatedLegList(LegIndexPtr)

                Dim FirstItem As Boolean = True

                ' The walk starts at the leg's first junction and first pipe and stops at
                ' LastJctIndex.
                Iso_JI = SolverLegObj(LegIndex).FirstJctIndex
                Iso_PI = SolverLegObj(LegIndex).PipeIndex(1)
                Iso_NumberTimesAtJct = 1
                LastJI = SolverLegObj(LegIndex).LastJctIndex
                ' A leg that starts at a bad junction with a bad first pipe opens a run at
                ' position 1 and takes its reference from that junction. A reference pressure set
                ' on that first pipe is therefore listed as a duplicate.
                If JctObj(Iso_JI).SolutionStatus = SolutionStatusEnum.JctIsBad And PipeObj(Iso_PI).SolutionStatus = SolutionStatusEnum.PipeIsBad Then
                    AtJctPipeHasFirstRefPres = 1
                    AtJctPipeHasSecondRefPres = 1
                    ThisLegsFirstRefPresJct = Iso_NumberTimesAtJct
                    RefPresLocation = FindPipeEndpoint(Iso_PI, Iso_JI)
                    If JctObj(Iso_JI).SpecificJunctionType.JctHasPipeValues Then
                        ' When the junction keeps per-pipe values, the junction pressure is
                        ' shifted by HToP times the elevation difference between the junction and
                        ' this pipe's connection.
                        JctPressure = JctObj(Iso_JI).OutputPressureStag + HToP(Iso_PI, G, True, False) * (JctObj(Iso_JI).JctElevation(1) - JctObj(Iso_JI).PipeElevationFeet(PipeObj(Iso_PI).Number))
                    Else
                        JctPressure = JctObj(Iso_JI).OutputPressureStag
                    End If
                Else
                    AtJctPipeHasFirstRefPres = 0
                    AtJctPipeHasSecondRefPres = 0
                    ThisLegsFirstRefPresJct = 0
                End If

                ' Each step handles the current pipe, then the junction at its far end, then moves
                ' on to the next pipe of the same leg.
                Do
                    ' A bad pipe opens the run if none is open and moves the run's end to this
                    ' position.
                    If GlobalDeclarations.PipeObj(Iso_PI).SolutionStatus = SolutionStatusEnum.PipeIsBad Then
                        If AtJctPipeHasFirstRefPres = 0 Then
                            AtJctPipeHasFirstRefPres = Iso_NumberTimesAtJct
                        End If
                        AtJctPipeHasSecondRefPres = Iso_NumberTimesAtJct
                        ' The pipe carries its own reference pressure. The first one in a run is
                        ' used, and any later one in the same run goes to the duplicate list.
                        If UnitsExist(PipeObj(Iso_PI).ReferencePressureUnits) Then
                            If ThisLegsFirstRefPresJct = 0 Then
                                ThisLegsFirstRefPresJct = Iso_NumberTimesAtJct
                                ' get ambient pressure in correct location
                                pointPres = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, Iso_PI, PipeObj(Iso_PI).ReferencePressureLocation, 0, 0)
                                ' Type 0 is converted through feet and offset by the elevation at
                                ' the reference location before the ambient pressure is added.
                                ' Other types are converted straight to psia.
                                If GlobalDeclarations.PipeObj(Iso_PI).ReferencePressureType = 0 Then ' Pressure Gage units
                                    With GlobalDeclarations.PipeObj(Iso_PI)
                                        Dim RefPresFt As Double
                                        RefPresFt = .ReferencePressure * Units_Mod.Convert_To_Feet(.ReferencePressureUnits)
                                        JctPressure = .HToP * (RefPresFt - .PipeElevationFeet(.ReferencePressureLocation)) + pointPres
                                    End With
                                Else  ' Pressure absolute units
                                    JctPressure = ConvertPressure(GlobalDeclarations.PipeObj(Iso_PI).ReferencePressure, GlobalDeclarations.PipeObj(Iso_PI).ReferencePressureUnits, "psia", pointPres)
                                End If
                                ' The reference location is the pipe's own reference location
                                ' rather than the endpoint at a junction.
                                RefPresLocation = GlobalDeclarations.PipeObj(Iso_PI).ReferencePressureLocation
                            Else
                                Dim ThisPipeIndex As Integer = 0
                                For ListIndex = 1 To RefPresListLength
                                    If RefPipeList(ListIndex) = Iso_PI Then ThisPipeIndex = ListIndex : Exit For
                                Next ListIndex
                                If ThisPipeIndex = 0 Then
                                    RefPresListLength = RefPresListLength + 1
                                    ReDim Preserve RefPipeList(RefPresListLength)
                                    RefPipeList(RefPresListLength) = Iso_PI
                                End If
                            End If
                        End If
                    ElseIf AtJctPipeHasFirstRefPres > 0 Then
                        ' A good pipe ends the open run. The run is filled only if a reference was
                        ' found, and is closed either way.
                        If ThisLegsFirstRefPresJct > 0 Then
                            'the pipe run pipe has a reference pressure defined
                            SetIsolatedPipeRunPressure(JctPressure, LegIndex, ThisLegsFirstRefPresJct, RefPresLocation, AtJctPipeHasFirstRefPres, AtJctPipeHasSecondRefPres)
                            NumberOfVariables = -1
                        End If
                        AtJctPipeHasFirstRefPres = 0
                        AtJctPipeHasSecondRefPres = 0
                        ThisLegsFirstRefPresJct = 0
                    End If
                    ' Far junction of the current pipe. The branches below decide whether the run
                    ' ends there.
                    AdjJI = PipeObj(Iso_PI).GetOtherJctIndex(Iso_JI)
                    ' A junction that flow cannot pass ends the run, as for an open-ended or
                    ' single-pipe leg.
                    If Not CanFlowGoThroughJct(AdjJI) Then
                        'this area handles the case of the leg being moved
                        'in the process of solving and the leg is open ended
                        'or a single pipe leg
                        If ThisLegsFirstRefPresJct > 0 Then
                            'the pipe run pipe has a reference pressure defined
                            SetIsolatedPipeRunPressure(JctPressure, LegIndex, ThisLegsFirstRefPresJct, _
                                RefPresLocation, AtJctPipeHasFirstRefPres, AtJctPipeHasSecondRefPres)
                            NumberOfVariables = -1
                        End If
                        AtJctPipeHasFirstRefPres = 0
                        AtJctPipeHasSecondRefPres = 0
                        ThisLegsFirstRefPresJct = 0
                    ElseIf AtJctPipeHasFirstRefPres > 0 Then
                        ' -1 means the adjacent junction can supply the run's pressure for this
                        ' pipe.
                        Dim HasBeenSolved As Integer  'W - Warning Integer Set to Boolean SetTo -1 (.True.)
                        HasBeenSolved = 0
                        ' A bad junction qualifies, and so does a junction whose solved side (pipe
                        ' 1 or pipe 2, by status) is the current pipe.
                        If GlobalDeclarations.JctObj(AdjJI).SolutionStatus = SolutionStatusEnum.JctIsBad Then
                            HasBeenSolved = -1
                        ElseIf GlobalDeclarations.JctObj(AdjJI).SolutionStatus = SolutionStatusEnum.BeforeSecondJctSolved And GlobalDeclarations.JctObj(AdjJI).PipeIndex(1) = Iso_PI Then
                            HasBeenSolved = -1
                        ElseIf GlobalDeclarations.JctObj(AdjJI).SolutionStatus = SolutionStatusEnum.SecondJctSolved And GlobalDeclarations.JctObj(AdjJI).PipeIndex(2) = Iso_PI Then
                            HasBeenSolved = -1
                        End If
                        If HasBeenSolved <> 0 Then
                            If ThisLegsFirstRefPresJct > 0 Then
                                Dim ThisPipeIndex As Integer = 0
                                ' A reference already held by the run now conflicts with the
                                ' junction's pressure, so the pipe at that reference position is
                                ' listed as a duplicate.
                                RefPipeIndex = SolverLegObj(LegIndex).PipeIndex(ThisLegsFirstRefPresJct)
                                For ListIndex = 1 To RefPresListLength
                                    If RefPipeList(ListIndex) = RefPipeIndex Then ThisPipeIndex = ListIndex : Exit For
                                Next ListIndex
                                If ThisPipeIndex = 0 Then
                                    RefPresListLength = RefPresListLength + 1
                                    ReDim Preserve RefPipeList(RefPresListLength)
                                    RefPipeList(RefPresListLength) = RefPipeIndex
                                End If
                            End If
                            ' From here the reference comes from the adjacent junction at the
                            ' current position.
                            ThisLegsFirstRefPresJct = Iso_NumberTimesAtJct

                            ' get press in correct location
                            RefPresLocation = FindPipeEndpoint(Iso_PI, AdjJI)
                            ' Same per-pipe elevation correction as at the leg's first junction,
                            ' applied to the adjacent junction.
                            If JctObj(AdjJI).SpecificJunctionType.JctHasPipeValues Then
                                JctPressure = JctObj(AdjJI).OutputPressureStag + HToP(Iso_PI, G, True, False) * (JctObj(AdjJI).JctElevation(1) - JctObj(AdjJI).PipeElevationFeet(PipeObj(Iso_PI).Number))
                            Else
                                JctPressure = JctObj(AdjJI).OutputPressureStag
                            End If
                            'the adjacent junctions and pipe are solved
                            'so we will set the pipe run pipe pressure
                            'based on the adjacent junction values
                            SetIsolatedPipeRunPressure(JctPressure, LegIndex, ThisLegsFirstRefPresJct, _
                                                RefPresLocation, AtJctPipeHasFirstRefPres, AtJctPipeHasSecondRefPres)
                            ' The run is filled and closed, and another pass is forced.
                            NumberOfVariables = -1
                            AtJctPipeHasFirstRefPres = 0
                            AtJctPipeHasSecondRefPres = 0
                            ThisLegsFirstRefPresJct = 0
                        End If
                    End If
                    ' The far junction becomes the near junction for the next step.
                    Iso_JI = AdjJI
                    If AdjJI <> LastJI Then
                        ' At a two-pipe junction the next pipe is simply the other one.
                        If JctObj(AdjJI).NumberOfPipes = 2 Then
                            If JctObj(AdjJI).PipeIndex(1) = Iso_PI Then
                                ' next pipe to look at is PipeIndex 2
                                Iso_PI = JctObj(AdjJI).PipeIndex(2)
                            Else
                                ' next pipe to look at is PipeIndex 1
                                Iso_PI = JctObj(AdjJI).PipeIndex(1)
                            End If
                        Else
                            ' there are many pipes at this jct
                            ' this algorithm is limited to only
                            ' pipes on this leg. Select the pipe
                            ' that connects to a pipe on the
                            ' current leg
                            Dim OtherPipeIndex As Integer
                            ' The pipe just walked is excluded, and the next pipe must belong to
                            ' the same leg.
                            OtherPipeIndex = Iso_PI
                            ' 0 stays if no such pipe is found, which ends the walk for this leg.
                            Iso_PI = 0
                            For PipeIndex = 1 To JctObj(AdjJI).NumberOfPipes
                                If JctObj(AdjJI).PipeIndex(PipeIndex) <> OtherPipeIndex Then
                                    If PipeObj(JctObj(AdjJI).PipeIndex(PipeIndex)).PipeInWhichLeg = LegIndex Then
                                        Iso_PI = JctObj(AdjJI).PipeIndex(PipeIndex)
                                        Exit For
                                    End If
                                End If
                            Next PipeIndex
                        End If
                    Else
                        ' Reaching the leg's last junction fills any open run that has a
                        ' reference.
                        If ThisLegsFirstRefPresJct > 0 Then
                            'the pipe run pipe has a reference pressure defined
                            SetIsolatedPipeRunPressure(JctPressure, LegIndex, ThisLegsFirstRefPresJct, _
                                RefPresLocation, AtJctPipeHasFirstRefPres, AtJctPipeHasSecondRefPres)

                            NumberOfVariables = -1
                            AtJctPipeHasFirstRefPres = 0
                            AtJctPipeHasSecondRefPres = 0
                            ThisLegsFirstRefPresJct = 0
                        End If
                    End If
                    ' Moves the position on so the next pipe's position is one higher.
                    Iso_NumberTimesAtJct = Iso_NumberTimesAtJct + 1
                Loop Until AdjJI = LastJI Or Iso_PI = 0
            Next LegIndexPtr
        Loop
        ' Any conflicting reference pressure stops the solve with a report to the user.
        If RefPresListLength > 0 Then
            HeaderOffset = 3
            FooterOffset = 2
            ' Three header lines, one line per conflicting pipe, then two footer lines, filled
            ' from index 1.
            ReDim DataText(RefPresListLength + HeaderOffset + FooterOffset)
            DataText(1) = "Only one pressure may be specified in a stagnant region."
            DataText(2) = "The following pipe(s) specify duplicate stagnant region pressures and will be ignored:"
            DataText(3) = ""

            Dim InfoForm As General_Info_Form
            For ListIndex = 1 To RefPresListLength
                ' Reference location 1 is labelled upstream; any other value is labelled
                ' downstream.
                If PipeObj(RefPipeList(ListIndex)).ReferencePressureLocation = 1 Then
                    DataText(ListIndex + HeaderOffset) = PipeObj(RefPipeList(ListIndex)).NumberAndName(True, 1, True) & " - Pressure specified = " & CStr(PipeObj(RefPipeList(ListIndex)).ReferencePressure) & " " & PipeObj(RefPipeList(ListIndex)).ReferencePressureUnits & " (upstream)"
                Else
                    DataText(ListIndex + HeaderOffset) = PipeObj(RefPipeList(ListIndex)).NumberAndName(True, 1, True) & " - Pressure specified = " & CStr(PipeObj(RefPipeList(ListIndex)).ReferencePressure) & " " & PipeObj(RefPipeList(ListIndex)).ReferencePressureUnits & " (downstream)"
                End If
            Next ListIndex
            ' The footer goes directly after the last pipe line.
            DataText(RefPresListLength + HeaderOffset + 1) = ""
            DataText(RefPresListLength + HeaderOffset + 2) = "Please remove the duplicate stagnant region pressure(s) from the respective pipe(s)."
            InfoForm = New General_Info_Form
            With InfoForm
                .Text = "Duplicate Stagnant Region Pressures"
                .LBL_Header.Text = ""
                ' The count passed is the number of filled lines, starting at index 1.
                .ShowDataWithArray(0, 0, DataText, RefPresListLength + HeaderOffset + FooterOffset, True, True)
            End With
            ' The dialog is modal, so the solver waits until the user closes it; the form is
            ' disposed right after.
            InfoForm.ShowDialog()
            InfoForm.Dispose()
            ' The error is set only after the user has seen the list.
            SolverError = SolverErrorEnum.DUPLICATE_REF_PRESSURES
        End If
    End Sub

End Module
