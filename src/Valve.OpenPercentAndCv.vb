Option Strict Off
Option Explicit On

Partial Friend Class Valve

    'Open % and Cv/Kv Relationship

    'Cv/Kv Calculation Selection

    Private mvarCharRangeability As Single
    Private mvarBaseAreaType As Integer
    Private mvarBaseAreaUnits As String

    ''' <summary>
    ''' Maps a Cv (or an XT when UseAsXT) to percent open, using only the rows of mvarOpenPctInfo
    ''' where both values pass the flag check. It returns GetSpecialOutputFlags(3, False) when fewer
    ''' than two rows qualify or no bracketing pair is found. LocalCV is passed ByRef but is not
    ''' changed.
    ''' </summary>
    Public Function GetOpenPctFromCV(ByRef LocalCV As Single, Optional ByVal UseAsXT As Boolean = False) As Single
        'Called when pressure profile for a valve needs to be calculated
        'cycles through each pressure profile at a given row in the OUT file
        'this subroutine then is called with the CV and returns the %Open
        'available at each pressure profile row

        Dim XValues() As Single
        Dim YValues() As Single
        Dim LowerPoint As Integer
        Dim UpperPoint As Integer
        Dim LocalOPen As Single
        Dim NumPoints As Integer
        Dim RowCount As Integer

        ' In EXE_Mode a run-time error does not stop the function. Execution continues at the next
        ' statement.
        If EXE_Mode Then On Error Resume Next

        'safety check incase there is no graph info
        With mvarOpenPctInfo
            ' This early exit counts valid points in column 1 only. The NumPoints check below
            ' applies to whichever column is actually read.
            If (.NumValidYDataPoints(1) < 2) Then
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'means that CV is always less than the first point or always greater
            If LocalCV < GetSpecialOutputFlags(0, True) Then
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'find the minimum x for smallest % open (exclude negative CV and XT values)
            '------------------------------------------
            NumPoints = 0

            'for data arrays, index row of 0 not used
            ReDim XValues(.NumDataPoints)
            ReDim YValues(.NumDataPoints)

            ' The axes are swapped. The table's Y column (Cv, or XT when UseAsXT) goes into
            ' XValues and percent open goes into YValues, so the lookup runs from Cv to percent.
            ' Rows failing either check are skipped, so NumPoints can be below NumDataPoints and
            ' indices 1 to NumPoints are packed with no gaps.
            For RowCount = 1 To .NumDataPoints
                If UseAsXT Then 'look for point with smallest X value
                    If (.YValue(RowCount, 3) > GetSpecialOutputFlags(0, True)) _
                    And (.XValue(RowCount) > GetSpecialOutputFlags(0, True)) Then
                        NumPoints = NumPoints + 1
                        XValues(NumPoints) = .YValue(RowCount, 3)
                        YValues(NumPoints) = .XValue(RowCount)
                    End If
                Else 'check data points for: -9999 Cv or -9999 %open or 0% open
                    If (.YValue(RowCount, 1) > GetSpecialOutputFlags(0, True)) _
                    And (.XValue(RowCount) > GetSpecialOutputFlags(0, True)) Then
                        NumPoints = NumPoints + 1
                        XValues(NumPoints) = .YValue(RowCount, 1)
                        YValues(NumPoints) = .XValue(RowCount)
                    End If
                End If
            Next RowCount

            'check valid number of points
            If (NumPoints < 2) Then
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'check minimum x value
            If CommonNumbers.NearRealNumbers(LocalCV, XValues(1), 0.99999) Then
                GetOpenPctFromCV = YValues(1)
                Exit Function
            End If

            'check maximum x value
            If CommonNumbers.NearRealNumbers(LocalCV, XValues(NumPoints), 0.99999) Then
                GetOpenPctFromCV = YValues(NumPoints)
                Exit Function
            End If

            ' Outside the table the line through the two end points is extended, not clamped, so
            ' the result can fall outside the table's range.
            If LocalCV < XValues(1) Then 'extrapolate
                LowerPoint = 1
                UpperPoint = 2
            ElseIf LocalCV > XValues(NumPoints) Then ' extrapolate
                ' Taking NumPoints - 1 is only valid because the check above guarantees at least
                ' two points.
                LowerPoint = NumPoints - 1
                UpperPoint = NumPoints
            Else 'interpolate for the % open
                'find the proper points
                LowerPoint = -1
                ' The search takes the first point whose Cv is above LocalCV, so it assumes the
                ' filtered Cv values rise row by row. If they do not, the pair found can be the
                ' wrong one, or none is found, LowerPoint stays -1 and the flag value is returned.
                For RowCount = 2 To NumPoints
                    If (LocalCV < XValues(RowCount)) Then
                        LowerPoint = RowCount - 1
                        UpperPoint = RowCount
                        Exit For
                    End If
                Next RowCount
            End If

            'using linear interpolation find % open
            If LowerPoint >= 1 Then
                ' Example: the filtered points are Cv 10 at 20% and Cv 30 at 60%. LocalCV 20 gives
                ' 40%. LocalCV 40 extends the same line to 80%.
                LocalOPen = CommonNumbers.Interpolate_Y(LocalCV, _
                                           XValues(LowerPoint), XValues(UpperPoint), _
                                           YValues(LowerPoint), YValues(UpperPoint))
                GetOpenPctFromCV = LocalOPen
            Else
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
            End If
        End With

    End Function

    ''' <summary>
    ''' This is the inverse of GetOpenPctFromCV. It maps percent open to Cv, or to XT when FindXT is
    ''' set, over the same filtered rows, and returns the same flag on failure.
    ''' </summary>
    Public Function GetCVFromOpenPercent(ByRef LocalOpenPct As Single, Optional ByVal FindXT As Boolean = False) As Single
        'Called when pressure profile for a valve needs to be calculated
        'cycles through each pressure profile at a given row in the OUT file

        Dim XValues() As Single
        Dim YValues() As Single
        Dim LowerPoint As Integer
        Dim UpperPoint As Integer
        Dim LocalOPen As Single
        Dim NumPoints As Integer
        Dim RowCount As Integer

        If EXE_Mode Then On Error Resume Next

        'safety check incase there is no graph info
        With mvarOpenPctInfo
            If (.NumValidYDataPoints(1) < 2) Then
                GetCVFromOpenPercent = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'means that CV is always less than the first point or always greater
            If LocalOpenPct < GetSpecialOutputFlags(0, True) Then
                GetCVFromOpenPercent = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'find the minimum x for smallest % open (exclude negative CV and XT values)
            '------------------------------------------
            NumPoints = 0

            'for data arrays, index row of 0 not used
            ReDim XValues(.NumDataPoints)
            ReDim YValues(.NumDataPoints)

            ' The same filter and swap as GetOpenPctFromCV. Column 3 is read when FindXT is set
            ' and column 1 otherwise.
            For RowCount = 1 To .NumDataPoints
                If FindXT Then 'look for point with smallest X value
                    If (.YValue(RowCount, 3) > GetSpecialOutputFlags(0, True)) _
                    And (.XValue(RowCount) > GetSpecialOutputFlags(0, True)) Then
                        NumPoints = NumPoints + 1
                        XValues(NumPoints) = .YValue(RowCount, 3)
                        YValues(NumPoints) = .XValue(RowCount)
                    End If
                Else 'check data points for: -9999 Cv or -9999 %open or 0% open
                    If (.YValue(RowCount, 1) > GetSpecialOutputFlags(0, True)) _
                    And (.XValue(RowCount) > GetSpecialOutputFlags(0, True)) Then
                        NumPoints = NumPoints + 1
                        XValues(NumPoints) = .YValue(RowCount, 1)
                        YValues(NumPoints) = .XValue(RowCount)
                    End If
                End If
            Next RowCount

            'check valid number of points
            If (NumPoints < 2) Then
                GetCVFromOpenPercent = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'check minimum percent
            If CommonNumbers.NearRealNumbers(LocalOpenPct, YValues(1), 0.99999) Then
                GetCVFromOpenPercent = XValues(1)
                Exit Function
            End If

            'check maximum percent
            If CommonNumbers.NearRealNumbers(LocalOpenPct, YValues(NumPoints), 0.99999) Then
                GetCVFromOpenPercent = XValues(NumPoints)
                Exit Function
            End If

            If LocalOpenPct < YValues(1) Then 'extrapolate
                LowerPoint = 1
                UpperPoint = 2
            ElseIf LocalOpenPct > YValues(NumPoints) Then 'extrapolate
                LowerPoint = NumPoints - 1
                UpperPoint = NumPoints
            Else 'interpolate for the % open
                'find the proper points
                LowerPoint = -1
                ' The same search runs on percent open here, so it assumes the filtered YValues
                ' rise row by row. Otherwise LowerPoint can stay -1 and the flag value is
                ' returned.
                For RowCount = 2 To NumPoints
                    If (LocalOpenPct < YValues(RowCount)) Then
                        LowerPoint = RowCount - 1
                        UpperPoint = RowCount
                        Exit For
                    End If
                Next RowCount
            End If

            'using linear interpolation find CV from %Open given
            If LowerPoint >= 1 Then
                ' The arguments are in the reverse order from GetOpenPctFromCV, so this
                ' interpolates along percent and returns Cv. Example: 20% at Cv 10 and 60% at Cv
                ' 30, so 40% open gives Cv 20.
                LocalOPen = CommonNumbers.Interpolate_Y(LocalOpenPct, _
                                           YValues(LowerPoint), YValues(UpperPoint), _
                                           XValues(LowerPoint), XValues(UpperPoint))
                GetCVFromOpenPercent = LocalOPen
            Else
                GetCVFromOpenPercent = GetSpecialOutputFlags(3, False)
            End If
        End With

    End Function

    ''' <summary>
    ''' Maps a Cv to the cross-sectional area held in Y column 2 of the open percent table. The
    ''' table is interpolated and extrapolated the same way as in GetOpenPctFromCV.
    ''' </summary>
    Public Function GetAreaFromCV(ByRef LocalCV As Single) As Single
        'this function returns from the Cv/Kv Pct Pipe Data the cross-sectional area (second Y column).
        'The local CV is found by modifying the regular Cv value from the pressure profile and finding the open pct from
        'the % Pipe Data.  Then, it is used in this function to find the corresponding area for the open % found previously.

        Dim XValues() As Single
        Dim YValues() As Single
        Dim LowerPoint As Integer
        Dim UpperPoint As Integer
        Dim LocalArea As Single
        Dim NumPoints As Integer
        Dim RowCount As Integer

        If EXE_Mode Then On Error Resume Next

        'safety check incase there is no graph info
        With mvarOpenPctInfo
            If (.NumValidYDataPoints(1) < 2) Then
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'means that Cv is always less than the first point or always greater
            If LocalCV < GetSpecialOutputFlags(0, True) Then
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'find the minimum x for smallest % open (exclude negative Cv and XT values)
            '------------------------------------------
            NumPoints = 0

            'for data arrays, index row of 0 not used
            ReDim XValues(.NumDataPoints)
            ReDim YValues(.NumDataPoints)

            ' Rows are kept only when both Cv (column 1) and area (column 2) pass the check.
            ' Percent open is not looked at here.
            For RowCount = 1 To .NumDataPoints
                'check data points for: -9999 Cv or -9999 %open or 0% open
                If (.YValue(RowCount, 1) > GetSpecialOutputFlags(0, True)) _
                    And (.YValue(RowCount, 2) > GetSpecialOutputFlags(0, True)) Then
                    NumPoints = NumPoints + 1
                    XValues(NumPoints) = .YValue(RowCount, 1)
                    YValues(NumPoints) = .YValue(RowCount, 2)
                End If
            Next RowCount

            'check valid number of points
            If (NumPoints < 2) Then
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            'check minimum Cv
            If CommonNumbers.NearRealNumbers(LocalCV, XValues(1), 0.99999) Then
                GetAreaFromCV = YValues(1)
                Exit Function
            End If

            'check maximum Cv
            If CommonNumbers.NearRealNumbers(LocalCV, XValues(NumPoints), 0.99999) Then
                GetAreaFromCV = YValues(NumPoints)
                Exit Function
            End If

            If LocalCV < XValues(1) Then 'extrapolate
                LowerPoint = 1
                UpperPoint = 2
            ElseIf LocalCV > XValues(NumPoints) Then 'extrapolate
                LowerPoint = NumPoints - 1
                UpperPoint = NumPoints
            Else 'interpolate for the % open
                'find the proper points
                LowerPoint = -1
                ' This assumes the filtered Cv values rise row by row, as in GetOpenPctFromCV.
                For RowCount = 2 To NumPoints
                    If (LocalCV < XValues(RowCount)) Then
                        LowerPoint = RowCount - 1
                        UpperPoint = RowCount
                        Exit For
                    End If
                Next RowCount
            End If

            'using linear interpolation find cross-sectional area from Cv given
            If LowerPoint >= 1 Then
                LocalArea = CommonNumbers.Interpolate_Y(LocalCV, _
                                           XValues(LowerPoint), XValues(UpperPoint), _
                                           YValues(LowerPoint), YValues(UpperPoint))
                GetAreaFromCV = LocalArea
            Else
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
            End If
        End With

    End Function

    ''' <summary>
    ''' With TerminateObject set, the data set is released. InitializeJctType is what creates a new
    ''' one, so call this with False only while a set exists.
    ''' </summary>
    Public Sub ClearAllOpenPctData(Optional ByRef TerminateObject As Boolean = False)
        If TerminateObject Then
            mvarOpenPctInfo = Nothing
        Else
            With mvarOpenPctInfo
                .ClearAllXYData()
                ' Three Y columns are kept: column 1 is read as Cv, column 2 as area and column 3
                ' as XT by the lookups above.
                .ResetNumYGroups(3)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .YUnits(3) = "None"
            End With
        End If
    End Sub

    'Loss Multipliers

    ''' <summary>
    ''' The two multiplier values are reset to 1 in both branches, including when the data set is
    ''' released.
    ''' </summary>
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)
        If TerminateObject Then
            mvarLossMultipliers = Nothing
        Else
            With mvarLossMultipliers
                .ClearAllXYData()
                .ResetNumYGroups(8) 'Valve LM data contains Re, LM, Cd, Xt, None
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .YUnits(3) = "None"
                .YUnits(4) = "None"
                .YUnits(5) = "None"
                .YUnits(6) = "None"
                .YUnits(7) = "None"
                .YUnits(8) = "None"
            End With
        End If
        mvarLossMultiplierValue = 1.0#
        mvarCdAMultiplierValue = 1.0#
    End Sub

    'Transient Control Info Arrays

    'should be boolean but backward compatibility

    Private mvarBaseAreaSqFt As Single
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean
    Public JctHasEvents As Boolean
    Public JctHasCostData As Boolean
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean 'if false is the same for both upstream and downstream flow

    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Public JctTypeName As String

    'stores the maxpipes value for each joint
    Private mvarMaxNumPipes As Integer

    Private mvarLossMultiplierValue As Single
    Private mvarCdAMultiplierValue As Single



    'Volume Tank Related Data


    ''' <summary>
    ''' Sets every valve default and returns the type name, the maximum pipe count and a special
    ''' condition of 0 through the ByRef arguments. It creates new data sets for the loss
    ''' multipliers, open percent and transient data, replacing any held before.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        'set the type name of each joint (put all of the default values here)
        'the name associated with each joint type
        'and set the special condition default for each joint type

        Dim I As Integer 'generic counter
        Dim J As Integer 'generic counter

        If EXE_Mode Then On Error Resume Next

        LoadFlag = False

        ' JctTypeName and mvarMaxNumPipes are only read here, so they must be set before this call
        ' for the caller to get useful values.
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = 0

        'one model per componenet
        '---------------------------

        'Pressurization Data
        ExitType = 0

        LossType = 1
        PressureType = ComponentData.ParameterData.PressureType
        PressureUnits = "None"
        FlowType = ComponentData.ParameterData.FlowType
        FlowUnits = "None"
        MaxGraphX = -1

        'pressurization data
        CurveFitType = 1
        NumCurveFitConsts = 5
        ' This makes five constants, indices 0 to 4, all set to zero below.
        ReDim mvarCurveFitConstant(0 To NumCurveFitConsts - 1)
        For I = 0 To (NumCurveFitConsts - 1)
            mvarCurveFitConstant(I) = 0.0#
        Next I
        BackPressureType = ComponentData.ParameterData.PressureType
        BackPressure = 0.0#
        BackPressureUnits = "None"
        BackTemperature = 0.0#
        BackTemperatureUnits = "None"
        RestrictedArea = 0.0#
        RestrictedAreaUnits = "None"
        Darby3KLossType = -1
        EquivLengthLossType = -1
        LossValueUser = -1
        LossValueUser2 = -1
        LossValueUser3 = -1
        EquivLengthUnits = "None"
        mvarCharRangeability = -1
        mvarBaseAreaType = 0 'CvAreaFixed = 0, CvAreaVary = 1
        mvarBaseAreaValue = 0.0#
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0.0#
        SpecialLossType = 0
        CvKvFromTable = 0
        ValveSource = valveSourceEnum.valveSourceUser
        AddLossID = 0
        AddLossIndex = 0
        IDUnits = "None"

        FD = 0.0#
        FL = 0.0#
        ID = 0.0#
        RedPortType = 15
        PortDia = 0.0#
        InletAngle = 0.0#
        OutletAngle = 0.0#
        RedPortUnits = "None"
        AngleSame = True
        UseRedPortLoss = False
        'reducer dia 1 and dia 2 contain different values for
        'valve diameters when they are being changed
        XtSet(0, diaChangeEnum.diaInput)

        'Loss Multiplier data object
        mvarLossMultipliers = New RawDataSet
        With mvarLossMultipliers
            ' This must match the eight Y columns that ClearAllLossMultipliers resets.
            .ResetNumYGroups(8)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"
            .YUnits(4) = "None"
            .YUnits(5) = "None"
            .YUnits(6) = "None"
            .YUnits(7) = "None"
            .YUnits(8) = "None"
        End With
        mvarLossMultiplierValue = 1.0#
        mvarCdAMultiplierValue = 1.0#

        'one model per componenet
        '---------------------------
        'Open % and CV Relationship
        mvarOpenPctInfo = New RawDataSet
        With mvarOpenPctInfo
            .ResetNumYGroups(3)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"

        End With
        ' Under Option Strict Off, False is stored in this Integer as 0.
        mvarOptimizeFlag = False
        Call ClearConstraints()

        JctCostDBDesc = "NA"
        RefDensityType = refdensityEnum.NoCorrection
        RefDensityUserUnits = "None"

        'initialize each transient data type
        For J = 0 To (2 - 1)
            'initialize the raw data set
            mvarTransientData(J) = New RawDataSet
            ' Only indices 0 and 1 are filled. None of the transient or event arrays is resized in
            ' this sub, so each must already hold index 1 or the assignment fails.
            With mvarTransientData(J)
                .ResetNumYGroups(2)
                .XUnits = ComponentData.ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
                .YUnits(2) = "None"
            End With

            'initialize the event control variables
            mvarEventParameter(J) = -1
            mvarEventOperator(J) = -1
            mvarEventValueUnits(J) = "None"
            mvarEventFirstLocation(J) = -1
            mvarEventFirstObject(J) = -1
            mvarEventSecondLocation(J) = -1
            mvarEventSecondObject(J) = -1
        Next J
        PctDependentValues = 0
        TransientSpecialCondition = 0 'default to none
        ' Both entries start as 0, the no repeat setting.
        mvarRepeatTransient(0) = 0
        mvarRepeatTransient(1) = 0
        AbsoluteTime = 0
        XtSource = 0
        GroveFlexflowUsed = False

        JctHasPipeValues = False
        JctHasRestrictedArea = True
        JctHasConstraints = True
        JctHasEvents = True
        JctHasCostData = True

        JctSupportsSpecialCondition = True
        JctSupportsTransientData = True
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = True
        NumTransientOutput = 0

        NumTransientDataTypes = 0 'zero indexed

        'VESSEL JCT line only
        FillingDrainingVentable = False
        FillingDrainingCdArea = 0.0# 'conditional input is automatic
        FillingDrainingCdAreaUnits = "None"
        FillingDrainingExternalTemperature = 0.0#
        FillingDrainingExternalTemperatureUnits = "None"

    End Sub

    Public Sub TransientUpdate()
        'this handles the transient update for each joint

    End Sub

    ''' <summary>
    ''' Copies only ValveSource, the Darby 3K and equivalent length loss types, LossValueUser and
    ''' EquivLengthUnits. LossValueUser2, LossValueUser3 and every other setting on CustJct are left
    ''' as they are.
    ''' </summary>
    Public Sub TransferNonCustomJctType(ByRef CustJct As CustomJct)

        ' In EXE_Mode a failed assignment is skipped and the remaining fields are still copied.
        If EXE_Mode Then On Error Resume Next

        'multiplier
        CustJct.InternalJctObj.ValveSource = ValveSource
        CustJct.InternalJctObj.Darby3KLossType = Darby3KLossType
        CustJct.InternalJctObj.EquivLengthLossType = EquivLengthLossType
        CustJct.InternalJctObj.LossValueUser = LossValueUser
        CustJct.InternalJctObj.EquivLengthUnits = EquivLengthUnits

    End Sub
End Class
