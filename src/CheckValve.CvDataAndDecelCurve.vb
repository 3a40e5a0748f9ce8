' Keeps a check valve's flow coefficient (Cv) curve, and for swing checks a torque curve, against
' disk angle or travel length, and turns them into straight-line constants for the segment around
' a given position. AddValveCvData fills the raw data set chosen by ValveInertiaModel. The two
' line-constant methods find the bracketing pair of points in solver units and scale Cv by the
' junction's DesignFactor. They then pass both points to GetStraightLineEqn. The rest samples the
' user deceleration curve for plotting, lazily builds the special-condition labels, and appends
' data-check messages to the property-definition arrays.
Option Strict Off
Option Explicit On

Partial Friend Class CheckValve
#Region "enums"
#Region "checkvalve specific"
    ''' <summary>
    ''' NoUnits (-1) sits outside the 0-based real units, so it can mark that no unit has been
    ''' chosen.
    ''' </summary>
    Enum checkvalveTorqueUnits
        NoUnits = -1
        FtLbf = 0
        NewtonMeters = 1
    End Enum

    ''' <summary>
    ''' Horizontal is fixed at 0, and the other members follow implicitly as 1 and 2, so inserting a
    ''' member would renumber SpecifyAngle.
    ''' </summary>
    Enum checkvalveOrientation
        Horizontal = 0
        Vertical
        SpecifyAngle

    End Enum

    ''' <summary>
    ''' Empty_Value (-1) is kept apart from the real units, which start at 0.
    ''' </summary>
    Enum checkvalveSpringConstantUnits
        Empty_Value = -1
        FtLbfPerDeg = 0
        NewtonMetersPerDeg
    End Enum
#End Region

    ''' <summary>
    ''' Only SwingCheck and TranslatingDisk change what AddValveCvData and GetCvLengthLineConstants
    ''' do. Any other model stores nothing and reads no curve.
    ''' </summary>
    Enum checkvalveInertiaType
        Traditional = 0
        CloseOnDeceleration
        SwingCheck
        TranslatingDisk
    End Enum

    ''' <summary>
    ''' Every item has an explicit number, contiguous from 101 to 156, so reordering members does
    ''' not change a stored value.
    ''' </summary>
    Private Enum jctcheckvalvelistItems
        jctcheckvalvelistSpecialCondition = 101
        jctcheckvalvelistLossType = 102
        jctcheckvalvelistLossValue = 103
        jctcheckvalvelistCurveParams = 104
        jctcheckvalvelistLossConstants = 105
        jctcheckvalvelistCdA = 106
        jctcheckvalvelistBaseArea = 107
        jctcheckvalvelistOptFlag = 108
        jctcheckvalvelistLossMultipliers = 109
        jctcheckvalvelistOptConstraint = 110
        jctcheckvalvelistCostDBDesc = 111
        jctcheckvalvelistDeltaPressure = 112
        jctcheckvalvelistFD = 113
        jctcheckvalvelistFL = 114
        jctcheckvalvelistID = 115
        jctcheckvalvelistPctValues = 116
        jctcheckvalvelistTransientSpecialCondition = 117
        jctcheckvalvelistOpenTransientData = 118
        jctcheckvalvelistCloseTransientData = 119
        jctcheckvalvelistCloseVelocity = 120
        jctcheckvalvelistRefDensity = 121
        jctcheckvalvelistAllowOpen = 122
        jctcheckvalvelistInertiaModel = 123
        jctcheckvalvelistDiskInertia = 124
        jctcheckvalvelistDistanceToCG = 125
        jctcheckvalvelistDiskArea = 126
        jctcheckvalvelistDiskWeight = 127
        jctcheckvalvelistSpringConstant = 128
        jctcheckvalvelistValveClosedSpringTorque = 129
        jctcheckvalvelistFullOpenAngle = 130
        jctcheckvalvelistFullClosedAngle = 131
        jctcheckvalvelistValveCvVsTheta = 132
        jctcheckvalvelistDynamicPerfDataType = 133
        jctcheckvalvelistValveOrientation = 134
        jctcheckvalvelistInertiaEstimiateClose = 135
        jctcheckvalvelistDynamicMinVelocity = 136
        jctcheckvalvelistDynamicPerfCalcInterval = 137
        jctcheckvalvelistDynamicPerfDataSource = 138
        jctcheckvalvelistInertiaSwing = 139
        jctcheckvalvelistValveDisplacedFluidMass = 140
        jctcheckvalvelistInertiaTranslating = 141
        jctcheckvalvelistMaxTravelLength = 142
        jctcheckvalvelistDiskArea_Trans = 143
        jctcheckvalvelistDiskWeight_Trans = 144
        jctcheckvalvelistSpringConstant_Trans = 145
        jctcheckvalvelistValveClosedSpringForce = 146
        jctcheckvalvelistValveCvVsLength = 147
        jctcheckvalvelistValveOrientation_Trans = 148
        jctcheckvalvelistValveDisplacedFluidMass_Trans = 149
        jctcheckvalvelistUserDynamicPerfData = 150
        jctcheckvalvelistInertiaSwingLossData = 151
        jctcheckvalvelistInertiaTranslatingLossData = 152
        jctcheckvalvelistCWDistanceToCG = 153
        jctcheckvalvelistCWTotalWeight = 154
        jctcheckvalvelistCWTotalInertia = 155
        jctcheckvalvelistCWLeverAngle = 156
    End Enum

#End Region

#Region "member variables"

#End Region

#Region "methods"
    ''' <summary>
    ''' Under SwingCheck, Cv and the optional T go into columns 1 and 2 of one point. Under
    ''' TranslatingDisk, only Cv is stored and T is ignored. Under any other model the call stores
    ''' nothing.
    ''' </summary>
    Public Sub AddValveCvData(ByRef XValue As Single, ByRef Cv As Single, Optional ByRef T As Single = 0)
        ' Only in EXE_Mode are runtime errors ignored, so a failed AddXYData lets the next
        ' statement run instead of raising.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim retnum As Integer

        If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
            Dim objRawData As RawDataSet
            objRawData = mvarValveLossVsTheta
            With objRawData
                retnum = .AddXYData(XValue, Cv, 1, -2, False)
                ' The row number returned by the Cv call is passed back in, so the torque goes
                ' onto the same point as its Cv value.
                retnum = .AddXYData(XValue, T, 2, retnum, False)
            End With
            objRawData = Nothing
        ElseIf ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
            With mvarValveLossVsTranslation
                retnum = .AddXYData(XValue, Cv, 1, -2, False)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Needs at least two points in ValveCvVsTheta. A Theta outside the data uses the first or last
    ''' segment, so the constants extrapolate that end line. TorqueA and TorqueB come from column 2
    ''' of the same segment.
    ''' </summary>
    Public Sub GetCvThetaLineConstants(ByRef JctIndex As Integer, ByVal Theta As Single, ByRef CvA As Single, ByRef CvB As Single, Optional ByRef TorqueA As Single = 0, Optional ByRef TorqueB As Single = 0)

        Dim i As Integer
        Dim CvHelperX1 As Single
        Dim CvHelperX2 As Single
        Dim CvHelperY1 As Single
        Dim CvHelperY2 As Single
        Dim ThetaX1 As Single
        Dim ThetaX2 As Single
        Dim ThetaY1 As Single
        Dim ThetaY2 As Single

        With ValveCvVsTheta

            ' At or below zero the first segment is used without searching.
            If Theta <= 0 Then
                ThetaX1 = .XValueSolverUnits(1)
                ThetaX2 = .XValueSolverUnits(2)
                CvHelperY1 = .YValueSolverUnits(1, 1)
                CvHelperY2 = .YValueSolverUnits(2, 1)
                ThetaY1 = .YValueSolverUnits(1, 2)
                ThetaY2 = .YValueSolverUnits(2, 2)
            ElseIf Theta >= .XValueSolverUnits(.NumDataPoints) Then
                ThetaX1 = .XValueSolverUnits(.NumDataPoints - 1)
                ThetaX2 = .XValueSolverUnits(.NumDataPoints)
                CvHelperY1 = .YValueSolverUnits(.NumDataPoints - 1, 1)
                CvHelperY2 = .YValueSolverUnits(.NumDataPoints, 1)
                ThetaY1 = .YValueSolverUnits(.NumDataPoints - 1, 2)
                ThetaY2 = .YValueSolverUnits(.NumDataPoints, 2)
            Else
                ' The loop stops at the first segment whose upper X is at least Theta. With X = 0,
                ' 10, 20 and Theta = 15, i = 1 fails (15 > 10) and i = 2 exits with the segment 10
                ' to 20. A Theta of exactly 10 takes the segment 0 to 10.
                For i = 1 To .NumDataPoints - 1
                    ThetaX1 = .XValueSolverUnits(i)
                    ThetaX2 = .XValueSolverUnits(i + 1)
                    CvHelperY1 = .YValueSolverUnits(i, 1)
                    CvHelperY2 = .YValueSolverUnits(i + 1, 1)
                    ThetaY1 = .YValueSolverUnits(i, 2)
                    ThetaY2 = .YValueSolverUnits(i + 1, 2)

                    If Theta <= ThetaX2 Then Exit For
                Next
            End If
        End With

        ' The torque is zeroed only when both endpoints fall below the threshold. If only one is
        ' below, both values are kept and the line can still cross below it.
        If ThetaY1 < GetSpecialOutputFlags(0, True) And ThetaY2 < GetSpecialOutputFlags(0, True) Then ' Avoid negative torque values.

            ThetaY1 = 0
            ThetaY2 = 0

        End If

        ' Include area base
        CvHelperY1 /= System.Math.Pow(JctObj(JctIndex).DesignFactor, 0.5)
        ' Both Cv endpoints are divided by the square root of DesignFactor before the line is
        ' fitted. With a DesignFactor of 4, a Cv of 100 becomes 50.
        CvHelperY2 /= System.Math.Pow(JctObj(JctIndex).DesignFactor, 0.5)

        ' The two constants come back through the last two arguments, CvB then CvA. Swapping the
        ' order would swap the meaning of the caller's outputs.
        GetStraightLineEqn(ThetaX1, CvHelperY1, ThetaX2, CvHelperY2, CvB, CvA)
        GetStraightLineEqn(ThetaX1, ThetaY1, ThetaX2, ThetaY2, TorqueB, TorqueA)

    End Sub

    ''' <summary>
    ''' For SwingCheck the Length argument is looked up on the angle curve, ValveCvVsTheta. For
    ''' TranslatingDisk it is looked up on ValveCvVsTranslation. The segment search and the
    ''' DesignFactor scaling match GetCvThetaLineConstants, but no torque is produced.
    ''' </summary>
    Public Sub GetCvLengthLineConstants(ByRef JctIndex As Integer, ByVal Length As Single, ByRef CvA As Single, ByRef CvB As Single)

        Dim LengthHelperX1 As Single
        Dim LengthHelperX2 As Single
        Dim LengthHelperY1 As Single
        Dim LengthHelperY2 As Single
        Dim i As Integer

        If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then

            With ValveCvVsTheta
                ' Same end handling as the angle search: at or below zero, the first segment is
                ' used, and past the last X, the last segment.
                If Length <= 0 Then
                    LengthHelperY1 = .YValueSolverUnits(1, 1)
                    LengthHelperY2 = .YValueSolverUnits(2, 1)
                    LengthHelperX1 = .XValueSolverUnits(1)
                    LengthHelperX2 = .XValueSolverUnits(2)
                ElseIf Length >= .XValueSolverUnits(.NumDataPoints) Then
                    LengthHelperY1 = .YValueSolverUnits(.NumDataPoints - 1, 1)
                    LengthHelperY2 = .YValueSolverUnits(.NumDataPoints, 1)
                    LengthHelperX1 = .XValueSolverUnits(.NumDataPoints - 1)
                    LengthHelperX2 = .XValueSolverUnits(.NumDataPoints)
                Else
                    For i = 1 To .NumDataPoints - 1
                        LengthHelperY1 = .YValueSolverUnits(i, 1)
                        LengthHelperY2 = .YValueSolverUnits(i + 1, 1)
                        LengthHelperX1 = .XValueSolverUnits(i)
                        LengthHelperX2 = .XValueSolverUnits(i + 1)

                        If Length <= LengthHelperX2 Then Exit For
                    Next
                End If
            End With

        ElseIf ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
            With ValveCvVsTranslation
                ' The translation curve uses the same segment rules, but its X values are travel
                ' lengths.
                If Length <= 0 Then
                    LengthHelperY1 = .YValueSolverUnits(1, 1)
                    LengthHelperY2 = .YValueSolverUnits(2, 1)
                    LengthHelperX1 = .XValueSolverUnits(1)
                    LengthHelperX2 = .XValueSolverUnits(2)
                ElseIf Length >= .XValueSolverUnits(.NumDataPoints) Then
                    LengthHelperY1 = .YValueSolverUnits(.NumDataPoints - 1, 1)
                    LengthHelperY2 = .YValueSolverUnits(.NumDataPoints, 1)
                    LengthHelperX1 = .XValueSolverUnits(.NumDataPoints - 1)
                    LengthHelperX2 = .XValueSolverUnits(.NumDataPoints)
                Else
                    For i = 1 To .NumDataPoints - 1
                        LengthHelperY1 = .YValueSolverUnits(i, 1)
                        LengthHelperY2 = .YValueSolverUnits(i + 1, 1)
                        LengthHelperX1 = .XValueSolverUnits(i)
                        LengthHelperX2 = .XValueSolverUnits(i + 1)

                        If Length <= LengthHelperX2 Then Exit For
                    Next
                End If
            End With
        End If
        ' Include area base
        LengthHelperY1 /= System.Math.Pow(JctObj(JctIndex).DesignFactor, 0.5)
        ' As with the angle curve, Cv is divided by the square root of DesignFactor at both ends
        ' before fitting.
        LengthHelperY2 /= System.Math.Pow(JctObj(JctIndex).DesignFactor, 0.5)

        GetStraightLineEqn(LengthHelperX1, LengthHelperY1, LengthHelperX2, LengthHelperY2, CvB, CvA)

    End Sub

    Public Sub GetThetaCvLineConstants_DEAD(ByRef JctIndex As Integer, ByRef Cv As Double, ByRef CvA As Double, ByRef CvB As Double)

    End Sub

    ''' <summary>
    ''' GetUserDecelPlotData reads the backing field mvarDecelUserRawData directly rather than
    ''' through this property.
    ''' </summary>
    Friend Property DecelUserRawData() As RawDataSet ' Decel curve fit data for swing and flap check valves
        Get
            DecelUserRawData = mvarDecelUserRawData
        End Get
        Set(ByVal Value As RawDataSet)
            mvarDecelUserRawData = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills XVals and YVals at indices 0 to NumDataPoints - 1, so both arrays must have at least
    ''' that many slots. X is deceleration in meters/sec2 and Y is velocity in meters/sec.
    ''' </summary>
    Friend Sub GetUserDecelPlotData(ByVal NumDataPoints As Integer, ByRef XVals() As Single, ByRef YVals() As Single)
        Dim MaxX As Single
        Dim XIncr As Single
        Dim XRawUnitFactor As Single
        Dim X As Single
        Dim Y As Single
        Dim i As Integer
        Dim j As Integer
        Dim YPlotUnitFactor As Single

        ' The largest raw X value sets the plot range, before any unit conversion.
        MaxX = CType(mvarDecelUserRawData.GetMaxXValue(), Single)

        If mvarDecelUserRawData.XUnits = "meters/sec2" Then
            XRawUnitFactor = 1
        Else
            ' The factor converts raw X units to meters/sec2 by way of ft/sec2. Dividing a plot X
            ' by it gives back the raw unit.
            XRawUnitFactor = Convert_To_ft_p_sec2(mvarDecelUserRawData.XUnits) * Convert_From_ft_p_sec2("meters/sec2")
            MaxX *= XRawUnitFactor
        End If

        ' The plot range is capped at 16 meters/sec2. A raw maximum of 20 meters/sec2 with 5
        ' points gives XIncr = 4 and X = 0, 4, 8, 12, 16.
        If MaxX > 16 Then
            MaxX = 16
        End If

        XIncr = MaxX / (NumDataPoints - 1)

        If mvarDecelUserRawData.YUnits(1) = "meters/sec" Then
            YPlotUnitFactor = 1
        Else
            ' Converts the first Y column's unit to meters/sec by way of ft/sec.
            YPlotUnitFactor = Convert_to_FPS(mvarDecelUserRawData.YUnits(1)) * Convert_From_FPS("meters/sec")
        End If

        X = 0
        For i = 0 To NumDataPoints - 1
            ' With fit type 1 a polynomial is evaluated. X^j / factor^j equals (X / factor)^j, so
            ' the fit constants apply to X in raw units. Any other fit type interpolates the raw
            ' data instead.
            If DecelCurveFitType = 1 Then
                Y = DecelCurveFitConstant(0)
                For j = 1 To DecelNumCurveFitConsts - 1
                    Y += DecelCurveFitConstant(j) * X ^ j / XRawUnitFactor ^ j
                Next
            Else
                ' The interpolation is also done at the raw-unit X, matching the units of the
                ' stored data.
                Y = mvarDecelUserRawData.GetInterpolatedValue(X / XRawUnitFactor, 1, True, False, 0)
            End If

            ' Both branches give Y in the raw Y unit, so the one factor converts either result to
            ' meters/sec.
            Y *= YPlotUnitFactor

            XVals(i) = CType(X, Single)
            YVals(i) = CType(Y, Single)
            ' X grows by repeated addition, so the last sample can differ slightly from MaxX
            ' through Single rounding.
            X += XIncr
        Next
    End Sub

    ''' <summary>
    ''' Built once, on first access, with three entries. The longer labels chosen when GetAppNumber
    ''' returns 9 or 20 are fixed at that moment. Later calls return the cached dictionary
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
                mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_NONE, "None")
                If (GetAppNumber("") = 9 OrElse GetAppNumber("") = 20) Then
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_CLOSED, "Closed (stays closed)")
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_OPEN, "Open (stays open)")
                Else
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_CLOSED, "Closed")
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_OPEN, "Open")
                End If

            End If
            SpecialConditionOptions = mvarSpecialConditionOptions
        End Get
    End Property

    ''' <summary>
    ''' Appends each vbCrLf-separated entry of ErrorList to the property-definition lists
    ''' with status 0. An empty ErrorList adds nothing and returns True. Any exception is swallowed
    ''' and the function returns False, keeping the entries already added.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim bResult As Boolean = True
        Dim temp_str_array() As String

        Try
            If ErrorList.Length > 0 Then
                'Add to check list
                temp_str_array = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)

                ' The last piece after the final vbCrLf is skipped, so an entry without a
                ' trailing vbCrLf is dropped.
                For i As Integer = 0 To (temp_str_array.Count - 2)
                    Dim entryText As String = Mid(temp_str_array(i), 3)
                    ' The counter is raised first, then used both as the new upper bound and as
                    ' the slot to write. This keeps the two arrays the same size and fills them
                    ' from index 1.
                    mvarNumPropDefs += 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    ' The first two characters of each entry are dropped. An entry shorter than
                    ' three characters gives an empty string.
                    mvarPropDefString(mvarNumPropDefs) = entryText
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            Return bResult
        Catch ex As Exception
            ' Before False is returned, the exception text goes to the trace listeners, so a
            ' failure is visible only there.
            System.Diagnostics.Trace.WriteLine(ex.ToString())
            Return False
        End Try
    End Function

#End Region
End Class
