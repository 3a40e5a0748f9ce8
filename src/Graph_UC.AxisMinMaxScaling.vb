' Turns a data minimum and maximum into rounded axis bounds, a major tick step and a minor tick
' value for this chart control. SetMinMaxVals first sorts the range into one of three cases: data
' running from near zero upward, data running from near zero downward, or everything else. The
' last case splits again on whether both ends share the same signed power of ten. Each case rounds
' its bound or bounds to a multiple of that power of ten, taken from ladders of multipliers
' between 1 and 10, and picks an interval count. A final block turns the count into a step size
' and writes the bounds back through the ByRef arguments, replacing the caller's data range.
Imports System.Configuration.ConfigurationManager
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Math
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraCharts

Partial Class Graph_UC
    Inherits System.Windows.Forms.UserControl


    ''==============================================================================================================
    Friend Sub SetMinMaxVals(ByRef minVal As Double, ByRef maxVal As Double, ByRef minT As Double, ByRef maxTick As Double)
        ' On entry minVal and maxVal hold the data range. On return they hold the axis bounds,
        ' maxTick holds the major step and minT holds half of it after RoundNumber. Inside the
        ' branches maxTick is an interval count, and it only becomes a step in the final block, so
        ' the values the caller passes for maxTick and minT are never read.
        Dim ptsPeriod As Double
        Dim valRange As Double
        ' Rounded top of the axis before the final block. The negative-to-zero branch pins it at
        ' zero.
        Dim maxChartValue As Double
        ' Rounded bottom of the axis. The positive-from-zero branch pins it at zero, and the final
        ' block uses its sign to decide how the results are written back.
        Dim minChartValue As Double
        ' Signed power of ten at or below the size of maxVal, e.g. 35 gives 10 and -350 gives
        ' -100. The ladders multiply this value, so its sign carries into the rounded bound.
        Dim maxPowerMaxVal As Double
        ' Same construction for minVal, e.g. -35 gives -10.
        Dim minPowerMinVal As Double
        ' Size of a value over its power of ten, normally from 1 up to just under 10. It selects
        ' the rung of the multiplier ladder.
        Dim ratio As Double
        ' Passed unchanged as the third argument to every NearRealNumbers call that selects an
        ' interval count.
        Const ratioW As Double = 0.99999
        ' The branch tests compare this span with the ends to decide whether the data lie close
        ' enough to zero for one end of the axis to sit at zero.
        valRange = maxVal - minVal 'Get value range
        If Abs(maxVal) > Abs(minVal) Then 'Set chart period according to abs val
            ptsPeriod = Abs(ptsPeriod / maxVal)
        Else
            ptsPeriod = Abs(ptsPeriod / minVal)
        End If
        ''------------------------ Normal/Logical max/min value check --------------------------------------------------
        maxTick = 4
        ' valRange > minVal means maxVal exceeds twice minVal, so with minVal >= 0 the data run
        ' close enough to zero. For example, 10 to 35 qualifies, while 60 to 100 does not and
        ' falls through to the final Else. A single positive value such as 7 to 7 also qualifies
        ' and becomes 0 to 8 with a step of 2.
        If ((valRange > minVal) And (minVal >= 0)) Or ((minVal = maxVal) And (minVal > 0)) Then 'Check max/min values
            ' The axis starts at zero, so only the top is rounded here.
            minChartValue = 0 'Set min chart value to zero

            'Check the ratio of the max val to see the max power of ten closest to it
            maxPowerMaxVal = (10 ^ Int(Log(Abs(maxVal)) / Log(10))) * Sign(maxVal)
            ratio = Abs(maxVal / maxPowerMaxVal) 'Make positive, can be negative but it does not matter

            'Set the max chart value according to units being used
            If ratio <= 1.0 Then ' - Units agreed with:Max units = 5 ##################################################
                ' This ladder uses <=, so a maximum that is exactly a power of ten, such as 100,
                ' becomes the top itself. For 35 the power is 10 and the ratio is 3.5, which lands
                ' on the 4 rung: a top of 40 with 4 intervals, which the final block turns into a
                ' step of 10.
                maxChartValue = maxPowerMaxVal
                maxTick = 5

            ElseIf ratio <= 1.2 Then ' - Units agreed with:Max units = 6 ##############################################
                ' Each rung pairs its multiplier with a count that divides it evenly into 0.2,
                ' 0.5, 1 or 2 times the power. For example, 1.2 over 6 gives 0.2, 1.5 over 3 gives
                ' 0.5, 8 over 4 gives 2 and 10 over 5 gives 2.
                maxChartValue = 1.2 * maxPowerMaxVal
                maxTick = 6

            ElseIf ratio <= 1.5 Then ' - Units agreed with:Max units = 3 ###############################################
                maxChartValue = 1.5 * maxPowerMaxVal
                maxTick = 3

            ElseIf ratio <= 2 Then ' - Units agreed with:Max units = 4 #################################################
                maxChartValue = 2 * maxPowerMaxVal
                maxTick = 4

            ElseIf ratio <= 3 Then ' - Units agreed with:Max units = 6 ##################################################
                maxChartValue = 3 * maxPowerMaxVal
                maxTick = 6

            ElseIf ratio <= 4 Then ' - Units agreed with:Max units = 4 ##################################################
                maxChartValue = 4 * maxPowerMaxVal
                maxTick = 4

            ElseIf ratio <= 5 Then ' - Units agreed with:Max units = 5 ##################################################
                maxChartValue = 5 * maxPowerMaxVal
                maxTick = 5

            ElseIf ratio <= 6 Then ' - Units agreed with:Max units = 6 ##################################################
                maxChartValue = 6 * maxPowerMaxVal
                maxTick = 6

            ElseIf ratio <= 8 Then ' - Units agreed with:Max units = 4 ##################################################
                maxChartValue = 8 * maxPowerMaxVal
                maxTick = 4

            Else ' - Units agreed with:Max units = 5 ###################################################################
                ' Taken for ratios above 8. For example, 90 with power 10 becomes a top of 100,
                ' split into 5 intervals of 20.
                maxChartValue = 10 * maxPowerMaxVal
                maxTick = 5

            End If 'Max chart value set
            'End of all +ve range checks
        ElseIf ((valRange > Abs(maxVal)) And (maxVal <= 0)) Then 'End of the +ve ranges
            ' Mirror of the first case: valRange > |maxVal| with maxVal <= 0 means minVal lies
            ' below twice maxVal, e.g. -35 to -5 or -35 to 0. The top is pinned at zero and only
            ' the bottom is rounded outward.
            maxChartValue = 0 'Set max chart value to zero
            minPowerMinVal = (10 ^ Int(Log(Abs(minVal)) / Log(10))) * Sign(minVal) 'Get the minimum power of ten closest to the min value
            ratio = Abs(minVal / minPowerMinVal) ' Make positive, can be negative but it does not matter

            'Set the min chart value according to units agreed and max power of ten closest
            If ratio < 1.2 Then ' - Units agreed with:Min units = 6 ##################################################
                ' This ladder uses strict < and starts at 1.2, so a bottom that is exactly a power
                ' of ten moves one rung further out, e.g. -100 becomes -120 with 6 intervals of
                ' 20. For -35 the power is -10 and the ratio is 3.5, giving a bottom of -40 with 4
                ' intervals. The final block then returns 0 and -40 with a step of 10.
                minChartValue = 1.2 * minPowerMinVal
                maxTick = 6

            ElseIf ratio < 1.5 Then ' - Units agreed with:Min units = 3 ############################################
                minChartValue = 1.5 * minPowerMinVal
                maxTick = 3
            ElseIf ratio < 2 Then
                minChartValue = 2 * minPowerMinVal
                maxTick = 4
            ElseIf ratio < 3 Then
                minChartValue = 3 * minPowerMinVal
                maxTick = 6
            ElseIf ratio < 4 Then
                minChartValue = 4 * minPowerMinVal
                maxTick = 4
            ElseIf ratio < 5 Then
                minChartValue = 5 * minPowerMinVal
                maxTick = 5
            ElseIf ratio < 6 Then
                minChartValue = 6 * minPowerMinVal
                maxTick = 6
            ElseIf ratio < 8 Then
                minChartValue = 8 * minPowerMinVal
                maxTick = 4
            Else
                ' Unlike the positive case, which splits 10 into 5, this rung splits it into 4
                ' intervals. So -90 ends as a bottom of -100 with a step of 25.
                minChartValue = 10 * minPowerMinVal
                maxTick = 4
            End If
            'Min chart value set
        Else
            'We now have mixed +ve and -ve values
            'Could be +ve min value and -ve max value fine, max value could be +ve or -ve

            'Get the max power of ten for the max value
            maxPowerMaxVal = (10 ^ Int(Log(Abs(maxVal)) / Log(10))) * Sign(maxVal)
            'Get the max power of ten for the min value
            minPowerMinVal = (10 ^ Int(Log(Abs(minVal)) / Log(10))) * Sign(minVal)

            ' Reached by mixed signs, by positive data that do not reach near zero, and by
            ' negative data that do not reach near zero. The two signed powers match when both
            ' ends share a sign and a decade, such as 60 to 90 or -90 to -60, because values of
            ' opposite sign give powers of opposite sign.
            If maxPowerMaxVal = minPowerMinVal Then

                ' Rounds the size of the top outward on the strict ladder that starts at 1.2. For
                ' example, 90 with power 10 has ratio 9 and gets a top of 100, and 100 would get
                ' 120.
                ratio = Abs(maxVal / maxPowerMaxVal)
                'Get the right height for the max value if the max power values are the same

                If ratio < 1.2 Then   ' - Units agreed with:Max units = 6   ################################################################################################
                    maxChartValue = 1.2 * maxPowerMaxVal
                ElseIf ratio < 1.5 Then   ' - Units agreed with:Min units = 3 #################################################################################################
                    maxChartValue = 1.5 * maxPowerMaxVal
                ElseIf ratio < 2 Then   ' - Units agreed with:Max units = 4 ####################################################################################################
                    maxChartValue = 2 * maxPowerMaxVal
                ElseIf ratio < 3 Then   ' - Units agreed with:Max units = 6 ###################################################################################################
                    maxChartValue = 3 * maxPowerMaxVal
                ElseIf ratio < 4 Then   ' - Units agreed with:Min units = 4 ###################################################################################################
                    maxChartValue = 4 * maxPowerMaxVal
                ElseIf ratio < 5 Then   ' - Units agreed with:Max units = 5 ####################################################################################################
                    maxChartValue = 5 * maxPowerMaxVal
                ElseIf ratio < 6 Then   ' - Units agreed with:Max units = 6 ####################################################################################################
                    maxChartValue = 6 * maxPowerMaxVal
                ElseIf ratio < 8 Then   ' - Units agreed with:Max units = 4 ####################################################################################################
                    maxChartValue = 8 * maxPowerMaxVal
                Else    ' - Units agreed with:Max units = 5 #############################################################################################################
                    maxChartValue = 10 * maxPowerMaxVal
                End If    ' # Now set the corresponding -ve chart tick values.

                ' With both ends positive in the same decade, e.g. 60 to 90, the bottom uses a
                ' ladder shifted one rung down: below 1.2 gives 1, below 1.5 gives 1.2, and so on.
                ' The bottom is therefore rounded down to at most minVal while the top was rounded
                ' up.
                If minVal > 0 Then 'This can not really exist, probably is a bug. Put here only to suit the script changes
                    ratio = Abs(minVal / minPowerMinVal)
                    If ratio < 1.2 Then
                        minChartValue = 1 * minPowerMinVal
                    ElseIf ratio < 1.5 Then
                        minChartValue = 1.2 * minPowerMinVal
                    ElseIf ratio < 2 Then
                        minChartValue = 1.5 * minPowerMinVal
                    ElseIf ratio < 3 Then
                        minChartValue = 2 * minPowerMinVal
                    ElseIf ratio < 4 Then
                        minChartValue = 3 * minPowerMinVal
                    ElseIf ratio < 5 Then
                        minChartValue = 4 * minPowerMinVal
                    ElseIf ratio < 6 Then
                        minChartValue = 5 * minPowerMinVal
                    ElseIf ratio < 8 Then
                        minChartValue = 6 * minPowerMinVal
                    Else
                        minChartValue = 8 * minPowerMinVal
                    End If

                    ' The count comes from the span between the rounded ends, tried in turn
                    ' against multiples of maxPowerMaxVal through NearRealNumbers; the first
                    ' accepted candidate wins, and a span that none accept gets 4. For 60 to 90
                    ' the ends are 60 and 100, and the span 40 is accepted as 4 times 10, giving 4
                    ' intervals. The final block turns that into a 60 to 100 axis with a step of
                    ' 10.
                    If NearRealNumbers(maxChartValue - minChartValue, 0.2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 0.3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 0.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 0.8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 1 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 1.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 1.8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 2.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 4 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 6 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If
                ElseIf Abs(minVal) <= maxVal And maxVal > 0 Then    'End of if (+ve min value and -ve max value)
                    ratio = Abs(minVal / minPowerMinVal)
                    ' #Now find the units of max and min to reach the chart length

                    If ratio < 1.2 Then  ' # Units = 6 ###################################################################################################################
                        minChartValue = 1.2 * minPowerMinVal
                    ElseIf ratio < 1.5 Then
                        minChartValue = 1.5 * minPowerMinVal
                    ElseIf ratio < 2 Then
                        minChartValue = 2 * minPowerMinVal
                    ElseIf ratio < 3 Then
                        minChartValue = 3 * minPowerMinVal
                    ElseIf ratio < 4 Then
                        minChartValue = 4 * minPowerMinVal
                    ElseIf ratio < 5 Then
                        minChartValue = 5 * minPowerMinVal
                    ElseIf ratio < 6 Then
                        minChartValue = 6 * minPowerMinVal
                    ElseIf ratio < 8 Then
                        minChartValue = 8 * minPowerMinVal
                    Else
                        minChartValue = 10 * minPowerMinVal
                    End If

                    ' Here the count depends on which rung the top landed on, not on the span
                    ' between the ends.
                    If NearRealNumbers(maxChartValue, maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 1.2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 12
                    ElseIf NearRealNumbers(maxChartValue, 1.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 4 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue, 6 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 8
                    ElseIf NearRealNumbers(maxChartValue, 10 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    Else
                        maxTick = 4
                    End If

                ElseIf Abs(minVal) > Abs(maxVal) And maxVal > 0 Then

                    ''#Now find the units of max and min to reach the chart length
                    ratio = Abs(minVal / minPowerMinVal)

                    'Units are agreed: -------------------------------------------------------------------------------------------------------------------------
                    If ratio < 1.2 Then ' # Units = 6 ###################################################################################################################
                        minChartValue = 1.2 * minPowerMinVal
                    ElseIf ratio < 1.5 Then
                        minChartValue = 1.5 * minPowerMinVal
                    ElseIf ratio < 2 Then
                        minChartValue = 2 * minPowerMinVal
                    ElseIf ratio < 3 Then
                        minChartValue = 3 * minPowerMinVal
                    ElseIf ratio < 4 Then
                        minChartValue = 4 * minPowerMinVal
                    ElseIf ratio < 5 Then
                        minChartValue = 5 * minPowerMinVal
                    ElseIf ratio < 6 Then
                        minChartValue = 6 * minPowerMinVal
                    ElseIf ratio < 8 Then
                        minChartValue = 8 * minPowerMinVal
                    Else
                        minChartValue = 10 * minPowerMinVal
                    End If

                    ' The top mirrors the rounded bottom, making the axis symmetric about zero
                    ' before the final block.
                    maxChartValue = -minChartValue

                    If NearRealNumbers(maxChartValue, maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 1.2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 12
                    ElseIf NearRealNumbers(maxChartValue, 1.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 4 * maxPowerMaxVal, ratioW) Then
                        maxTick = 8
                    ElseIf NearRealNumbers(maxChartValue, 5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue, 6 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 8
                    ElseIf NearRealNumbers(maxChartValue, 10 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    Else
                        maxTick = 4
                    End If
                Else
                    ' Reached with both ends negative in the same decade, e.g. -90 to -60. The
                    ' bottom is rounded outward from -90 to -100 with power -10. The top is then
                    ' recomputed on the shifted ladder so it lands at or above maxVal; here -60
                    ' stays -60.
                    ratio = Abs(minVal / minPowerMinVal)
                    '' '' ''------------------------ Normal/Logical max/min value check --------------------------------------------------    
                    If ratio < 1.2 Then   ' - Units agreed with:Max units = 5   ################################################################################################
                        minChartValue = 1.2 * minPowerMinVal
                    ElseIf ratio < 1.5 Then   ' - Units agreed with:Min units = 3 #################################################################################################
                        minChartValue = 1.5 * minPowerMinVal
                    ElseIf ratio < 2 Then   ' - Units agreed with:Max units = 4 ####################################################################################################
                        minChartValue = 2 * minPowerMinVal
                    ElseIf ratio < 3 Then   ' - Units agreed with:Max units = 5 ###################################################################################################
                        minChartValue = 3 * minPowerMinVal
                    ElseIf ratio < 4 Then   ' - Units agreed with:Min units = 4 ###################################################################################################
                        minChartValue = 4 * minPowerMinVal
                    ElseIf ratio < 5 Then   ' - Units agreed with:Max units = 5 ####################################################################################################
                        minChartValue = 5 * minPowerMinVal
                    ElseIf ratio < 6 Then   ' - Units agreed with:Max units = 6 ####################################################################################################
                        minChartValue = 6 * minPowerMinVal
                    ElseIf ratio < 8 Then   ' - Units agreed with:Max units = 4 ####################################################################################################
                        minChartValue = 8 * minPowerMinVal
                    Else   ' - Units agreed with:Max units = 5 #############################################################################################################
                        minChartValue = 10 * minPowerMinVal
                    End If

                    ' This replaces the outward-rounded top computed above, so the top sits
                    ' between the data maximum and zero instead of beyond it.
                    ratio = Abs(maxVal / maxPowerMaxVal)
                    If ratio < 1.2 Then
                        maxChartValue = 1 * maxPowerMaxVal
                    ElseIf ratio < 1.5 Then
                        maxChartValue = 1.2 * maxPowerMaxVal
                    ElseIf ratio < 2 Then
                        maxChartValue = 1.5 * maxPowerMaxVal
                    ElseIf ratio < 3 Then
                        maxChartValue = 2 * maxPowerMaxVal
                    ElseIf ratio < 4 Then
                        maxChartValue = 3 * maxPowerMaxVal
                    ElseIf ratio < 5 Then
                        maxChartValue = 4 * maxPowerMaxVal
                    ElseIf ratio < 6 Then
                        maxChartValue = 5 * maxPowerMaxVal
                    ElseIf ratio < 8 Then
                        maxChartValue = 6 * maxPowerMaxVal
                    Else
                        maxChartValue = 8 * maxPowerMaxVal
                    End If

                    ' Both the span and maxPowerMaxVal are negative here, so the candidate
                    ' multiples carry the same sign as the span. For -100 and -60 the span -40 is
                    ' tried against 4 times -10 and gives 4 intervals. The final block then
                    ' returns 0 and -100, with 100 divided by 4 giving a step of 25.
                    If NearRealNumbers(minChartValue - maxChartValue, 0.2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 0.3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 0.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 0.8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 1 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 1.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 1.8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 2.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 4 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 6 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If
                End If 'Max chart value set
            Else
                ' Reached with ends in different decades or of different signs. The top is first
                ' rounded outward on the strict ladder, e.g. 8 with power 1 falls to the last rung
                ' and becomes 10. The paths below that mirror the bottom or handle negative data
                ' replace this value.
                ratio = Abs(maxVal / maxPowerMaxVal)
                If ratio < 1.2 Then
                    maxChartValue = 1.2 * maxPowerMaxVal
                ElseIf ratio < 1.5 Then
                    maxChartValue = 1.5 * maxPowerMaxVal
                ElseIf ratio < 2 Then
                    maxChartValue = 2 * maxPowerMaxVal
                ElseIf ratio < 3 Then
                    maxChartValue = 3 * maxPowerMaxVal
                ElseIf ratio < 4 Then
                    maxChartValue = 4 * maxPowerMaxVal
                ElseIf ratio < 5 Then
                    maxChartValue = 5 * maxPowerMaxVal
                ElseIf ratio < 6 Then
                    maxChartValue = 6 * maxPowerMaxVal
                ElseIf ratio < 8 Then
                    maxChartValue = 8 * maxPowerMaxVal
                Else
                    maxChartValue = 10 * maxPowerMaxVal
                End If

                ' Reached with both ends positive in different decades and maxVal at most twice
                ' minVal, e.g. 60 to 110. The top becomes 120 from power 100, and the bottom is
                ' rounded down on the shifted ladder to 60 from power 10.
                If minVal > 0 Then 'This can not really exist, probably is a bug. Put here only to suit the script changes
                    ratio = Abs(minVal / minPowerMinVal)
                    If ratio < 1.2 Then
                        minChartValue = 1 * minPowerMinVal
                    ElseIf ratio < 1.5 Then
                        minChartValue = 1.2 * minPowerMinVal
                    ElseIf ratio < 2 Then
                        minChartValue = 1.5 * minPowerMinVal
                    ElseIf ratio < 3 Then
                        minChartValue = 2 * minPowerMinVal
                    ElseIf ratio < 4 Then
                        minChartValue = 3 * minPowerMinVal
                    ElseIf ratio < 5 Then
                        minChartValue = 4 * minPowerMinVal
                    ElseIf ratio < 6 Then
                        minChartValue = 5 * minPowerMinVal
                    ElseIf ratio < 8 Then
                        minChartValue = 6 * minPowerMinVal
                    Else
                        minChartValue = 8 * minPowerMinVal
                    End If

                    ' The span is tried against multiples of minPowerMinVal here, not
                    ' maxPowerMaxVal. For 60 to 120 the span 60 misses 20, 40 and 50 and is tried
                    ' against 6 times 10, giving 6 intervals and a step of 10.
                    If NearRealNumbers(maxChartValue - minChartValue, 2 * minPowerMinVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 4 * minPowerMinVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 5 * minPowerMinVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 6 * minPowerMinVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 7 * minPowerMinVal, ratioW) Then
                        maxTick = 7
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 9 * minPowerMinVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue - minChartValue, 12 * minPowerMinVal, ratioW) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If
                ElseIf Abs(minVal) <= maxVal And maxVal > 0 Then 'End of if (+ve min value and -ve max value

                    ' A negative bottom no larger in size than the top: the bottom is mirrored
                    ' from the top, and the count covers only the half from zero to the top. For
                    ' -20 to 35 the top is 40, which is tried against 4 times 10 and gives 4
                    ' intervals of 10. The final block then trims the bottom to -30.
                    minChartValue = -maxChartValue

                    If NearRealNumbers(maxChartValue, maxPowerMaxVal, ratioW) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(maxChartValue, 1.2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 1.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue, 2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(maxChartValue, 3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue, 4 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue, 6 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue, 8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 10 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    Else
                        ' A top that no candidate multiple accepts is split into 2 intervals.
                        maxTick = 2
                    End If

                ElseIf Abs(minVal) > Abs(maxVal) And maxVal > 0 Then

                    ' The negative side is larger here, e.g. -35 to 8. The bottom is rounded
                    ' outward from power -10 to -40, and the top is then mirrored to 40, replacing
                    ' the 10 computed above.
                    ratio = Abs(minVal / minPowerMinVal)

                    'Units are agreed: -------------------------------------------------------------------------------------------------------------------------
                    If ratio < 1.2 Then ' # Units = 6 ###################################################################################################################
                        minChartValue = 1.2 * minPowerMinVal
                    ElseIf ratio < 1.5 Then
                        minChartValue = 1.5 * minPowerMinVal
                    ElseIf ratio < 2 Then
                        minChartValue = 2 * minPowerMinVal
                    ElseIf ratio < 3 Then
                        minChartValue = 3 * minPowerMinVal
                    ElseIf ratio < 4 Then
                        minChartValue = 4 * minPowerMinVal
                    ElseIf ratio < 5 Then
                        minChartValue = 5 * minPowerMinVal
                    ElseIf ratio < 6 Then
                        minChartValue = 6 * minPowerMinVal
                    ElseIf ratio < 8 Then
                        minChartValue = 8 * minPowerMinVal
                    Else
                        minChartValue = 10 * minPowerMinVal
                    End If

                    maxChartValue = -minChartValue

                    ' The mirrored top is compared with multiples of the smaller positive power,
                    ' so it can miss every candidate and take the default of 2. For 40 against
                    ' power 1, none of the multiples from 1 to 10 match, giving 2 intervals and a
                    ' step of 20. After the final block the axis runs from -40 to 40.
                    If NearRealNumbers(maxChartValue, maxPowerMaxVal, ratioW) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(maxChartValue, 1.2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(maxChartValue, 1.5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue, 2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(maxChartValue, 3 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue, 4 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(maxChartValue, 6 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(maxChartValue, 8 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(maxChartValue, 10 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    Else
                        maxTick = 2
                    End If

                Else
                    ' Reached with both ends negative in different decades, where the data do not
                    ' reach near zero, e.g. -150 to -90. The bottom rounds outward from -150 to
                    ' -200 with power -100. The top is recomputed on the shifted ladder, from -90
                    ' to -80 with power -10.
                    ratio = Abs(minVal / minPowerMinVal)
                    '' '' ''------------------------ Normal/Logical max/min value check --------------------------------------------------    
                    If ratio < 1.2 Then   ' - Units agreed with:Max units = 5   ################################################################################################
                        minChartValue = 1.2 * minPowerMinVal
                    ElseIf ratio < 1.5 Then   ' - Units agreed with:Min units = 3 #################################################################################################
                        minChartValue = 1.5 * minPowerMinVal
                    ElseIf ratio < 2 Then   ' - Units agreed with:Max units = 4 ####################################################################################################
                        minChartValue = 2 * minPowerMinVal
                    ElseIf ratio < 3 Then   ' - Units agreed with:Max units = 5 ###################################################################################################
                        minChartValue = 3 * minPowerMinVal
                    ElseIf ratio < 4 Then   ' - Units agreed with:Min units = 4 ###################################################################################################
                        minChartValue = 4 * minPowerMinVal
                    ElseIf ratio < 5 Then   ' - Units agreed with:Max units = 5 ####################################################################################################
                        minChartValue = 5 * minPowerMinVal
                    ElseIf ratio < 6 Then   ' - Units agreed with:Max units = 6 ####################################################################################################
                        minChartValue = 6 * minPowerMinVal
                    ElseIf ratio < 8 Then   ' - Units agreed with:Max units = 4 ####################################################################################################
                        minChartValue = 8 * minPowerMinVal
                    Else   ' - Units agreed with:Max units = 5 #############################################################################################################
                        minChartValue = 10 * minPowerMinVal
                    End If

                    ' This replaces the top rounded at the start of this Else, so it lies between
                    ' maxVal and zero.
                    ratio = Abs(maxVal / maxPowerMaxVal)
                    If ratio < 1.2 Then
                        maxChartValue = 1 * maxPowerMaxVal
                    ElseIf ratio < 1.5 Then
                        maxChartValue = 1.2 * maxPowerMaxVal
                    ElseIf ratio < 2 Then
                        maxChartValue = 1.5 * maxPowerMaxVal
                    ElseIf ratio < 3 Then
                        maxChartValue = 2 * maxPowerMaxVal
                    ElseIf ratio < 4 Then
                        maxChartValue = 3 * maxPowerMaxVal
                    ElseIf ratio < 5 Then
                        maxChartValue = 4 * maxPowerMaxVal
                    ElseIf ratio < 6 Then
                        maxChartValue = 5 * maxPowerMaxVal
                    ElseIf ratio < 8 Then
                        maxChartValue = 6 * maxPowerMaxVal
                    Else
                        maxChartValue = 8 * maxPowerMaxVal
                    End If

                    ' For -200 and -80 the span -120 misses 2, 4, 5, 6, 7 and 9 times -10 and is
                    ' tried against 12 times -10, giving 6 intervals. The final block then returns
                    ' 0 and -200 with a step of about 33.3.
                    If NearRealNumbers(minChartValue - maxChartValue, 2 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 4 * maxPowerMaxVal, ratioW) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 5 * maxPowerMaxVal, ratioW) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 6 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 7 * maxPowerMaxVal, ratioW) Then
                        maxTick = 7
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 9 * maxPowerMaxVal, ratioW) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(minChartValue - maxChartValue, 12 * maxPowerMaxVal, ratioW) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If
                End If
            End If
        End If

        'Procesing complete, set values as appropriate
        If minChartValue >= 0 Then
            ' Bottom not negative: the step is the rounded span divided by the interval count,
            ' e.g. 0 to 40 over 4 gives 10 and 60 to 120 over 6 gives 10. Both rounded bounds are
            ' returned as they are.
            maxTick = (maxChartValue - minChartValue) / maxTick
            maxVal = maxChartValue
            minVal = minChartValue
        Else
            ' Negative bottom and positive top, as produced by the mixed-sign paths. The count
            ' applies to the top alone, and the bottom is rebuilt from the resulting step instead
            ' of using minChartValue.
            If maxChartValue > 0 Then
                maxTick = maxChartValue / maxTick
                maxVal = maxChartValue
                ' Finds the first whole multiple of the step that is strictly larger than
                ' |minVal|, so a minimum that is exactly a multiple moves one step further: -20
                ' with step 10 becomes -30. If no multiple up to ten steps is large enough, minVal
                ' keeps its input value.
                For i = 1 To 10
                    If (i * maxTick) > Abs(minVal) Then
                        minVal = -(i * maxTick)
                        Exit For
                    End If
                Next
            Else
                ' Top not positive: the axis top is set to zero whatever maxChartValue holds, and
                ' the step is the size of the rounded bottom divided by the count.
                maxVal = 0
                minVal = minChartValue
                maxTick = Abs(minChartValue / maxTick)
            End If
        End If

        ' The minor value is half the major step, passed through RoundNumber with arguments 0 and
        ' 4 and then made non-negative. For example, a step of 25 gives 12.5 before RoundNumber.
        minT = Abs(RoundNumber(maxTick / 2, 0, 4))

    End Sub
End Class
