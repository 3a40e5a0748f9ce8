Option Strict Off
Option Explicit On
Imports System.Text
''' <summary>
''' Holds one curve: an x column and NumYGroups y columns. All arrays are 1-based and element 0
''' is unused. Y is stored as (column, point). The raw arrays keep the entered units. The solver
''' arrays are a converted copy, rebuilt only by SetupArraysInSolverUnits or
''' SetupCompressorMapArraysInSolverUnits, so raw edits through SetXValue, SetYValue, AddXYData
''' or RemoveRow leave them stale until one of those runs again. Search routines treat a y value
''' that is not above GetSpecialOutputFlags(0, False) as missing.
''' </summary>
Friend Class RawDataSet
    Implements IEquatable(Of RawDataSet)

    'Declare a class for key reference (type is a string)
    Public RefKey As String

    'Type of object referencing this DataSet (tjct, vlv, orif, hxr, fan, comp, plant, etc...)
    Public RefObjType As Integer

    Private mvarNumYGroups As Integer 'Declare integer for the number of y variable groups
    Private mvarNumDataPoints As Integer 'Declare integer for the number of data points

    Public XUnits As String 'Declare one string for the XUnits string - this is for the string name of the Xunit
    Private mvarYUnits() As String 'Declare array for the Y Unit names - goes from 1 to mvarnumygroups


    'These 2 variable combinations (XValue and YValue) will store the "Raw" point information as set by
    'other objects such as pumps - subtle differences between the raw points and the solver points
    'Note that all variables starting with "Mvar" are stored in the object (XDATA and YData
    'Raw values below)
    Private mvarXValue() As Single
    ''' <summary>
    ''' Points are the second index because ReDim Preserve can only change the last dimension.
    ''' </summary>
    Private mvarYValue(,) As Single

    'For holding the raw data header column names (can be used to store names from a data file)
    Friend HeaderColumnNames As New System.Collections.Generic.List(Of String)

    'Determines what type of curve fit to do (or the curve fit type to use)
    Friend CurveType As GlobalDeclarations.curvefittypeEnums = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial

    'Used in DC_DataSourcesForm to help match up dataset with components
    Public TempObjIndex As Integer

    'numrefobjects contains the number of references to the raw data object. RefObjTag() contains the
    '"tag" or identifier of each object and RefObjType contains the type of object this is (couple with the
    'tag). For instance, a turbine characteristics referenced curve might use a raw data set to store the
    'thrust coefficient curve. In this case, the numrefobjects is 1, the reftagptr(1) might point to the
    'instance of turbine characteristics object. The RefObjType(1) would tell you what type of object (hxr, turbine
    'characteristics, etc....) this particular data was being referenced for.
    Private mvarNumRefObjects As Integer
    Private mvarRefObjTag() As Integer 'For holding the actual reference object pointer
    Private mvarRefObjTagScenarioNum() As Integer 'Holds the scenario index value

    'XSolver will store the actual values that will be used in any calls. For instance, the required steady state
    'loss curve will be used by the solver in absolute units. To avoid converting from SI units every time
    'the data is needed for the solver (Or is used in a unit conversion of cv graph), a raw set  of XSolver data
    'is hard coded into an array and stored for immediate access.
    Private mvarXSolver() As Single
    Private mvarYSolver(,) As Single
    ''' <summary>
    ''' Filled only by SetupArraysInCvUnits and read only when ValveWithKData is set.
    ''' </summary>
    Private mvarYSolverCv(,) As Single 'This stores Kv ratio for valve with K data (mvarYSolver/sqrt(Preference Volume Flow Rate)
    Public DeltaXSolver As Single 'Deltas for quickening lookup routines
    Public MaxXSolver As Single
    Public MinXSolver As Single
    ''' <summary>
    ''' Set by GetInterpolatedValue only. The solver-unit version never updates it.
    ''' </summary>
    Public ActualXValueUsed As Single 'more hack-ish but yes. This variable is used when a y value is required
    'and it is not specified with x. It returns the lowest x whose associated y is greater than 0 or a special
    'flag if no appropriate y is found. This x is stored here so that it is available without resorting to
    'adding another call to find out

    'These are three constants for the polynomial approximation of the function (a(x^2)+bx+c)
    Private mvarAConstant() As Single
    Private mvarBConstant() As Single
    Private mvarCConstant() As Single

    'This routine is to remove ycolumn data with index "Column" - note that
    'for raw data objects with only ONE ygroup, this routine will do nothing
    Public Sub RemoveYColumn(ByRef Column As Integer)
        ' Under On Error Resume Next a failing statement is skipped and execution continues,
        ' so a bad index gives a default 0 or a partial result instead of an exception.
        If EXE_Mode Then On Error Resume Next
        Dim j As Integer
        Dim i As Integer

        'For raw datasets with only ONE ycolumn, do nothing (every other
        'column object must have at least one column of data from which
        'to get abscissa values). This therefore requires that if you want
        'to change the ysize to delete an "empty" ycolumn, you have to
        'work it in REVERSE.
        If mvarNumYGroups = 1 Then
            Exit Sub
        End If

        ' Example: with 3 columns, removing column 1 moves column 2 to 1 and column 3 to 2,
        ' and the count becomes 2.
        For j = Column + 1 To mvarNumYGroups
            mvarYUnits(j - 1) = mvarYUnits(j)
            For i = 1 To mvarNumDataPoints
                mvarYValue(j - 1, i) = mvarYValue(j, i)
            Next i
        Next j

        mvarNumYGroups = mvarNumYGroups - 1

    End Sub

    ''' <summary>
    ''' Copies keys, units, raw points and references. The solver arrays are left empty by
    ''' ClearAllXYData, so they must be rebuilt after the copy.
    ''' </summary>
    Public Sub CopyMeFrom(ByRef OtherRawDataSet As RawDataSet)
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer, j As Integer, DummyIndex As Integer

        With OtherRawDataSet
            RefKey = .RefKey
            RefObjType = .RefObjType
            TempObjIndex = .TempObjIndex

            mvarNumYGroups = .NumYGroups
            ' The group count set just above survives this call. The units and data do not.
            ClearAllXYData()
            ResetNumYGroups(mvarNumYGroups)

            XUnits = .XUnits
            For i = 1 To mvarNumYGroups
                mvarYUnits(i) = .YUnits(i)
            Next i

            ' Sets NumDataPoints to the final count first, so each AddXYData below overwrites
            ' row i instead of growing the table.
            ReDimNumRows(.NumDataPoints, False)
            For i = 1 To .NumDataPoints
                DummyIndex = AddXYData(.XValue(i), .YValue(i, 1), 1, i)
                For j = 2 To .NumYGroups
                    DummyIndex = AddXYData(.XValue(i), .YValue(i, j), j, i)
                Next j
            Next i

            'Must remove references first
            ClearAllReferences(0)
            'Must add reference objects for each data point (in same order)
            For i = 1 To .NumRefObjects
                ' The list was just emptied, so the first add takes the source's RefObjType.
                ' Every later add passes the same type and is accepted.
                DummyIndex = AddRefObj(.RefObject(i), .RefObjectScenarioNum(i), .RefObjType)
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Interpolates on raw data. If YDataColumn exceeds NumYGroups or there are no points, the
    ''' result is GetSpecialOutputFlags(3, False). A single point returns its y. Missing y
    ''' values are skipped, so the line is drawn between the nearest valid points around the
    ''' gap. When StartIndex is passed non-zero, it is updated so that repeated calls with
    ''' rising x can resume the search. ActualXValueUsed is set only when the full search runs,
    ''' not on the early exits.
    ''' </summary>
    Public Function GetInterpolatedValue(ByRef IndependentValue As Single,
                                Optional ByRef YDataColumn As Integer = 1,
                                Optional ByRef AllowExtrapolation As Boolean = True,
                                Optional ByRef ForceToNextHighest As Object = False,
                                Optional ByRef StartIndex As Integer = 0) As Single
        If EXE_Mode Then On Error Resume Next
        Dim LeftPoint As Integer, RightPoint As Integer
        Dim ReturnVal As Single, InterpolatedY As Single
        Dim IIndex As Integer, StartingIndex As Integer
        Dim DataWasExtrapolated As Boolean

        If YDataColumn > mvarNumYGroups Then
            GetInterpolatedValue = GetSpecialOutputFlags(3, False)
            Exit Function
        End If

        If mvarNumDataPoints < 2 Then
            If mvarNumDataPoints = 1 Then
                GetInterpolatedValue = mvarYValue(YDataColumn, 1)
            Else
                GetInterpolatedValue = GetSpecialOutputFlags(3, False)
            End If
            Exit Function
        End If

        LeftPoint = 0
        RightPoint = 0

        'This initialization is required for the "if then" statement that decides
        '(pre-interpolation) whether to set the x=x data point if a point has the same
        'x value as defined input x variable
        DataWasExtrapolated = False

        'Check whether IV is outside of limits before doing any interpolations -
        '(this is done to see whether iv matches a data point exactly, in which
        '(case we already know what y is.
        'The NearRealNumbers function call is required if the IndepenVar is very
        'close to being within the limits of the datapoints but only by a very, very small amount
        If StartIndex = 0 Then
            ' The exact-match shortcut tests a single point only: x(1) when StartIndex is 0,
            ' the last point when StartIndex is beyond the table, otherwise x(StartIndex). A
            ' match at any other point goes through the search below.
            If NearRealNumbers(IndependentValue, mvarXValue(1)) Then
                GetInterpolatedValue = mvarYValue(YDataColumn, 1)
                Exit Function
            End If
        ElseIf StartIndex > mvarNumDataPoints Then
            If NearRealNumbers(IndependentValue, mvarXValue(mvarNumDataPoints)) Then
                GetInterpolatedValue = mvarYValue(YDataColumn, mvarNumDataPoints)
                Exit Function
            End If
        Else
            If NearRealNumbers(IndependentValue, mvarXValue(StartIndex)) Then
                GetInterpolatedValue = mvarYValue(YDataColumn, StartIndex)
                Exit Function
            End If
        End If


        ' Resumes at StartIndex only while the point before it is still below the requested x.
        ' Example: x 0,10,20,30 with StartIndex 3: for 15, x(2)=10 is below, so the search
        ' starts at row 3; for 5, x(2)=10 is not below, so it restarts at row 1. With two
        ' points or fewer it always starts at row 1.
        If StartIndex > 1 And mvarNumDataPoints > 2 Then
            StartingIndex = StartIndex
            If mvarXValue(StartingIndex - 1) >= IndependentValue Then
                StartingIndex = 1
            End If
        Else
            StartingIndex = 1
        End If

        For IIndex = StartingIndex To mvarNumDataPoints
            If mvarXValue(IIndex) >= IndependentValue Then 'Look for greater value
                If mvarYValue(YDataColumn, IIndex) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                    RightPoint = IIndex
                    Exit For
                End If
            End If
        Next IIndex

        ' Step lookup: returns the y of the first valid point at or above x without
        ' interpolating.
        If ForceToNextHighest And (RightPoint > 0) Then
            LeftPoint = 0
        ElseIf RightPoint > 0 Then
            For IIndex = RightPoint - 1 To 1 Step -1 'Look for lesser value
                If mvarYValue(YDataColumn, IIndex) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                    LeftPoint = IIndex
                    Exit For
                End If
            Next IIndex
            ' X lies below the first valid point. The next valid point above is taken and the
            ' pair is swapped, so the line through the first two valid points is extended
            ' downward. With only one valid point the swap leaves RightPoint at 0 and that
            ' point's y is returned.
            If LeftPoint = 0 Then
                DataWasExtrapolated = True
                For IIndex = RightPoint + 1 To mvarNumDataPoints
                    If mvarYValue(YDataColumn, IIndex) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        LeftPoint = IIndex
                        Exit For
                    End If
                Next IIndex
                'Swap the RightPointerToData and LeftPointerToData
                SwapIntegers(RightPoint, LeftPoint)
            End If
        Else
            'We've reached here because IndependentValue is greater than ALL values in the x array -
            'set so extrapolation is run using the slope between the last two points
            DataWasExtrapolated = True
            ' X lies above every point. Scanning from the end, the last valid point becomes
            ' RightPoint and the valid point before it becomes LeftPoint, so extrapolation
            ' follows the last two valid points.
            For IIndex = mvarNumDataPoints To 1 Step -1
                If RightPoint = 0 Then
                    If mvarYValue(YDataColumn, IIndex) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        RightPoint = IIndex
                        If ForceToNextHighest And (RightPoint > 0) Then
                            LeftPoint = 0
                            Exit For
                        End If
                    End If
                Else
                    If mvarYValue(YDataColumn, IIndex) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        LeftPoint = IIndex
                        Exit For
                    End If
                End If
            Next IIndex
        End If

        If LeftPoint = 0 And RightPoint = 0 Then
            ReturnVal = GetSpecialOutputFlags(3, False)
            'This is a hack-ish solution to a problem that probably shouldn't be handled here..however,
            'many times there is a need to retrieve the X value associated with a NON zero y value, such
            'as in the case of loss factor curves for curved duct mitres (in which y can start non-zero). The variable
            'ActualXValueUsed is set to the x associated with the first non-zero y value but since this info
            'is not returned it is a tad awkward to access it. It is not always necessary to get x or y associated
            'with the first non-zero y however, so better to not automatically do any calcs against y = zero.
            ActualXValueUsed = GetSpecialOutputFlags(3, False)
        ElseIf LeftPoint = 0 Then
            'if no leftpointer was found, set returnval
            'to the y at the right pointer
            ReturnVal = mvarYValue(YDataColumn, RightPoint)
            ActualXValueUsed = mvarXValue(RightPoint)
        ElseIf RightPoint = 0 Then
            'the reverse of the above
            ReturnVal = mvarYValue(YDataColumn, LeftPoint)
            ActualXValueUsed = mvarXValue(LeftPoint)
        Else


            ' A hit exactly on a point followed by a point with the same x (a vertical step)
            ' returns the mean of the two y values. Example: rows x 10,10 with y 2,4 at x=10
            ' give 3. This is not applied when RightPoint is one of the last two rows.
            If RightPoint < mvarNumDataPoints - 1 And mvarXValue(RightPoint) = IndependentValue Then
                'Found last, NON-ZERO x point, so don't bother with interpolation
                If mvarXValue(RightPoint) = mvarXValue(RightPoint + 1) Then
                    ReturnVal = (mvarYValue(YDataColumn, RightPoint) +
                                 mvarYValue(YDataColumn, RightPoint + 1)) / 2
                Else
                    ReturnVal = mvarYValue(YDataColumn, RightPoint)
                End If

            ElseIf Not AllowExtrapolation And DataWasExtrapolated Then
                ' Clamps to the y of the nearer valid end instead of extending the line.
                If IndependentValue <= mvarXValue(LeftPoint) Then
                    ReturnVal = mvarYValue(YDataColumn, LeftPoint)
                Else
                    ReturnVal = mvarYValue(YDataColumn, RightPoint)
                End If
            Else

                InterpolatedY = Interpolate_Y(IndependentValue, mvarXValue(LeftPoint), mvarXValue(RightPoint), mvarYValue(YDataColumn, LeftPoint), mvarYValue(YDataColumn, RightPoint))
                ReturnVal = InterpolatedY

            End If
            ' Records the requested x even when the result above was clamped to an end value.
            ActualXValueUsed = IndependentValue
        End If

        'Assign value of InterpolateValue function
        GetInterpolatedValue = ReturnVal

        ' Writes RightPoint back to the caller. A RightPoint of 0 makes the next call search
        ' from the start.
        If StartIndex > 0 And mvarNumDataPoints > 2 Then
            StartIndex = RightPoint
        End If

    End Function

    'This duplicate version of getinterpolatedvalue will get interpolate values from the solver array instead of array
    'with original data points in it. This is for compressor curves in which the efficiency curve varies. To
    'speed things along, search can begin at value specified by user (for efficiency, the startindex value), if
    'startindex is zero, the routine defaults to the start of the array.
    Public Function GetInterpolatedValueSolverUnits(ByVal IndependentValue As Single, Optional ByVal YDataColumn As Integer = 1, Optional ByVal AllowExtrapolation As Boolean = True, Optional ByRef StartIndex As Integer = 0, Optional ByRef DataWasExtrapolated As Boolean = False,
                                           Optional ByVal ValveWithKData As Boolean = False, Optional ByVal TableInDescendingOrder As Boolean = False) As Single
        'Description:
        'Returns an interpolated value corresponding to the independent
        'variable point passed to it. Three independent arguments are
        'required: the independent variable, the data column with which
        'the variable is associated, and whether or not to extrapolate the y
        'value, beyond relative maximum and minimum values.
        'Usage:
        '1. OldRawObj.GetInterpolatedValue(100.0, 2, true)
        'This example would retrieve the y value associated with independent
        'value 100.0, select from data column #2 and extypolate the y value beyond the
        'relative max and min.
        '2. ObjectXXX.GetInterpolatedValue(1000.0, 1, false)
        'This example would retrieve the y value associated with independent value 1000.0,
        'select data from column 1 and would not extrapolate outside of the max and min range.
        'Formal input parameters:
        '   IndependentValue - independent variable under consideration
        '   Column - y value column from which to extrapolate. Default = 1
        '   AllowExtrapolation - boolean value, true means extrapolate beyond
        '   stored min and max values, false means return zero y value for x
        '   values outside of min and max range. Default = true
        'Returns:
        '   Returns a single variable - this is the y value found to correspond to the given independent variable
        If EXE_Mode Then On Error Resume Next


        ' Same search rules as GetInterpolatedValue, but on the solver arrays. It never sets
        ' ActualXValueUsed. DataWasExtrapolated is only ever set True here and never cleared,
        ' so the caller must reset it before each call.
        Dim LeftPoint As Integer, RightPoint As Integer
        Dim ReturnVal As Single, InterpolatedY As Single
        Dim StartingIndex As Integer
        Dim WasExtrapolated As Boolean

        If YDataColumn > mvarNumYGroups Then GetInterpolatedValueSolverUnits = GetSpecialOutputFlags(3, False) : Exit Function
        If mvarNumDataPoints < 2 Then
            If mvarNumDataPoints = 1 Then
                GetInterpolatedValueSolverUnits = mvarYSolver(YDataColumn, 1)
            Else
                GetInterpolatedValueSolverUnits = GetSpecialOutputFlags(3, False)
            End If
            Exit Function
        End If

        LeftPoint = 0
        RightPoint = 0
        WasExtrapolated = False

        'Check whether IV is outside of limits before doing any interpolations -
        '(this is done to see whether iv matches a data point exactly, in which
        '(case we already know what y is.
        'The NearRealNumbers function call is required if the IV is very close to
        'being within the limits of the datapoints but only by a very, very small amount
        If StartIndex = 0 Then
            If NearRealNumbers(IndependentValue, mvarXSolver(1)) Then
                GetInterpolatedValueSolverUnits = mvarYSolver(YDataColumn, 1)
                Exit Function
            End If
        ElseIf StartIndex > mvarNumDataPoints Then
            If NearRealNumbers(IndependentValue, mvarXSolver(mvarNumDataPoints)) Then
                GetInterpolatedValueSolverUnits = mvarYSolver(YDataColumn, mvarNumDataPoints)
                Exit Function
            End If
        Else
            If NearRealNumbers(IndependentValue, mvarXSolver(StartIndex)) Then
                GetInterpolatedValueSolverUnits = mvarYSolver(YDataColumn, StartIndex)
                Exit Function
            End If
        End If

        ' Resumes at StartIndex only when it lies inside the table and the point before it is
        ' still below x.
        If StartIndex > 1 And mvarNumDataPoints > 2 And StartIndex <= mvarNumDataPoints Then
            StartingIndex = StartIndex
            If mvarXSolver(StartingIndex - 1) >= IndependentValue Then
                StartingIndex = 1
            End If
        Else
            StartingIndex = 1
        End If

        ' For descending x, the first x at or below the requested value is the nearest point
        ' on the far side. The left point found below it then holds the larger x. Example: x
        ' 30,20,10 at 25 gives RightPoint 2 (20) and LeftPoint 1 (30).
        If TableInDescendingOrder Then
            'The solution for tables is descending order (such as in dyer head loss data for reducers) is to look for
            'a y data value that occurs BEFORE the independent value (x) which in ascending order would be just before
            'point greater than independent value (x)
            For i = StartingIndex To mvarNumDataPoints
                If mvarXSolver(i) <= IndependentValue Then 'Look for lesser value
                    If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        RightPoint = i
                        Exit For
                    End If
                End If
            Next i
        Else
            For i = StartingIndex To mvarNumDataPoints
                If mvarXSolver(i) >= IndependentValue Then 'Look for greater value
                    If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        RightPoint = i
                        Exit For
                    End If
                End If
            Next i
        End If

        If RightPoint > 0 Then
            For i = RightPoint - 1 To 1 Step -1 'Look for lesser value
                If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                    LeftPoint = i
                    Exit For
                End If
            Next i
            If LeftPoint = 0 Then
                'Flag that there is no valid point line between the values and
                'that we'll have to extrapolate
                WasExtrapolated = True
                For i = RightPoint + 1 To mvarNumDataPoints
                    If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        LeftPoint = i
                        Exit For
                    End If
                Next i
                'Swap the RightPointerToData and LeftPointerToData
                SwapIntegers(RightPoint, LeftPoint)
            End If
        Else
            'We've reached here because IndependentValue is greater than ALL values in the x array -
            'set so extrapolation is run using the slope between the last two points
            WasExtrapolated = True
            For i = mvarNumDataPoints To 1 Step -1
                If RightPoint = 0 Then
                    If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        RightPoint = i
                    End If
                Else
                    If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        LeftPoint = i
                        Exit For
                    End If
                End If
            Next i
        End If

        If RightPoint = 0 And LeftPoint = 0 Then
            GetInterpolatedValueSolverUnits = GetSpecialOutputFlags(3, False)
        ElseIf RightPoint = 0 Then
            'if no rightpointer was found, set returnval to the y at the left pointer
            GetInterpolatedValueSolverUnits = mvarYSolver(YDataColumn, LeftPoint)
        ElseIf LeftPoint = 0 Then
            'the reverse of the above
            GetInterpolatedValueSolverUnits = mvarYSolver(YDataColumn, RightPoint)
        Else

            If RightPoint < mvarNumDataPoints - 1 And mvarXSolver(RightPoint) = IndependentValue Then
                'Found last, NON-ZERO x point, so don't bother with interpolation
                If mvarXSolver(RightPoint) = mvarXSolver(RightPoint + 1) Then
                    ReturnVal = (mvarYSolver(YDataColumn, RightPoint) +
                                 mvarYSolver(YDataColumn, RightPoint + 1)) / 2
                Else
                    ReturnVal = mvarYSolver(YDataColumn, RightPoint)
                End If

            ElseIf Not AllowExtrapolation And WasExtrapolated Then
                ' When both end y values are nearly equal, clamping and extrapolation give the
                ' same y, so the result is not reported as extrapolated.
                If IndependentValue <= mvarXSolver(LeftPoint) Then
                    ReturnVal = mvarYSolver(YDataColumn, LeftPoint)

                    'Cannot allow both x and y values equal because there will never be an interpolation
                    If NearRealNumbers(mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint)) Then
                        'Dont work off extrapolation
                        WasExtrapolated = False
                    End If

                Else
                    ReturnVal = mvarYSolver(YDataColumn, RightPoint)

                    'Cannot allow both x and y values equal because there will never be an interpolation
                    If NearRealNumbers(mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint)) Then
                        'Dont work off extrapolation
                        WasExtrapolated = False
                    End If
                End If
            Else
                InterpolatedY = Interpolate_Y(IndependentValue, mvarXSolver(LeftPoint), mvarXSolver(RightPoint), mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint))
                ReturnVal = InterpolatedY
            End If

            'Assign value of InterpolateValue function
            GetInterpolatedValueSolverUnits = ReturnVal
        End If

        If WasExtrapolated Then
            DataWasExtrapolated = True
        End If

        ' Same StartIndex write-back as the raw version.
        If StartIndex > 0 And mvarNumDataPoints > 2 Then
            StartIndex = RightPoint
        End If

    End Function


    ''' <summary>
    ''' Returns True and sets IPoint and JPoint only when there is a valid point on each side of
    ''' x. Unlike the interpolators there is no extrapolation, no swap and no StartIndex. On
    ''' False, IPoint and JPoint are left as the caller passed them. A value exactly on the
    ''' first valid point has no valid point before it and returns False. For descending tables
    ''' IPoint is the earlier row, which holds the larger x.
    ''' </summary>
    Public Function GetDataPointsForInterpolation(ByVal IndependentValue As Single, ByRef IPoint As Integer, ByRef JPoint As Integer, Optional ByVal YDataColumn As Integer = 1, Optional ByVal ValveWithKData As Boolean = False, Optional ByVal TableInDescendingOrder As Boolean = False) As Boolean
        'Description:
        'Returns whether successful or not interpolating (and the sets I and J points)
        'This code is almost exactly a copy of the interpolation code above except
        'that it will also retrurn the points that it would interpolate between

        If EXE_Mode Then On Error Resume Next

        Dim LeftPoint As Integer, RightPoint As Integer
        If YDataColumn > mvarNumYGroups Then GetDataPointsForInterpolation = False : Exit Function
        If mvarNumDataPoints < 2 Then GetDataPointsForInterpolation = False : Exit Function

        LeftPoint = 0
        RightPoint = 0

        Dim StartingIndex As Integer = 1


        If TableInDescendingOrder Then
            'The solution for tables is descending order (such as in dyer head loss data for reducers) is to look for
            'a y data value that occurs BEFORE the independent value (x) which in ascending order would be just before
            'point greater than independent value (x)
            For i = StartingIndex To mvarNumDataPoints
                If mvarXSolver(i) <= IndependentValue Then 'Look for lesser value
                    If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        RightPoint = i
                        Exit For
                    End If
                End If
            Next i
        Else
            For i = StartingIndex To mvarNumDataPoints
                If mvarXSolver(i) >= IndependentValue Then 'Look for greater value
                    If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        RightPoint = i
                        Exit For
                    End If
                End If
            Next i
        End If

        If RightPoint > 0 Then
            For i = RightPoint - 1 To 1 Step -1 'Look for lesser value
                If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                    LeftPoint = i
                    Exit For
                End If
            Next i
        End If

        Dim fnReturnValue As Boolean

        If LeftPoint = 0 And RightPoint = 0 Then
            fnReturnValue = False
        ElseIf LeftPoint = 0 Then
            'no left point was found - nothing to interpolate between
            fnReturnValue = False
        ElseIf RightPoint = 0 Then
            'the reverse of the above
            fnReturnValue = False
        Else
            IPoint = LeftPoint
            JPoint = RightPoint
            fnReturnValue = True
        End If


        Return fnReturnValue

    End Function

    'Get Integrated value will return the integrated sum of all points
    'between the starting and ending values - OR it will return invalid
    'flag value if the starting or ending values are outside the cuvre
    'limits
    Public Function GetIntegratedValue(ByRef StartingValue As Single, ByRef EndingValue As Single, Optional ByRef YDataColumn As Integer = 1) As Single
        ' Trapezoid-rule integral of raw y from StartingValue to EndingValue. With one point
        ' it is y times the width. Missing y values are skipped, so strips span across them.
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer, LeftPointerToData As Integer, RightPointerToData As Integer
        Dim CombinedArea As Single
        Dim StartingYData As Single, EndingYData As Single

        If YDataColumn > mvarNumYGroups Then GetIntegratedValue = GetSpecialOutputFlags(3, False) : Exit Function

        If mvarNumDataPoints < 2 Then
            'For only one data point or no data points return
            'invalid y for first value less than x but return
            'y value for values greater than last x value that
            'have a valid y value
            'deltax * y value
            If mvarNumDataPoints = 1 Then
                GetIntegratedValue = mvarYValue(YDataColumn, 1) * (EndingValue - StartingValue)
            Else
                GetIntegratedValue = GetSpecialOutputFlags(3, False)
            End If
            Exit Function
        End If

        LeftPointerToData = 0
        RightPointerToData = 0
        CombinedArea = 0

        'Find first y point greater than starting value
        'that is also greater than zero
        For Index = 1 To mvarNumDataPoints
            ' RightPointerToData becomes the first valid point strictly above the start.
            If mvarXValue(Index) > StartingValue Then 'Look for greater value
                If mvarYValue(YDataColumn, Index) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                    RightPointerToData = Index
                    Exit For
                End If
            End If
        Next Index

        'If all values less than StartingValue are also equal (and less than
        'MinIndValue) return minimum value otherwise interpolate - If right
        'pointer wasn't set, we must have reached here because iStartvalue is less
        'than ALL values in the x array - use the first two points for the slope
        'and extrapolate min value from the first two points
        'This SHOULD return the minimum value from the table
        If RightPointerToData = 0 Then
            'The function was being handed value that were less than the first
            'x value (try 0 for instance if the first x value is negligibly greater
            'than zero.) We need to extrapolate between the first and second point to find
            'the value FOR MINVALUE
            For Index = mvarNumDataPoints To 1 Step -1
                ' Reached when no valid point lies above the start. The scan from the end
                ' picks the last two valid points.
                If RightPointerToData = 0 Then
                    If mvarYValue(YDataColumn, Index) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        RightPointerToData = Index
                    End If
                Else
                    If mvarYValue(YDataColumn, Index) > GetSpecialOutputFlags(0, False) Then 'valid x data point encountered
                        LeftPointerToData = Index
                        Exit For
                    End If
                End If
            Next Index
            ' The whole span then becomes a single product. Example: last two valid y values 4
            ' and 6, start 100, end 110: (4+6)/2*10 gives 50. With only one valid point, that
            ' point's y times the width is used.
            If LeftPointerToData = 0 Then
                GetIntegratedValue = mvarYValue(YDataColumn, RightPointerToData) * (EndingValue - StartingValue)
            Else
                GetIntegratedValue = (mvarYValue(YDataColumn, LeftPointerToData) + mvarYValue(YDataColumn, RightPointerToData)) / 2 * (EndingValue - StartingValue)
            End If
            Exit Function
        End If

        'We've reached here so that the starting value is between two valid
        'x data values - We now need to find the y at the starting point

        StartingYData = GetInterpolatedValue(StartingValue, YDataColumn)
        ' First partial strip, from the start to the first valid point above it, using the
        ' interpolated (possibly extrapolated) y at the start. Example: y 2 at start 5 and y 4
        ' at x 10 give (2+4)/2*5, which is 15.
        CombinedArea = CombinedArea + (StartingYData + mvarYValue(YDataColumn, RightPointerToData)) / 2 * (mvarXValue(RightPointerToData) - StartingValue)


        'Prepare for second run - start at the right pointer
        LeftPointerToData = RightPointerToData
        RightPointerToData = 0
        ' Whole strips are added while the next valid x is at or below the end. An exact hit
        ' on the end stops the walk. Otherwise the last strip is cut at the end with an
        ' interpolated y.
        For Index = LeftPointerToData + 1 To mvarNumDataPoints
            If mvarYValue(YDataColumn, Index) > GetSpecialOutputFlags(0, False) Then 'Look for valid point
                'Mark the first valid y point that is greater than the starting value
                RightPointerToData = Index
                If mvarXValue(Index) <= EndingValue Then
                    'As long as the ending value is greater than this point,
                    'increment the combined area total
                    CombinedArea = CombinedArea + (mvarYValue(YDataColumn, LeftPointerToData) + mvarYValue(YDataColumn, RightPointerToData)) / 2 * (mvarXValue(RightPointerToData) - mvarXValue(LeftPointerToData))
                    If mvarXValue(Index) = EndingValue Then
                        Exit For
                    Else
                        LeftPointerToData = RightPointerToData
                        RightPointerToData = 0
                    End If
                Else
                    'This implies the the ending value occurs between two points
                    EndingYData = GetInterpolatedValue(EndingValue, YDataColumn)
                    CombinedArea = CombinedArea + (EndingYData + mvarYValue(YDataColumn, LeftPointerToData)) / 2 * (EndingValue - mvarXValue(LeftPointerToData))
                    Exit For
                End If
            End If
        Next Index

        ' The end lies beyond the last valid point, so the final strip uses the extrapolated y
        ' from GetInterpolatedValue.
        If RightPointerToData = 0 Then
            'This implies that all values were less than the ENDING value -
            'Set the right ending area to the ending value and flag that
            'extrapolation will be needed
            EndingYData = GetInterpolatedValue(EndingValue, YDataColumn)
            CombinedArea = CombinedArea + (EndingYData + mvarYValue(YDataColumn, LeftPointerToData)) / 2 * (EndingValue - mvarXValue(LeftPointerToData))
        End If

        'Pass back the value
        GetIntegratedValue = CombinedArea


    End Function

    Public ReadOnly Property NumDataPoints() As Integer
        Get
            NumDataPoints = mvarNumDataPoints
        End Get
    End Property

    Public ReadOnly Property NumYGroups() As Integer
        Get
            NumYGroups = mvarNumYGroups
        End Get
    End Property

    Public ReadOnly Property NumRefObjects() As Integer
        Get
            NumRefObjects = mvarNumRefObjects
        End Get
    End Property


    'Get ReferencObject, given and index number (ie, first
    'referencing object, etc.)... there may be more than one
    'object referencing a datset
    Default Public ReadOnly Property RefObject(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            ' This is the default property, so ds(i) reads RefObject(i). An index outside the
            ' list returns 0.
            If Index > 0 And Index <= mvarNumRefObjects Then
                RefObject = mvarRefObjTag(Index)
            End If
        End Get
    End Property

    Public ReadOnly Property RefObjectScenarioNum(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumRefObjects Then
                RefObjectScenarioNum = mvarRefObjTagScenarioNum(Index)
            End If
        End Get
    End Property


    'Get or set Y units
    Public Property YUnits(Optional ByVal Column As Integer = 1) As String
        Get
            If EXE_Mode Then On Error Resume Next
            If Column > 0 And Column <= mvarNumYGroups Then
                YUnits = mvarYUnits(Column)
            End If
        End Get
        Set(ByVal Value As String)
            If EXE_Mode Then On Error Resume Next
            If Column > 0 And Column <= mvarNumYGroups Then
                mvarYUnits(Column) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The arguments are (point, column), the reverse of the storage order. An index outside
    ''' the range returns 0.
    ''' </summary>
    Public ReadOnly Property YValue(ByVal Index As Integer,
                        Optional ByVal Column As Integer = 1) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumDataPoints Then
                If Column > 0 And Column <= mvarNumYGroups Then
                    YValue = mvarYValue(Column, Index)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property YValueSolverUnits(ByVal Index As Integer,
                        Optional ByVal Column As Integer = 1) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumDataPoints Then
                If Column > 0 And Column <= mvarNumYGroups Then
                    YValueSolverUnits = mvarYSolver(Column, Index)
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The array is read as 1-based: element 0 is skipped and elements 1..Length-1 go to points
    ''' 1..Length-1. There is no error trap here, so an array longer than NumDataPoints+1 raises
    ''' an out-of-range exception.
    ''' </summary>
    Public Sub ReplaceYSolverColumn(ByVal YColNum As Integer, ByVal NewColumnData() As Single)
        Dim ISolverIndex As Integer, NormalDataIndex As Integer


        If mvarYSolver Is Nothing Then
            Exit Sub
        Else

            'First zero out all data in column we are going to overwrite
            For ISolverIndex = 1 To Me.NumDataPoints
                ' Points not supplied end up at 0, not at their old value or a missing-data
                ' flag.
                mvarYSolver(YColNum, ISolverIndex) = 0.0#
            Next ISolverIndex

            'Now import all data from input array
            'note since this is base 1 array that there will be one extra data items
            'at end of array that will be ignored
            For NormalDataIndex = 1 To (NewColumnData.Length - 1)
                mvarYSolver(YColNum, NormalDataIndex) = NewColumnData(NormalDataIndex)
            Next NormalDataIndex

        End If

    End Sub


    Public Sub ReplaceYSolverColumn(ByVal YColNum As Integer, ByVal NewColumnData As List(Of Single))
        Dim ISolverIndex As Integer, NormalDataIndex As Integer


        If mvarYSolver Is Nothing Then
            Exit Sub
        Else

            'First zero out all data in column we are going to overwrite
            For ISolverIndex = 1 To Me.NumDataPoints
                mvarYSolver(YColNum, ISolverIndex) = 0.0#
            Next ISolverIndex

            'Now import all data from input list
            For NormalDataIndex = 1 To Math.Min(NewColumnData.Count, Me.NumDataPoints)
                ' The list is 0-based: item k-1 goes to point k.
                mvarYSolver(YColNum, NormalDataIndex) = NewColumnData(NormalDataIndex - 1)
            Next NormalDataIndex

        End If

    End Sub


    Public ReadOnly Property XValueSolverUnits(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumDataPoints Then
                XValueSolverUnits = mvarXSolver(Index)
            End If
        End Get
    End Property

    Public ReadOnly Property XValue(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumDataPoints Then
                XValue = mvarXValue(Index)
            End If
        End Get
    End Property

    'Return the number of objects referencing this object
    'and who are belong to the currently active scenario
    Public Function NumRefObjsFromScenario(ByVal LocalScenarioIndex As Integer) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer, TotalExists As Integer
        TotalExists = 0
        For Index = 1 To mvarNumRefObjects
            If mvarRefObjTagScenarioNum(Index) = LocalScenarioIndex Then
                TotalExists = TotalExists + 1
            End If
        Next Index
        NumRefObjsFromScenario = TotalExists
    End Function
    Public Function NumValidYDataPoints(Optional ByRef YDataColumn As Integer = 1) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim j As Integer

        For j = 1 To mvarNumDataPoints
            If mvarYValue(YDataColumn, j) > GetSpecialOutputFlags(0, False) Then
                NumValidYDataPoints = NumValidYDataPoints + 1
            End If
        Next j
    End Function

    ''' <summary>
    ''' A scenario number of 0 acts as a wildcard: every entry with this tag, in any scenario,
    ''' is removed one at a time until none is left. A non-zero scenario removes only the first
    ''' matching entry. Example: entries (5,1),(5,2),(7,1): RemoveRefObj(5,0) leaves (7,1),
    ''' while RemoveRefObj(5,2) leaves (5,1),(7,1).
    ''' </summary>
    Public Sub RemoveRefObj(ByVal OldRefObjTag As Integer, ByVal OldRefObjTagScenNum As Integer)
        If EXE_Mode Then On Error Resume Next
        'The purpose of this routine is to remove references to the object
        'from the list of objects that may be referencing this instance
        'of a polydataset object. We've changed from using the sequential
        'number as a key to search and delete from the array so we now ened to search for the
        'actual calue held by the array. We can search for the actual value (it will be
        'unique) to determine whether the key exists in the array.

        Dim Index As Integer, OldRefObjSeq As Integer

        'Need to remove all downstream objects from rmtag array
        'and subtract total by one because there is probably more than one
        'reference per tagobject (e.g, an orifice used the remotetemp data
        'object twice), make sure to delete all references for that object, one at a time

        'Note that if the old repeats until none are found
        Do
            OldRefObjSeq = 0
            For Index = 1 To mvarNumRefObjects
                'If the actual reference object exists in the array.
                If mvarRefObjTag(Index) = OldRefObjTag Then
                    If mvarRefObjTagScenarioNum(Index) = OldRefObjTagScenNum Or OldRefObjTagScenNum = 0 Then
                        OldRefObjSeq = Index
                        Exit For
                    End If
                End If
            Next Index

            If OldRefObjSeq = 0 Then
                Exit Sub
            End If

            ' Later entries move down one place. The arrays keep their size and only the count
            ' shrinks, so the last slot holds a stale copy until AddRefObj writes over it.
            For Index = OldRefObjSeq To mvarNumRefObjects - 1
                mvarRefObjTag(Index) = mvarRefObjTag(Index + 1)
                mvarRefObjTagScenarioNum(Index) = mvarRefObjTagScenarioNum(Index + 1)
            Next Index
            mvarNumRefObjects = mvarNumRefObjects - 1
        Loop While OldRefObjTagScenNum = 0 And OldRefObjSeq > 0

    End Sub
    'Function to add references to other objects that reference this curve
    'in the object class rather than the curve
    Public Function AddRefObj(ByVal NewRefObjTag As Integer, ByVal NewRefObjTagScenNum As Integer, ByVal NewRefObjType As Integer) As Integer
        ' Returns the 1-based position of the reference. An existing (tag, scenario) pair
        ' returns its current position without a second entry. A type different from
        ' RefObjType returns 0 and nothing is added. Adding to an empty list replaces
        ' RefObjType with the new type.
        If EXE_Mode Then On Error Resume Next
        'Refkey searches for the object that is passed - if it is found
        'the duplicate flag is set to true and the object is not readded.
        '      ALSO WE MUST CHECK FOR TYPE (COMPRESSOR, TURBINE, ETC...) - therefore there
        'cannot be a valve and a turbine with the same tag since the type differs
        '      Valve tag - 2
        '      normal data tag - 5
        '      ALSO ANOTHER COMPLICATION IS THAT A TURBINE CAN REFERENCE ITS OWN
        'REMOTE TEMPERATURE DATA - WE CAN STILL ALLOW SUCH AS ITS TYPE WILL DIFFER
        'FROM THE REMOTE SOURCE OBJECT (FOR NOW WE ARE USING -1 AS ITS MARKER VARIABLE)
        Dim RefIndex As Integer, DuplicateExists As Boolean

        ' DuplicateExists starts True and is set False only on a type mismatch. A False value
        ' means the add is refused.
        DuplicateExists = True

        If mvarNumRefObjects = 0 Then
            'For first ref object added, initialize type
            RefObjType = NewRefObjType
        Else
            'Any subsequent ref objects added, if types don't match, don't add
            If NewRefObjType <> RefObjType Then
                DuplicateExists = False
            End If
        End If

        If DuplicateExists Then
            'Need to check to see if the object type exists in the array
            For RefIndex = 1 To mvarNumRefObjects
                'If the actual reference object exists in the array.
                If mvarRefObjTag(RefIndex) = NewRefObjTag Then
                    If mvarRefObjTagScenarioNum(RefIndex) = NewRefObjTagScenNum Then
                        AddRefObj = RefIndex
                        Exit Function
                    End If
                End If
            Next RefIndex
        End If

        If DuplicateExists Then
            'If the key reference was not found then add to
            'the list of references -
            'increment array size first
            'Inc by one to the total
            mvarNumRefObjects = mvarNumRefObjects + 1
            'resize array
            ReDim Preserve mvarRefObjTag(mvarNumRefObjects)
            ' Grows by one slot per add. Index 0 stays unused.
            ReDim Preserve mvarRefObjTagScenarioNum(mvarNumRefObjects)
            mvarRefObjTag(mvarNumRefObjects) = NewRefObjTag
            mvarRefObjTagScenarioNum(mvarNumRefObjects) = NewRefObjTagScenNum
            AddRefObj = mvarNumRefObjects
        Else
            AddRefObj = 0
        End If
    End Function

    'Adds x and y data point pair to yth column of the raw data object - by
    'default adds the data to end of array but user can specify insert actions
    Public Function AddXYData(ByRef XDataPoint As Single, ByRef YDataPoint As Single, Optional ByRef Column As Integer = 1, Optional ByRef AddTo As Integer = 0, Optional ByVal RowsAlreadyDimmed As Boolean = False) As Integer
        ' Returns the row that was written. The AddTo modes decide the row: 0 appends; -1
        ' overwrites the last row; a positive AddTo overwrites that row with no bounds check
        ' and no growth; -2, -3 and -4 place the point by its x. Only inserted rows increase
        ' NumDataPoints. With RowsAlreadyDimmed the count still goes up but the arrays are not
        ' grown, so the caller must already have sized them for the final count.
        If EXE_Mode Then On Error Resume Next
        'This function will allow you to add an entire XY data point to the object

        Dim Index As Integer, jIndex As Integer


        If mvarNumYGroups = 0 Then
            'Do not add data to unallowed y group
            AddXYData = 0
            Exit Function
        End If

        'default to adding data to end of list - adds data
        'so that xvalue is in ascending order
        Dim PerformAdd As Boolean
        Dim AddToPointer As Integer

        Select Case AddTo
            ' Descending placement. Scanning from the end, the point goes right after the last
            ' row whose x is at or above the new x, or at row 1 if there is none. Example: x
            ' 30,20,10, add 25: x(1)=30 is the last row at or above 25, so it inserts at row
            ' 2, giving 30,25,20,10. An equal x is inserted after the existing one, not
            ' overwritten.
            Case -4 'A greater num is always the last one
                'This code ensures that if the new point is as same as the last one, overwrite the old one instead
                'of adding the new one directly (used for Pump curve data to ensure no repeat points)
                PerformAdd = True
                AddToPointer = 1
                'Now reset series to add to list to make sure there is no
                For Index = mvarNumDataPoints To 1 Step -1
                    If mvarXValue(Index) >= XDataPoint Then
                        AddToPointer = Index + 1
                        Exit For
                    End If
                Next Index

            ' Ascending placement with overwrite. Scanning from the end, each row is tested
            ' for a near-equal x before the less-than test, so a point within NearRealNumbers
            ' of an existing x replaces that row's value in Column instead of adding a row.
            Case -3 'Add only if bigger or equal to last val - if equal overwrite - greater than always last one
                'This code ensures that if the new point is as same as the last one, overwrite the old one instead
                'of adding the new one directly (used for Pump curve data to ensure no repeat points)
                PerformAdd = True
                AddToPointer = 1
                'Now reset series to add to list to make sure there is no
                For Index = mvarNumDataPoints To 1 Step -1
                    If NearRealNumbers(mvarXValue(Index), XDataPoint) Then 'x values can share approximately the same value (veiwed as equal)
                        AddToPointer = Index
                        PerformAdd = False
                        Exit For
                    End If
                    If mvarXValue(Index) < XDataPoint Then
                        AddToPointer = Index + 1
                        Exit For
                    End If
                Next Index

            ' Ascending placement that always inserts. Example: x 10,20,30, add 15: x(1)=10 is
            ' the last row at or below 15, so it inserts at row 2, giving 10,15,20,30. An x
            ' smaller than all others stays at row 1. An equal x goes after the existing equal
            ' rows.
            Case -2 'added for specifying that smaller values ALWAYS go directly to front
                PerformAdd = True
                AddToPointer = 1 'Default for Ascending order table - no need to add entries in front of a table that is being added as descending order
                'Now find matching lower value to add new pair to
                For Index = mvarNumDataPoints To 1 Step -1
                    If mvarXValue(Index) <= XDataPoint Then
                        AddToPointer = Index + 1
                        Exit For
                    End If
                Next Index

            Case -1
                'Overwrite the last data point
                PerformAdd = False
                AddToPointer = mvarNumDataPoints

            Case 0
                'Always add a new point at the end
                PerformAdd = True
                AddToPointer = mvarNumDataPoints + 1

            Case Else
                'If an integer is passed to the addto object, add the data to index = addToPointer to
                'insert before the specified AddTo Index - default to ADD intot he specified point
                PerformAdd = False
                AddToPointer = AddTo

        End Select

        If PerformAdd Then
            'Increment array size first (to add another point)
            mvarNumDataPoints = mvarNumDataPoints + 1
            ' ReDim Preserve can only change the last dimension, which is why y is stored as
            ' (column, point) and rows can grow here.
            If Not RowsAlreadyDimmed Then
                ReDim Preserve mvarXValue(mvarNumDataPoints)
                ReDim Preserve mvarYValue(mvarNumYGroups, mvarNumDataPoints)
            End If

            'Need to now add object at proper spot
            For Index = mvarNumDataPoints - 1 To AddToPointer Step -1
                ' Shifts rows from the end down to AddToPointer so the row at AddToPointer is
                ' free. Every y column moves, not just Column.
                mvarXValue(Index + 1) = mvarXValue(Index)
                For jIndex = 1 To NumYGroups
                    mvarYValue(jIndex, Index + 1) = mvarYValue(jIndex, Index)
                Next jIndex
            Next Index

            'Set the rest of the values as null for completeness and so that
            'new points do not have old values in them (always safe to initialize a point to null)
            For jIndex = 1 To NumYGroups
                ' Every column of the new row is first marked with GetSpecialOutputFlags(3,
                ' False). An insert for column 2 therefore leaves column 1 empty on that row
                ' instead of holding the shifted neighbour's value.
                mvarYValue(jIndex, AddToPointer) = GetSpecialOutputFlags(3, False)
            Next jIndex
        End If

        ' Finally, set the data we are wanting to add.
        mvarXValue(AddToPointer) = XDataPoint
        ' Runs for both inserts and overwrites. On an overwrite only Column's y changes, but
        ' the row's x is replaced for all columns.
        mvarYValue(Column, AddToPointer) = YDataPoint
        AddXYData = AddToPointer

    End Function
    'Reset number of ygroups - this should be the first call at intialization
    Public Function ResetNumYGroups(ByRef NumYGroups As Integer)
        If EXE_Mode Then On Error Resume Next
        ' ReDim without Preserve drops all y values and units and leaves room for one point.
        ' NumDataPoints is not changed, so ReDimNumRows must follow before y values are read.
        ReDim mvarYUnits(NumYGroups)
        ReDim mvarYValue(NumYGroups, 1)
        mvarNumYGroups = NumYGroups

    End Function

    'Set up x and y solver arrays values
    Public Sub SetupArraysInSolverUnits(Optional ByVal BaseAreaRatio As Single = -1, Optional ByVal SteadyK As Single = -1,
                                        Optional ByVal LocalPAmbient As Single = -1, Optional ByVal IsTemperatureDifferential As Boolean = False,
                                        Optional ByVal LocalJctIndex As Integer = -1)
        ' Rebuilds both solver arrays from the raw data on every call. The -1 defaults mean
        ' "not applied", since each option is tested for a positive value or a positive index.
        ' LocalPAmbient is passed to every pressure conversion. LocalJctIndex affects only
        ' standard and normal flow units.
        If EXE_Mode Then On Error Resume Next

        ReDim mvarXSolver(mvarNumDataPoints)
        ReDim mvarYSolver(mvarNumYGroups, mvarNumDataPoints)
        'Relate units to solver units


        Dim XUnitFamilyIndex As Integer
        Dim ConvertUnit As String
        Dim XConversionFactor As Single

        If UnitsExist(XUnits) Then
            XUnitFamilyIndex = GetUnitFamilyIndexFromUnitName(XUnits)
            ' Family indexes 6 and 7 skip the factor lookup and keep a factor of 1.
            If XUnitFamilyIndex >= 0 And XUnitFamilyIndex <> 6 And XUnitFamilyIndex <> 7 Then
                'For temperature and pressures, there is no conversion factor - convert explicitly

                'Convert to solver base units
                ConvertUnit = UnitFamily(XUnitFamilyIndex).BaseUnit

                'Special flag situation for x data sharing SND and MND in cases where user changes standard - in some instances
                'the JctIndex has to be passed in for conversion to proceed correctly
                If LocalJctIndex > 0 AndAlso IsStdNormFlow(XUnits) Then
                    ' Dividing the source unit's lbm/s value, taken with the junction index,
                    ' by the base unit's value gives the factor into the base unit with that
                    ' junction's standard conditions applied.
                    XConversionFactor = Convert_To_lbm_s(XUnits, , LocalJctIndex) / Convert_To_lbm_s(ConvertUnit)

                Else
                    'Return relative conversion factor
                    XConversionFactor = GetConversionFactor(XUnitFamilyIndex, XUnits, ConvertUnit)

                End If

            Else
                XConversionFactor = 1
            End If
        Else
            ' Unknown x units give family -1 and a factor of 1, so the Case Else below copies
            ' x unchanged.
            XUnitFamilyIndex = -1
            XConversionFactor = 1
        End If


        For i = 1 To mvarNumDataPoints
            ' Pressure and temperature go through their own conversion calls per point instead
            ' of one factor, because their scales can have offsets (gauge pressure, degree
            ' scales).
            Select Case XUnitFamilyIndex
                Case unitfamilies.pressure,
                     unitfamilies.PressureIncoming,
                     unitfamilies.PressureOutgoing

                    mvarXSolver(i) = ConvertPressure(mvarXValue(i), XUnits, ConvertUnit, LocalPAmbient)

                Case unitfamilies.temperature
                    mvarXSolver(i) = ConvertTemperature(mvarXValue(i), XUnits, ConvertUnit)

                Case Else
                    'this is general conversion for most other units
                    mvarXSolver(i) = XConversionFactor * mvarXValue(i)
            End Select
        Next i

        Dim YunitFamilyIndex As Integer
        Dim YConversionFactor As Single
        For j = 1 To mvarNumYGroups
            If UnitsExist(mvarYUnits(j)) Then

                YunitFamilyIndex = GetUnitFamilyIndexFromUnitName(mvarYUnits(j))

                'Special Case: y values and differentials - Changes to
                'differential unit family if  flag is set - this means that y
                'diff units must be tied to an x data point or data was
                'not entered correctly! - all differentials go to dF from dR
                'This code hanldes the JctIndex passed in for case when changing default standards (JctIndexPassed only needed
                'for flow units)
                If IsTemperatureDifferential Then YunitFamilyIndex = unitfamilies.temperaturedifferential


                ' A y unit with no family is copied with a factor of 1 before the area and K
                ' scaling below.
                If YunitFamilyIndex = -1 Then
                    ConvertUnit = "None"
                    YConversionFactor = 1
                Else


                    If YunitFamilyIndex = unitfamilies.flow AndAlso IsStdNormFlow(mvarYUnits(j)) Then
                        'In the case of y curves with x = flow, if the y value is standard or non std flow,
                        'set the JctIndex for the conversion calculation (otherwise it defaults to the system default)
                        ConvertUnit = UnitFamily(YunitFamilyIndex).BaseUnit

                        YConversionFactor = Convert_To_lbm_s(mvarYUnits(j), , LocalJctIndex) / Convert_To_lbm_s(ConvertUnit)

                    Else


                        ConvertUnit = UnitFamily(YunitFamilyIndex).BaseUnit

                        If YunitFamilyIndex = unitfamilies.pressure OrElse YunitFamilyIndex = unitfamilies.temperature Then
                            'No generic conversion factor exist for these units - individual conversion must be carried out
                        Else
                            YConversionFactor = GetConversionFactor(YunitFamilyIndex, mvarYUnits(j), ConvertUnit)
                        End If


                    End If

                End If
            Else
                ' Y units that are not recognised get family 0 and a factor of 1.
                YunitFamilyIndex = 0
                ConvertUnit = "None"
                YConversionFactor = 1
            End If
            ' Example: a factor of 1 with BaseAreaRatio 2 becomes 1/2^2, which is 0.25.
            If BaseAreaRatio > 0 Then
                YConversionFactor = YConversionFactor / (BaseAreaRatio ^ 2)
            End If

            ' Example: a factor of 0.25 with SteadyK 3 becomes 0.75.
            If SteadyK > 0 Then
                'SteadyK is a hard coded parameter used to divide (or mulitiply) a K value (K/(In.Diam^2)
                YConversionFactor = YConversionFactor * SteadyK
            End If

            'Now we need to set the solver value for each value based on whether
            'the data actually exists or not - set to special flags data if not.

            For i = 1 To mvarNumDataPoints
                ' Points at or below the flag from GetSpecialOutputFlags() with default
                ' arguments are copied as they are, so they stay recognisable as missing in
                ' the solver array.
                If mvarYValue(j, i) > GetSpecialOutputFlags() Then
                    Select Case YunitFamilyIndex
                        Case unitfamilies.pressure,
                             unitfamilies.PressureIncoming,
                             unitfamilies.PressureOutgoing

                            mvarYSolver(j, i) = ConvertPressure(mvarYValue(j, i), YUnits(j), ConvertUnit, LocalPAmbient)

                        Case unitfamilies.temperature
                            mvarYSolver(j, i) = ConvertTemperature(mvarYValue(j, i), YUnits(j), ConvertUnit)

                        Case Else
                            'this is general conversion for most other units
                            If BaseAreaRatio <= 0 Then
                                mvarYSolver(j, i) = YConversionFactor * mvarYValue(j, i)
                            Else
                                'Special case for effective head loss solutions - any NEGATIVE y values
                                'are simply ADD to the effective head loss in cases where the area ratio
                                'is passed in - this is a model for variable neck dismeters in orifices
                                'where variable neck diameters result in effective headloss factors that
                                'can be both positive and negative. In these cases, negative k factors
                                'are doing everything that a larger diameter neck would be, that is, negative
                                'K factors can only add to the head available to produce kinetic energy, not
                                'subtract them.

                                If mvarYValue(j, i) < 0 Then
                                    ' With a positive BaseAreaRatio, negative raw y values
                                    ' skip unit, area and K scaling altogether.
                                    mvarYSolver(j, i) = mvarYValue(j, i)
                                Else
                                    mvarYSolver(j, i) = YConversionFactor * mvarYValue(j, i)
                                End If
                            End If
                    End Select
                Else
                    'Special case - DataPoint = Invalid - keep invalid values
                    'as invalid and dont convert them
                    mvarYSolver(j, i) = mvarYValue(j, i)
                End If

            Next i

        Next j

        ' Bounds are read from the first and last points, so they assume ascending x. A
        ' descending table gives a negative DeltaXSolver and swapped MaxXSolver and
        ' MinXSolver.
        If mvarNumDataPoints > 0 Then
            DeltaXSolver = mvarXSolver(mvarNumDataPoints) - mvarXSolver(1)
            MaxXSolver = mvarXSolver(mvarNumDataPoints)
            MinXSolver = mvarXSolver(1)
        Else
            DeltaXSolver = 0
            ' With no points, ReDim above still made element 0 (value 0), so both bounds
            ' become 0.
            MaxXSolver = mvarXSolver(mvarNumDataPoints)
            MinXSolver = mvarXSolver(mvarNumDataPoints)
        End If

    End Sub

    ''' <summary>
    ''' X gets a single factor with no per-family handling. Y gets a factor only when its unit
    ''' is "Percent". Missing y values are copied unchanged. Example: 85 in Percent becomes
    ''' 0.85.
    ''' </summary>
    Public Sub SetupCompressorMapArraysInSolverUnits(ByVal compressorMapType As GlobalDeclarations.CompressorMapTypeEnum, Optional ByVal InletPressureUnits As String = "", Optional ByVal InletTemperatureUnits As String = "")

        'Description:
        'Takes the raw compressor map data (either corrected flow or NonDimensional)
        'and sets up the solver arrays.

        'The solver units for compressor maps should really be kept as corrected flow (squared and
        'inverted). This way, there are no dependencies on the inlet temperature (which is compensated for turning
        'non-dimensional flow values into corrected flow values) - this also means that you can have a pump model
        'with a compressor map that uses corrected flow values. The amb pressure issue goes away
        'anyway if the map y data is still corrected enthalpy (since the inlet pressure cancels out at the compressor
        'inlet and outlet pressure when kinetic energy is not considered).

        If EXE_Mode Then On Error Resume Next
        ReDim mvarXSolver(mvarNumDataPoints)
        ReDim mvarYSolver(mvarNumYGroups, mvarNumDataPoints)

        Dim XConversionFactor As Single

        If UnitsExist(XUnits) Then
            Select Case compressorMapType
                Case CompressorMapTypeEnum.TYPE_CORRECTED
                    'For corrected flow, just return the factor
                    'to convert the corrected flow units
                    XConversionFactor = Convert_To_lbm_s(XUnits)

                Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                    'For a non dimensional flow, the solver units make the compressor map correcated and divide the flow by the inlet pressure
                    If UnitsExist(InletPressureUnits) AndAlso UnitsExist(InletTemperatureUnits) Then
                        ' Both inlet units must be recognised; otherwise the x factor falls
                        ' back to 1.
                        XConversionFactor = (Convert_To_lbm_s(XUnits) * Math.Sqrt(ConvertTemperature(1, InletTemperatureUnits, "deg. R"))) / ConvertPressure(1, InletPressureUnits, "psia")
                    Else
                        XConversionFactor = 1.0#
                    End If
            End Select
        Else
            XConversionFactor = 1
        End If


        For i = 1 To mvarNumDataPoints
            'this is general conversion for most other units
            mvarXSolver(i) = XConversionFactor * mvarXValue(i)
        Next i


        Dim YConversionFactor As Single

        'YunitFamilyIndex is 25 by default if incoming units is percent
        For j = 1 To mvarNumYGroups
            ' Only the exact unit string "Percent" is scaled. Any other y unit is copied as
            ' raw.
            If UnitsExist(mvarYUnits(j)) AndAlso mvarYUnits(j) = "Percent" Then
                'Map y values are read in as percent (users preference) but converted to a per unit value
                YConversionFactor = 0.01
            Else
                YConversionFactor = 1
            End If

            'Now we need to set the solver value for each value based on whether the data actually exists or not - set to special flags data if not.
            For i = 1 To mvarNumDataPoints
                If mvarYValue(j, i) > GetSpecialOutputFlags() Then
                    mvarYSolver(j, i) = YConversionFactor * mvarYValue(j, i)
                Else
                    'Special case - DataPoint = Invalid - keep invalid values
                    'as invalid and dont convert them
                    mvarYSolver(j, i) = mvarYValue(j, i)
                End If

            Next i

        Next j

        If mvarNumDataPoints > 0 Then
            DeltaXSolver = mvarXSolver(mvarNumDataPoints) - mvarXSolver(1)
            MaxXSolver = mvarXSolver(mvarNumDataPoints)
            MinXSolver = mvarXSolver(1)
        Else
            DeltaXSolver = 0
            MaxXSolver = mvarXSolver(mvarNumDataPoints)
            MinXSolver = mvarXSolver(mvarNumDataPoints)
        End If

    End Sub

    ''' <summary>
    ''' Reads the layout BuildDataSetData writes: [RefKey,] NumYGroups, NumPoints, XUnits, one
    ''' unit per y column, then per point x followed by y1..yn. A read failure exits at once.
    ''' Rows already sized by ReDimNumRows keep 0 for any value that was not read.
    ''' </summary>
    Public Sub ParseDataSetData(ByRef WholeLine As String, ByRef IPos As Integer, Optional ByVal ReadRefKeyInfo As Boolean = True)
        If EXE_Mode Then On Error Resume Next
        'This subroutine was written to parse raw data entries from the
        'model file. The format of the statement is
        '   RawDataReferenceKeyString, XDataUnits, number of Ycolumns
        'and the dimension Ycolumn unit strings follow followed by the actual data.
        'after the ydims, the total number of data points is give followed the that many
        'pairs of actual x, y data.

        'The combined xdataunits and ycolumnunits are what the above table refers to
        'In the model file they will just be separated with a comma
        'XstringNum,Ystringnum1, Ystringnum2, .... Ystringnum-num of
        'columns y units. The form will then display a combobox and allow the user
        'to select from any set of valid y units..up to the number of y groups defined.

        Dim ReadString(0) As String
        Dim TempLongNum As Integer
        Dim NumPoints As Integer
        Dim DummyIndex As Integer
        Dim DistinctIndex As Integer, YGroupIndex As Integer
        Dim TempXDatum1 As Single, TempYDatum As Single

        If ReadRefKeyInfo Then
            GetStringData(WholeLine, IPos, sepTypeEnum.sepTypeComma, ReadString(0), TempLongNum, True)

            If TempLongNum <> 0 Then Exit Sub 'Ignore this reference line

            ' An existing key is kept. Only the default "None" is replaced by the key read
            ' from the line.
            If RefKey = "None" Then
                RefKey = ReadString(0)
            End If
        Else

            RefKey = "None"

        End If

        GetIntegerData(WholeLine, IPos, sepTypeEnum.sepTypeComma, mvarNumYGroups, TempLongNum) 'This is number number of y variables (number of y variable groups)
        'Work around fix for flipping sign on y group - shouldn't happen but..
        mvarNumYGroups = Math.Abs(mvarNumYGroups)

        ' A negative column count is read as its absolute value by the line above.
        If TempLongNum <> 0 Then Exit Sub 'Ignore this reference line
        GetIntegerData(WholeLine, IPos, sepTypeEnum.sepTypeComma, NumPoints, TempLongNum) 'This is number of data points (x variables)
        If TempLongNum <> 0 Then Exit Sub 'Ignore this reference line

        ' Must run before the unit strings are read, because it reallocates mvarYUnits.
        ResetNumYGroups(mvarNumYGroups)
        'This is where the strings are obtained now for each datum unit in the series, namely
        GetStringData(WholeLine, IPos, sepTypeEnum.sepTypeComma, XUnits, TempLongNum)
        For YGroupIndex = 1 To mvarNumYGroups
            GetStringData(WholeLine, IPos, sepTypeEnum.sepTypeComma, mvarYUnits(YGroupIndex), TempLongNum)
        Next YGroupIndex

        ' Sizes the rows first, so each AddXYData below overwrites its row in place and file
        ' order is kept without sorting.
        ReDimNumRows(NumPoints)

        'NumPoints contains the total number of data points for each variable Remember that this pertains to the actual data
        For DistinctIndex = 1 To NumPoints
            ' Every AddXYData below passes DistinctIndex as the row, so all columns of one
            ' point land on the same row.
            GetSingleData(WholeLine, IPos, sepTypeEnum.sepTypeComma, TempXDatum1, TempLongNum)
            If TempLongNum <> 0 Then
                'There was an eror reading the data
                Exit Sub
            Else
                GetSingleData(WholeLine, IPos, sepTypeEnum.sepTypeComma, TempYDatum, TempLongNum)
                If TempLongNum <> 0 Then Exit Sub 'There was an eror reading the data
                'Add the first ever entry as just and addition to the list - use
                'a special flag to bypass the ordering if statement
                DummyIndex = AddXYData(TempXDatum1, TempYDatum, 1, DistinctIndex)
                For YGroupIndex = 2 To mvarNumYGroups
                    GetSingleData(WholeLine, IPos, sepTypeEnum.sepTypeComma, TempYDatum, TempLongNum)
                    If TempLongNum <> 0 Then Exit Sub 'There was an eror reading the data
                    DummyIndex = AddXYData(TempXDatum1, TempYDatum, YGroupIndex, DistinctIndex)
                Next YGroupIndex
            End If
        Next DistinctIndex

    End Sub
    ''' <summary>
    ''' Reads RefKey, RefObjType, the scenario count, then per scenario its number, its
    ''' reference count and that many tags. Read errors are not checked here. Duplicate (tag,
    ''' scenario) pairs collapse to one entry in AddRefObj.
    ''' </summary>
    Public Sub ParseDataSetReferences(ByRef WholeLine As String, ByRef IPos As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim LocalScenarioNum As Integer
        Dim ReadString(0) As String
        Dim TempLongNum As Integer
        Dim RefObjTag As Integer
        Dim TotalRefObjInScenario As Integer, NumReferenceScenarios As Integer
        Dim RefObjIndex As Integer, RefScenIndex As Integer, ReturnValue As Integer


        GetStringData(WholeLine, IPos, sepTypeEnum.sepTypeComma, ReadString(0), TempLongNum, True)
        If RefKey = "None" Then
            RefKey = ReadString(0)
        End If
        ' RefObjType is set from the line before any AddRefObj call, so the file's references
        ' all pass the type check.
        GetIntegerData(WholeLine, IPos, sepTypeEnum.sepTypeComma, RefObjType, TempLongNum)
        GetIntegerData(WholeLine, IPos, sepTypeEnum.sepTypeComma, NumReferenceScenarios, TempLongNum) 'This is number of scenarios referencing this dataset

        For RefScenIndex = 1 To NumReferenceScenarios
            'Get scenario num that object is being referenced in

            GetIntegerData(WholeLine, IPos, sepTypeEnum.sepTypeComma, LocalScenarioNum, TempLongNum)
            GetIntegerData(WholeLine, IPos, sepTypeEnum.sepTypeComma, TotalRefObjInScenario,
                           TempLongNum)
            For RefObjIndex = 1 To TotalRefObjInScenario
                GetIntegerData(WholeLine, IPos, sepTypeEnum.sepTypeComma, RefObjTag, TempLongNum)
                ReturnValue = AddRefObj(RefObjTag, LocalScenarioNum, RefObjType)
            Next RefObjIndex
        Next RefScenIndex

    End Sub

    'This function allows other interested parties to easily obtain
    'serialized data version of their entries
    Public Function BuildDataSetData(Optional ByVal AddRefKeyInfo As Boolean = True) As String
        ' Writes the layout ParseDataSetData reads. Unit strings are written without escaping,
        ' so a unit name must not contain a comma.
        Dim XYDataBuilder As New StringBuilder
        If EXE_Mode Then On Error Resume Next
        'Description:
        'This returns a string of with the model entry for x and y data.
        'The model entry will look like the following: model entry that can
        'be decoded and parsed by the parse data point function. Note that the
        'reference tag needs to become part of this model entry.
        Dim Index As Integer, ZIndex As Integer
        If AddRefKeyInfo Then
            XYDataBuilder.Append(RefKey)
        Else
            ' Without the key, the line still starts with an empty key field before the first
            ' comma.
            XYDataBuilder.Append("")
        End If
        XYDataBuilder.Append("," & CDecimalWrite(ToSTR(mvarNumYGroups)))
        XYDataBuilder.Append("," & CDecimalWrite(ToSTR(mvarNumDataPoints)))
        XYDataBuilder.Append("," & XUnits)

        For ZIndex = 1 To mvarNumYGroups
            XYDataBuilder.Append("," & mvarYUnits(ZIndex))
        Next ZIndex
        For Index = 1 To mvarNumDataPoints
            XYDataBuilder.Append("," & CDecimalWrite(ToSTR(mvarXValue(Index))))

            For ZIndex = 1 To mvarNumYGroups
                XYDataBuilder.Append("," & CDecimalWrite(ToSTR(mvarYValue(ZIndex, Index))))

            Next ZIndex

        Next Index
        BuildDataSetData = XYDataBuilder.ToString
    End Function
    'This function allows program to export references to the raw dataset from each separate scenario.
    'Primarily used in the writing routine to write references to the data from the primary data savs as
    'the END of the model file
    Public Function BuildDataSetReference(ByVal OnlyIncludeScenariosWritten As Boolean) As String

        'Description:
        'This returns a string of with the model entry for references to the raw data set
        'The model entry will look like the following: etc - the exact builnd format is
        'shown in the data definition specs in the model file developers notes.


        If EXE_Mode Then On Error Resume Next
        ' Writes RefKey, RefObjType, the scenario count, then per scenario its number, its
        ' reference count and the tags. Example: "Key,5,2,1,2,7,9,3,1,4" is scenario 1 with
        ' tags 7 and 9, and scenario 3 with tag 4. References whose scenario number is not in
        ' 1..NumScenarios are not written.
        Dim BuildString As String
        Dim TotalScenariosReferencedBy As Integer, Index As Integer

        Dim ScenIndex As Integer, RefObjIndex As Integer
        Dim BuildReferenceString As Boolean
        ' Slot 0 is unused. Each slot counts the references held in that scenario.
        Dim ScenBreakdownByRef(ScenarioMgr.NumScenarios) As Integer

        For ScenIndex = 1 To ScenarioMgr.NumScenarios
            If Not OnlyIncludeScenariosWritten Then
                BuildReferenceString = True
            Else
                ' Scenarios with no PrunedScenarioIndex are left out and keep a count of 0.
                If ScenarioMgr.Scenario(ScenIndex).PrunedScenarioIndex > 0 Then
                    BuildReferenceString = True
                Else
                    BuildReferenceString = False
                End If
            End If
            If BuildReferenceString Then
                For RefObjIndex = 1 To mvarNumRefObjects
                    If mvarRefObjTagScenarioNum(RefObjIndex) = ScenIndex Then
                        ScenBreakdownByRef(ScenIndex) = ScenBreakdownByRef(ScenIndex) + 1
                    End If
                Next RefObjIndex
            End If
        Next ScenIndex

        BuildString = ""
        TotalScenariosReferencedBy = 0
        For ScenIndex = 1 To ScenarioMgr.NumScenarios
            If ScenBreakdownByRef(ScenIndex) > 0 Then
                'This scenario refers to any references to the raw dataset
                TotalScenariosReferencedBy = TotalScenariosReferencedBy + 1

                'Add appropriate scenario Index to build string
                If OnlyIncludeScenariosWritten Then
                    ' Written scenarios use their pruned index, so the numbers match the
                    ' scenarios actually saved.
                    BuildString = BuildString & "," & CDecimalWrite(ToSTR(ScenarioMgr.Scenario(ScenIndex).PrunedScenarioIndex))
                Else
                    BuildString = BuildString & "," & CDecimalWrite(ToSTR(ScenIndex))
                End If
                'Add the number of references in this scenario
                BuildString = BuildString & "," & CDecimalWrite(ToSTR(ScenBreakdownByRef(ScenIndex)))

                'Now loop through all ref objects in scenario
                For Index = 1 To mvarNumRefObjects
                    If mvarRefObjTagScenarioNum(Index) = ScenIndex Then
                        BuildString = BuildString & "," & CDecimalWrite(ToSTR(mvarRefObjTag(Index)))
                    End If
                Next Index

            End If
        Next ScenIndex

        BuildString = RefKey & "," & RefObjType & "," & CDecimalWrite(ToSTR(TotalScenariosReferencedBy)) & BuildString

        BuildDataSetReference = BuildString

    End Function

    Public Sub DeleteAndShiftScenarioReferences(ByVal ScenarioIndex As Integer)
        If EXE_Mode Then On Error Resume Next

        'Description:
        'Called upon the deletion of a scenario object (that holds raw data objects). The objective
        'of this function is to first delete all references from scenario objects to the data object. Secondly
        'scenario references greater than the deleted scenario will be shifted down by 1.

        Dim DeleteRefObjTag As Integer, i As Integer

        ' Walks backward because RemoveRefObj shifts later entries down. Only entries already
        ' visited move, and AddRefObj keeps (tag, scenario) pairs unique, so the pair removed
        ' is the one at i.
        For i = mvarNumRefObjects To 1 Step -1
            If mvarRefObjTagScenarioNum(i) = ScenarioIndex Then
                'Delete this object entirely
                DeleteRefObjTag = mvarRefObjTag(i)
                Call RemoveRefObj(DeleteRefObjTag, ScenarioIndex)
            Else
                ' Example: with scenarios 1,2,3 and scenario 2 deleted, references in 2 are
                ' removed and those in 3 become 2.
                If mvarRefObjTagScenarioNum(i) > ScenarioIndex Then _
                     mvarRefObjTagScenarioNum(i) = mvarRefObjTagScenarioNum(i) - 1

            End If
        Next i

    End Sub

    Public Sub PrintRawDataReferences()
        'Spool to immediate window all scenarios in entry form that
        'refer to it in the model file
        Dim Index As Integer

        ' Debug.Print writes only in builds with DEBUG defined.
        Debug.Print("Raw Data Set: " & RefKey)
        Debug.Print("# Ref Objects=" & ToSTR(mvarNumRefObjects))
        For Index = 1 To mvarNumRefObjects
            Debug.Print("# " & ToSTR(Index) & vbTab & "Obj Tag " & ToSTR(mvarRefObjTag(Index)) & vbTab & "Obj Scen " & ToSTR(mvarRefObjTagScenarioNum(Index)))
        Next Index
    End Sub

    ''' <summary>
    ''' Compares values exactly with no tolerance, unlike Equals. RefKey, references and solver
    ''' arrays are not compared.
    ''' </summary>
    Public Function HasDataChanged(ByRef TempRawDataObj As RawDataSet) As Boolean
        'Description:
        'Compares data in TempRawDataObj to the current object -
        'if the data is equal return false - otherwise return True

        'Handle error
        If EXE_Mode Then On Error Resume Next
        Dim jXIndex As Integer, KyIndex As Integer

        If Not TempRawDataObj.NumDataPoints = mvarNumDataPoints Then
            HasDataChanged = True
        ElseIf Not TempRawDataObj.XUnits = XUnits Then
            HasDataChanged = True
            Exit Function
        Else
            'Check for units
            For KyIndex = 1 To mvarNumYGroups
                If TempRawDataObj.YUnits(KyIndex) <> mvarYUnits(KyIndex) Then
                    HasDataChanged = True
                    Exit Function
                End If
            Next KyIndex
            'Check for x and y data - if its different - has changed
            For jXIndex = 1 To mvarNumDataPoints
                If mvarXValue(jXIndex) <> TempRawDataObj.XValue(jXIndex) Then
                    HasDataChanged = True
                    Exit Function
                Else
                    For KyIndex = 1 To mvarNumYGroups
                        If mvarYValue(KyIndex, jXIndex) <> TempRawDataObj.YValue(jXIndex, KyIndex) Then
                            HasDataChanged = True
                            Exit Function
                        End If
                    Next KyIndex
                End If
            Next jXIndex
            'Otherwise - there has been no changes
            HasDataChanged = False
        End If

    End Function

    Public Function ClearAllXYData()
        If EXE_Mode Then On Error Resume Next
        mvarXValue = Nothing
        mvarYValue = Nothing
        ' NumYGroups is kept while the units and y storage are released, so ResetNumYGroups
        ' must run before units or y values are written again.
        mvarYUnits = Nothing

        mvarNumDataPoints = 0

        mvarXSolver = Nothing
        mvarYSolver = Nothing

    End Function

    Private Sub Class_Initialize_Renamed()
        ' Parsing replaces RefKey only while it still holds "None".
        RefKey = "None"
        RefObjType = 0
        TempObjIndex = 0
        mvarNumYGroups = 1
        mvarNumDataPoints = 0
        mvarNumRefObjects = 0
        ResetNumYGroups(mvarNumYGroups)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub ClearAllReferences(ByVal ScenarioNum As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer

        ' Scenario 0 clears every reference. RefObjType is not reset in either case.
        If ScenarioNum = 0 Then
            mvarNumRefObjects = 0
            mvarRefObjTag = Nothing
            mvarRefObjTagScenarioNum = Nothing
        Else
            ' Walks backward so the shifts inside RemoveRefObj do not skip entries.
            For Index = mvarNumRefObjects To 1 Step -1
                If mvarRefObjTagScenarioNum(Index) = ScenarioNum Then
                    Call RemoveRefObj(mvarRefObjTag(Index), mvarRefObjTagScenarioNum(Index))
                End If
            Next Index
        End If
    End Sub

    'This function marks the entire yth column as "EMPTY" - used when you
    'request an illegal y column for the series (e.g., asking for y = 4 when
    'there are only 2 y columns - in this case we return emptydata but don't
    'mess up the 4th column)
    Public Sub MarkYDataEmpty(Optional ByRef Column As Integer = 1)
        If EXE_Mode Then On Error Resume Next
        Dim j As Integer
        'Route is just to loop through all x values and mark
        'all columns in the yth column as empty data
        For j = 1 To mvarNumDataPoints
            ' Only the raw column is marked. The solver copy keeps its values until it is
            ' rebuilt.
            mvarYValue(Column, j) = GetSpecialOutputFlags(3, False)
        Next j

    End Sub

    'This function returns the independent variable at which the max Y (dependent data)
    'value is found (must specify the y data column to choose from). This is similar
    'in concept to GetMaxValue() but returns the value at which the max y is found
    'NOTE: If the YDataColumn is not within the range of values (> Y groups, the first column
    'is always used as the determining factor as to what value of x is used. For raw data sets
    'of only types one x and one y, there is no worry.
    Public Function GetIndependentAtMaxValue(Optional ByRef YDataColumn As Integer = 1) As Single
        If EXE_Mode Then On Error Resume Next
        Dim j As Integer
        Dim TempMaxVar As Single, ReturnVal As Single

        If YDataColumn > mvarNumYGroups Then
            GetIndependentAtMaxValue = GetSpecialOutputFlags(3, False)
            Exit Function
        End If

        If mvarNumDataPoints < 2 Then
            'For only one data point or no data points, return a NULL value
            'since there is no actual continuous data between 2 points to
            'return any data
            'if only one data point, return it
            If mvarNumDataPoints = 1 Then
                GetIndependentAtMaxValue = mvarXValue(1)
            Else
                GetIndependentAtMaxValue = GetSpecialOutputFlags(3, False)
            End If
            Exit Function
        End If

        'Do pre-processing for invalid data flags - if all data has the invalid status
        'assigned to it or if all data has the null status assigned to it, return
        'invalid for this variable

        If GetNumValidPoints(YDataColumn) = 0 Then
            ' This count is against GetSpecialOutputFlags(3, False), while most other validity
            ' tests here use flag 0.
            GetIndependentAtMaxValue = GetSpecialOutputFlags(3, False)
            Exit Function
        End If

        TempMaxVar = GetSpecialOutputFlags(3, False)
        For j = 1 To mvarNumDataPoints
            ' The >= test means that, on ties, the later point wins. Example: y 5,7,7 returns
            ' the x of the third point.
            If mvarYValue(YDataColumn, j) >= TempMaxVar Then
                TempMaxVar = mvarYValue(YDataColumn, j)
                ReturnVal = mvarXValue(j) 'Store
            End If
        Next j
        GetIndependentAtMaxValue = ReturnVal

    End Function

    Public Sub RatioSolverXData(ByVal Ratio As Single)
        'Description:
        'Scales the XSolver array by the ratio passed - this is used to
        'automatically update to the latest reference efficiency depending on
        'the compressor model.

        Dim j As Integer

        ' Scales in place, so repeated calls compound until the solver arrays are rebuilt.
        ' MaxXSolver, MinXSolver and DeltaXSolver are not updated.
        For j = 1 To mvarNumDataPoints
            If mvarXSolver(j) > GetSpecialOutputFlags(0, False) Then
                mvarXSolver(j) = mvarXSolver(j) * Ratio
            End If
        Next j


    End Sub
    ''' <summary>
    ''' Scales in place, so repeated calls compound. Only entries above flag 0 change.
    ''' </summary>
    Public Sub RatioSolverYData(ByVal YDataColumn As Integer, ByVal Ratio As Single)
        'Description:
        'Scales the YSolver array by the ratio passed - this is used to
        'automatically scale compressor map y (efficiency) values by the
        'latest reference efficiency value for test and design small
        'horsepower Compressors

        Dim j As Integer

        For j = 1 To mvarNumDataPoints
            If mvarYSolver(YDataColumn, j) > GetSpecialOutputFlags(0, False) Then
                mvarYSolver(YDataColumn, j) = mvarYSolver(YDataColumn, j) * Ratio
            End If
        Next j

    End Sub

    'This string prints out the Raw Curve in X1,Y1 X2,Y2 ... XN,YN
    Public Function DataList(Optional ByRef YColumn As Integer = 1, Optional ByRef LeadingIndex As Boolean = False, Optional ByRef SepType As GlobalDeclarations.sepTypeEnum = GlobalDeclarations.sepTypeEnum.sepTypeTab, Optional ByRef OnlyValidData As Boolean = True, Optional ByRef UseSolverValues As Boolean = False, Optional ByRef AddLeadingSepChar As Boolean = False) As String
        'Description:
        'Lists a curve in ASCII so that the user can paste the data points into
        'an excel file

        Dim i As Integer, j As Integer, RowString As String
        ' YColumn 0 lists every column. Validity is judged on raw y even when UseSolverValues
        ' is set. The result is Nothing when no row qualifies.
        Dim IncludeDataPoint As Boolean
        Dim StartingColumn, EndingColumn As Integer
        Dim ValidValues As Integer = 0

        'Decide which columns to print - start if starting column=0
        If YColumn = 0 Then
            StartingColumn = 1
            EndingColumn = mvarNumYGroups
        Else
            StartingColumn = YColumn
            EndingColumn = YColumn
        End If


        'Cycle through each data point and add to end of datalist
        Dim SepChar As String = CommonStrings.GetSepTypeCharacter(SepType)

        For i = 1 To mvarNumDataPoints

            ' With OnlyValidData, a row is kept when any selected column holds a valid y.
            If Not OnlyValidData Then
                IncludeDataPoint = True
            Else
                IncludeDataPoint = False
                For j = StartingColumn To EndingColumn
                    If Me.YValue(i, j) > GetSpecialOutputFlags(0, False) Then
                        IncludeDataPoint = True
                        Exit For
                    End If
                Next
            End If

            If IncludeDataPoint Then
                ValidValues = ValidValues + 1
                ' The index counts output rows only, so skipped rows leave no gaps. It takes
                ' precedence over AddLeadingSepChar.
                If LeadingIndex Then
                    RowString = ToSTR(ValidValues) & SepChar
                ElseIf AddLeadingSepChar Then
                    RowString = SepChar
                Else
                    RowString = ""
                End If


                'Add the x data value
                If UseSolverValues Then
                    RowString = RowString & ToSTR(Me.XValueSolverUnits(i))
                Else
                    RowString = RowString & ToSTR(Me.XValue(i))
                End If


                For j = StartingColumn To EndingColumn
                    'For each new y data set add it to the list
                    RowString = RowString & SepChar
                    ' A missing y still writes its separator, leaving an empty field so the
                    ' columns stay aligned.
                    If Me.YValue(i, j) > GetSpecialOutputFlags(0, False) Then
                        If UseSolverValues Then
                            RowString = RowString & ToSTR(Me.YValueSolverUnits(i, j))
                        Else
                            RowString = RowString & ToSTR(Me.YValue(i, j))
                        End If
                    End If
                Next j
                If ValidValues > 1 Then
                    DataList = DataList & vbNewLine
                End If
                DataList = DataList & RowString
            End If
        Next i
    End Function

    ''' <summary>
    ''' Returns Nothing (as Object) when there are no points.
    ''' </summary>
    Public Function GetMaxXValue()
        'Description:
        'This subroutine is used to determine the maximum X value (variable) in this collection

        If mvarNumDataPoints > 0 Then
            GetMaxXValue = (MaxMinSet(mvarXValue, MaxMinEnum.MaxFlag))
        End If
    End Function
    Public Function GetMinXValue()
        'Description:
        'This subroutine is used to determine the minimum X value (variable) in this collection

        If mvarNumDataPoints > 0 Then
            GetMinXValue = (MaxMinSet(mvarXValue, MaxMinEnum.MinFlag))
        End If
    End Function
    Public Function GetMinYValue(Optional ByRef YColumn As Integer = 1)
        Dim TempAry() As Single
        Dim KpIndex As Integer, nominalData As Single
        If mvarNumDataPoints > 0 And YColumn <= mvarNumYGroups Then
            ReDim TempAry(mvarNumDataPoints)
            nominalData = GetSpecialOutputFlags(0, False)
            For KpIndex = 1 To mvarNumDataPoints
                ' Missing y values stay at 0 in TempAry instead of being skipped.
                If mvarYValue(YColumn, KpIndex) > nominalData Then TempAry(KpIndex) = mvarYValue(YColumn, KpIndex)
            Next KpIndex

            GetMinYValue = (MaxMinSet(TempAry, MaxMinEnum.MinFlag))
        End If

    End Function
    Public Function GetMaxYValue(Optional ByRef YColumn As Integer = 1)
        'Description:
        'This subroutine is used to determine the maximum Y value (variable) in this collection
        Dim TempAry() As Single
        Dim KpIndex As Integer

        If mvarNumDataPoints > 0 And YColumn <= mvarNumYGroups Then
            ReDim TempAry(mvarNumDataPoints)

            For KpIndex = 1 To mvarNumDataPoints
                ' Every raw y is copied, flagged values included.
                TempAry(KpIndex) = mvarYValue(YColumn, KpIndex)
            Next KpIndex
            GetMaxYValue = (MaxMinSet(TempAry, MaxMinEnum.MaxFlag))
        End If

    End Function
    ''' <summary>
    ''' Column 1 holds x and column j+1 holds y column j, so row 0 and column 0 stay free for
    ''' headers. The row count is only ever grown. The clears above blank the leftover rows.
    ''' </summary>
    Public Sub LoadDataIntoGrid(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        Dim i As Integer, j As Integer
        With Grid1 'The user may have changed one or more x values (and added rows, etc..)
            'so we cant change back yet to type "unknown" - the reverse is true -
            'we've just set all of the values to the grid so we CAN assign types
            .Clear(C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable, C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)
            .Clear(C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable, C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearData)
            .Cols = mvarNumYGroups + 2
            If .Rows < mvarNumDataPoints + 1 Then
                .Rows = mvarNumDataPoints + 1
            End If

            'Note user may have changed data and then hit escape rather than
            'reset the datapoints x and y data to their earlier value so we must now
            'set x, y array values to what they were on loadup of the form
            'Note: THere will always be at least x and y defined for each point
            For i = 1 To mvarNumDataPoints
                .TextMatrix(i, 1) = ToSTR(mvarXValue(i))
                For j = 1 To mvarNumYGroups
                    .TextMatrix(i, j + 1) = ToSTR(mvarYValue(j, i))
                Next j
            Next i
        End With
    End Sub
    'This function parses a C1FlexGrid containing x and y data
    'pairs, adding all new grid data to the object AND overwriting
    'the old object data with the new grid data
    Public Sub TransferDataFromGrid(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByRef XCol As Integer = 1, Optional ByRef NumYCol As Integer = 1, Optional ByRef SortDirection As Integer = 1, Optional ByVal UnitRow As Integer = 0)
        'Description:
        'This funcion takes all x, y data fromt eh C1FlexGrid. It is setup so that you can
        'enter multiply sets of y data.
        'This function removes all previous x, y data in the object

        Dim TempIVar As Single, TempDVar As Single, RowIndex As Integer, YColIndex As Integer, DummyInteger As Integer
        ' Rebuilds the raw data from the grid and drops the solver arrays, which are no longer
        ' valid. The y storage is sized with the current NumYGroups, so NumYCol must not
        ' exceed it.
        Dim ReturnIndex As Integer

        'Clear out all x, y data currently in the object
        mvarXValue = Nothing
        mvarYValue = Nothing
        mvarNumDataPoints = 0

        'Clear out existing x, y solver array (since they are no
        'longer valid
        mvarXSolver = Nothing
        mvarYSolver = Nothing

        With Grid1

            'Add new data from transfer
            DummyInteger = .Rows
            'Set up the array to match new flexgrid size
            ReDim Preserve mvarXValue(DummyInteger)
            ' Setting the arrays to Nothing first makes ReDim Preserve start with empty
            ' arrays. Rows equals the full grid row count, which covers every row AddXYData
            ' can add with RowsAlreadyDimmed.
            ReDim Preserve mvarYValue(mvarNumYGroups, DummyInteger)

            'We always pass back units - first we read the xunits
            If UnitRow > 0 Then
                ' YUnits ignores columns above NumYGroups.
                XUnits = .TextMatrix(UnitRow, XCol)
                For YColIndex = XCol + 1 To XCol + NumYCol
                    YUnits(YColIndex - XCol) = .TextMatrix(UnitRow, YColIndex)
                Next YColIndex
            End If


            'Now copy grid into array
            'Transfers grid values to X and Y points (note x and y are in separate columns
            For RowIndex = UnitRow + 1 To .Rows - 1
                DummyInteger = 0
                ' Rows with a non-numeric x are skipped, as are rows where no y column is
                ' numeric.
                If IsNumeric(.TextMatrix(RowIndex, XCol)) Then
                    For YColIndex = XCol + 1 To XCol + NumYCol
                        If IsNumeric(.TextMatrix(RowIndex, YColIndex)) Then
                            'CSingle resolves an overflow when the input value is invalid for CSng()
                            If DummyInteger = 0 Then
                                ' SortDirection 1 inserts in ascending x order (mode -2), -1
                                ' in descending order (mode -4), and any other value
                                ' appends in grid order (mode 0).
                                If SortDirection = 1 Then
                                    TempIVar = CSingle(.TextMatrix(RowIndex, XCol), False, False)
                                    TempDVar = CSingle(.TextMatrix(RowIndex, YColIndex), False, False)
                                    DummyInteger = AddXYData(TempIVar, TempDVar, YColIndex - XCol, -2, True)
                                ElseIf SortDirection = -1 Then
                                    TempDVar = CSingle(.TextMatrix(RowIndex, XCol), False, False)
                                    TempIVar = CSingle(.TextMatrix(RowIndex, YColIndex), False, False)
                                    DummyInteger = AddXYData(TempDVar, TempIVar, YColIndex - XCol, -4, True)
                                Else
                                    TempIVar = CSingle(.TextMatrix(RowIndex, XCol), False, False)
                                    TempDVar = CSingle(.TextMatrix(RowIndex, YColIndex), False, False)
                                    DummyInteger = AddXYData(TempIVar, TempDVar, YColIndex - XCol, 0, True)
                                End If
                            Else
                                ' Later numeric columns on the same row overwrite at the row
                                ' index returned for the first one.
                                TempDVar = CSingle(.TextMatrix(RowIndex, XCol), False, False)
                                TempIVar = CSingle(.TextMatrix(RowIndex, YColIndex), False, False)
                                ReturnIndex = AddXYData(TempDVar, TempIVar, YColIndex - XCol, DummyInteger, True)
                            End If
                        End If
                    Next YColIndex
                End If
            Next RowIndex
        End With
    End Sub
    ''' <summary>
    ''' Inverse lookup on the solver arrays: finds the x at which y equals DependentValue. The
    ''' first segment, in row order, whose y range contains the value wins, so for a curve that
    ''' crosses the value twice the lower-index crossing is returned. Interpolate_Y is given the
    ''' y values as abscissa and the x values as ordinate. Example: segment (x 10, y 2) to (x
    ''' 20, y 6) at y 4 gives x 15.
    ''' </summary>
    Public Function GetInterpolatedXValueFromY(ByRef DependentValue As Single, Optional ByRef YDataColumn As Integer = 1, Optional ByRef AllowExtrapolation As Boolean = True, Optional ByRef StartIndex As Integer = 0, Optional ByRef ValveWithKData As Boolean = False) As Single
        'Description:
        'This function takes a y (actually stored in an x!) and finds which x value is closest (given that there may be more than one x value found to
        'have the same y (all multivalued (in y) functions are ST pieced so that all such pieces are single valued in y (and in x).
        'Initialize the return value
        'Find which piece(s) contains the answer to the above question for each piece,
        'store the corresponding x value in the array returnvalues()
        Dim ReturnValue As Single = 0.0, X0 As Single, X1 As Single, Y0 As Single, Y1 As Single
        Dim ValidPointsList As New List(Of Single())
        Dim FlagSegmentFound As Boolean, FlagExtrapolated As Boolean, FlagLowerExtrapolation As Boolean

        'Check for valid y data column
        If YDataColumn > mvarNumYGroups Then GetInterpolatedXValueFromY = GetSpecialOutputFlags(3, False) : Exit Function

        'Locate only valid points
        For i = 1 To mvarNumDataPoints
            If mvarYSolver(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then
                ' With ValveWithKData, y comes from mvarYSolverCv, so SetupArraysInCvUnits
                ' must have run. ReturnValue is taken from the first point with a positive Cv
                ' entry, as that entry times the square root of its solver y. Example: Cv 2
                ' and solver y 16 give 8.
                If ValveWithKData Then
                    ValidPointsList.Add(New Single() {mvarXSolver(i), mvarYSolverCv(YDataColumn, i)})
                    If ReturnValue = 0 Then
                        If mvarYSolverCv(YDataColumn, i) > 0 Then
                            ReturnValue = mvarYSolverCv(YDataColumn, i) * Math.Sqrt(mvarYSolver(YDataColumn, i))

                        End If
                    End If
                Else
                    ValidPointsList.Add(New Single() {mvarXSolver(i), mvarYSolver(YDataColumn, i)})
                End If
            End If
        Next

        'If no valid point found, return the invalid flag
        If ValidPointsList.Count = 0 Then
            Return GetSpecialOutputFlags(3, False)
        ElseIf ValidPointsList.Count = 1 Then
            ' A single valid point returns its x whatever value is asked for.
            Return ValidPointsList(0)(0)
        End If

        'Since valve charac differential pressure data must be less than the upstream pressure for the valve to function, set the
        'deprecated dlever input equal to just under it so that the curve descends (does not ascend!) the pressures
        Dim ValueChangeApplied As Single
        ' Converts the demand into the Cv scale. Example: ReturnValue 8 and DependentValue 4
        ' give 8/2, which is 4. A zero demand maps to 1.0E+10, the same value
        ' SetupArraysInCvUnits stores for a zero raw y. A negative demand maps to 0.
        If ValveWithKData Then
            If DependentValue < 0 Then
                ValueChangeApplied = 0
            ElseIf DependentValue = 0 Then
                ValueChangeApplied = 1.0E+10
            Else
                ValueChangeApplied = ReturnValue / Math.Sqrt(DependentValue)
            End If

        Else
            ValueChangeApplied = DependentValue
        End If

        'Now find pairs that the dependent value has a defined x for (or that it brackets) and interpolate between

        FlagSegmentFound = False
        For i = 0 To ValidPointsList.Count - 2
            ' Accepts rising and falling segments alike. Both ends are inclusive, so a value
            ' equal to a shared point is caught by the earlier segment.
            If (ValidPointsList(i)(1) <= ValueChangeApplied AndAlso ValueChangeApplied <= ValidPointsList(i + 1)(1)) OrElse (ValidPointsList(i)(1) >= ValueChangeApplied AndAlso ValueChangeApplied >= ValidPointsList(i + 1)(1)) Then
                X0 = ValidPointsList(i)(0)
                X1 = ValidPointsList(i + 1)(0)
                Y0 = ValidPointsList(i)(1)
                Y1 = ValidPointsList(i + 1)(1)
                FlagSegmentFound = True
                Exit For
            End If
        Next

        'Check for lower extrapolation (segments that go beyond the 0 region and that dBLever is still beyond) - the loop above will
        'have found dBLever within the segment that first goes beyond zero
        FlagExtrapolated = False
        If Not FlagSegmentFound Then
            Dim FlagIncreasingSegment As Boolean = False, FlagDecreasingSegment As Boolean = False
            ' The direction comes from the first two valid points. Equal y values set neither
            ' flag, and the check falls through to the upper end.
            If ValidPointsList(0)(1) < ValidPointsList(1)(1) Then
                FlagIncreasingSegment = True
            ElseIf ValidPointsList(0)(1) > ValidPointsList(1)(1) Then
                FlagDecreasingSegment = True
            End If
            If (FlagIncreasingSegment AndAlso ValueChangeApplied < ValidPointsList(0)(1)) OrElse (FlagDecreasingSegment AndAlso ValueChangeApplied > ValidPointsList(0)(1)) Then
                X0 = ValidPointsList(0)(0)
                X1 = ValidPointsList(1)(0)
                Y0 = ValidPointsList(0)(1)
                Y1 = ValidPointsList(1)(1)
                FlagExtrapolated = True
                FlagLowerExtrapolation = True
            Else
                'Now check for defined valid upper range - note dBLevel provided beyond the range will return
                'the highest valid x
                FlagIncreasingSegment = False : FlagDecreasingSegment = False
                If ValidPointsList(ValidPointsList.Count - 2)(1) < ValidPointsList(ValidPointsList.Count - 1)(1) Then
                    FlagIncreasingSegment = True
                ElseIf ValidPointsList(ValidPointsList.Count - 2)(1) > ValidPointsList(ValidPointsList.Count - 1)(1) Then
                    FlagDecreasingSegment = True
                End If
                If (FlagIncreasingSegment AndAlso ValueChangeApplied > ValidPointsList(ValidPointsList.Count - 1)(1)) OrElse (FlagDecreasingSegment AndAlso ValueChangeApplied < ValidPointsList(ValidPointsList.Count - 1)(1)) Then
                    X0 = ValidPointsList(ValidPointsList.Count - 2)(0)
                    X1 = ValidPointsList(ValidPointsList.Count - 1)(0)
                    Y0 = ValidPointsList(ValidPointsList.Count - 2)(1)
                    Y1 = ValidPointsList(ValidPointsList.Count - 1)(1)
                    FlagExtrapolated = True
                    FlagLowerExtrapolation = False
                End If
            End If

        End If

        'No valid segment range found - return lowest x for dependent value given
        If Not FlagSegmentFound AndAlso Not FlagExtrapolated Then
            ' Reached when the value is outside the range but no end segment points toward it,
            ' for example a flat end segment. The first valid x is returned.
            Return ValidPointsList(0)(0)
        End If

        'Now we can interpolate the x value - return it if we were successful
        If FlagSegmentFound OrElse (FlagExtrapolated AndAlso AllowExtrapolation) Then
            Return Interpolate_Y(ValueChangeApplied, Y0, Y1, X0, X1)
        Else
            ' With extrapolation off, the x of the nearer table end is returned.
            If FlagLowerExtrapolation Then
                Return X0
            Else
                Return X1
            End If

        End If

    End Function
    ''' <summary>
    ''' Compares consecutive raw values exactly, flagged values included.
    ''' </summary>
    Public Function YDataVaries(Optional ByRef YDataColumn As Integer = 1) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        YDataVaries = False
        If YDataColumn > mvarNumYGroups Then
            Exit Function
        End If
        For i = 2 To mvarNumDataPoints
            If mvarYValue(YDataColumn, i - 1) <> mvarYValue(YDataColumn, i) Then
                YDataVaries = True
                Exit For
            End If
        Next i
    End Function
    Public Function YDataExists(Optional ByRef YDataColumn As Integer = 1) As Boolean
        'Description:
        'Checks to see if there is valid y data associated with the y data column
        'specified - default is the first column of y data - note that you can
        'call this functioon even if the y group does not exist - returns False

        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        YDataExists = False
        If YDataColumn > mvarNumYGroups Then
            Exit Function
        End If
        For i = 1 To mvarNumDataPoints
            ' Valid means above GetSpecialOutputFlags(0, False).
            If mvarYValue(YDataColumn, i) > GetSpecialOutputFlags(0, False) Then
                YDataExists = True
                Exit For
            End If
        Next i
    End Function

    Public Sub SetXValue(ByRef Index As Integer, ByRef NewVal As Single)
        If EXE_Mode Then On Error Resume Next
        'Description:
        'Sets the raw x value at the given data point

        If Index > 0 And Index <= mvarNumDataPoints Then
            mvarXValue(Index) = NewVal
        End If
    End Sub
    Public Sub SetYValue(ByRef Index As Integer, ByRef NewVal As Single, Optional ByVal Column As Integer = 1)
        If EXE_Mode Then On Error Resume Next
        'Description:
        'Sets the raw y value at the given data point and column
        If Index > 0 And Index <= mvarNumDataPoints Then
            If Column > 0 And Column <= mvarNumYGroups Then
                mvarYValue(Column, Index) = NewVal
            End If
        End If
    End Sub


    'Sets up the Cv solver array - negative y values become zero, zero y values are marked invalid and positive K values become 1/sqrt(K)
    Public Sub SetupArraysInCvUnits(ByRef PipeIndex As Integer)
        If EXE_Mode Then On Error Resume Next
        ' ReDim without Preserve starts every entry at 0 on each call. Every raw value sets its
        ' entry below.
        ReDim mvarYSolverCv(mvarNumYGroups, mvarNumDataPoints)
        Dim j As Integer, i As Integer

        For j = 1 To mvarNumYGroups
            For i = 1 To mvarNumDataPoints
                If mvarYValue(j, i) < 0 Then
                    mvarYSolverCv(j, i) = 0
                ElseIf mvarYValue(j, i) > 0 Then
                    ' Cv goes as 1/sqrt(K): K 4 gives 0.5. GetInterpolatedXValueFromY scales the
                    ' demand the same way.
                    mvarYSolverCv(j, i) = CSng(1.0 / Math.Sqrt(mvarYValue(j, i)))
                Else
                    ' A zero raw y becomes 1.0E+10, the same value GetInterpolatedXValueFromY
                    ' uses for a zero demand.
                    mvarYSolverCv(j, i) = 1.0E+10
                End If
            Next i
        Next j


    End Sub

    ''' <summary>
    ''' Treats solver y as a running total (volume) against solver x. A(i) and B(i) are the
    ''' start value and slope of segment i. Vol(i)=y(i+1)-y(i). VolAbove(i) is the total from
    ''' point i to the last point. Example: x 0,1,2 with y 0,10,30 gives B 10,20, Vol 10,20,
    ''' VolAbove 30,20,0. The j loop runs for column 1 only, so every caller gets column 1's
    ''' arrays. All four arrays must be sized to at least NumDataPoints.
    ''' </summary>
    Private Sub CalcVolumeData(ByRef A() As Single, ByRef B() As Single, ByRef Vol() As Single, ByRef VolAbove() As Single)
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer

        For j As Integer = 1 To 1

            If j > mvarNumYGroups Then
                Exit Sub
            End If

            For Index = 2 To mvarNumDataPoints
                ' Consecutive equal x values would divide by zero, so such a segment gets A
                ' and B entries of 0 instead.
                If mvarXSolver(Index) <> mvarXSolver(Index - 1) Then
                    A(Index - 1) = mvarYSolver(j, Index - 1)
                    B(Index - 1) = (mvarYSolver(j, Index) - mvarYSolver(j, Index - 1)) / (mvarXSolver(Index) - mvarXSolver(Index - 1))
                Else
                    A(Index) = 0.0#
                    B(Index) = 0
                End If
            Next Index

            Vol(mvarNumDataPoints) = 0.0#
            VolAbove(mvarNumDataPoints) = 0.0#

            For Index = mvarNumDataPoints - 1 To 1 Step -1
                ' Built from the top down so each VolAbove adds onto the already finished
                ' entry above it.
                Vol(Index) = mvarYSolver(j, Index + 1) - mvarYSolver(j, Index)
                VolAbove(Index) = Vol(Index) + VolAbove(Index + 1)
            Next Index
        Next j

    End Sub
    'Adjusts an XY data point - primary use is for rounding in flexgrid
    Public Sub AdjustXYSolver(ByVal Index As Integer, ByVal NewXSolver As Single, Optional ByVal NewYSolver As Single = -1.0E+29, Optional ByVal YColumn As Integer = 1)
        mvarXSolver(Index) = NewXSolver
        ' The default -1.0E+29 means "leave y unchanged". Any value above -1.0E+28 is written.
        If NewYSolver > -1.0E+28 Then
            mvarYSolver(YColumn, Index) = NewYSolver
        End If
    End Sub
    Public Sub dbgCopyArrayToClipboard(Optional ByRef YColumn As Integer = 0)
        ' Runs only outside EXE_Mode. The & operator treats the unassigned string as empty.
        If EXE_Mode Then Return
        'Description:
        'Copys X and Y data specified (of NO column is given, copy ALL y data to the clipboard
        Dim XYDataBuilder As String, Index As Integer, ZIndex As Integer

        For Index = 1 To NumDataPoints
            XYDataBuilder = XYDataBuilder & XValue(Index).ToString
            For ZIndex = 1 To mvarNumYGroups
                If YColumn = 0 Or YColumn = ZIndex Then XYDataBuilder = XYDataBuilder & vbTab & YValue(Index, ZIndex).ToString
            Next ZIndex
            XYDataBuilder = XYDataBuilder & vbNewLine
        Next Index

        With My.Computer.Clipboard
            .Clear()
            .SetText(XYDataBuilder)
        End With

    End Sub
    Public Sub dbgCopySolverArrayToClipboard(Optional ByRef YColumn As Integer = 0)
        If EXE_Mode Then Return
        'Description:
        'Copys X and Y data specified (of NO column is given, copy ALL y data to the clipboard
        Dim XYDataBuilder As String, Index As Integer, ZIndex As Integer

        For Index = 1 To NumDataPoints
            XYDataBuilder = XYDataBuilder & ToSTR(XValueSolverUnits(Index))
            For ZIndex = 1 To mvarNumYGroups
                If YColumn = 0 Or YColumn = ZIndex Then
                    XYDataBuilder = XYDataBuilder & vbTab
                    XYDataBuilder = XYDataBuilder & ToSTR(YValueSolverUnits(Index, ZIndex))
                End If
            Next ZIndex
            XYDataBuilder = XYDataBuilder & vbNewLine
        Next Index

        With My.Computer.Clipboard
            .Clear()
            .SetText(XYDataBuilder)
        End With

    End Sub

    Public Function EndOfXDataRounded() As Integer
        ' Example: a maximum x of 50 passes 55 to RoundNumber.
        Return RoundNumber(1.1 * GetMaxXValue(), 1)
    End Function

    'This routine reeturns the number of points that have y values greater than the
    'empty data flag
    Friend Function GetNumValidPoints(Optional ByRef YDataColumn As Integer = 1) As Integer

        ' Counts against GetSpecialOutputFlags(3, False), not flag 0.
        Dim Index As Integer, TotalValidPoints As Integer, EmptyYData As Single
        TotalValidPoints = 0
        EmptyYData = GetSpecialOutputFlags(3, False)
        For Index = 1 To mvarNumDataPoints
            If mvarYValue(YDataColumn, Index) > EmptyYData Then
                TotalValidPoints = TotalValidPoints + 1
            End If
        Next Index
        Return TotalValidPoints
    End Function

    ''' <summary>
    ''' Returns the solver x at which the volume differs from the volume at IndependentValue by
    ''' VolumeChange. Both ByRef arguments are reassigned when the start lies outside the table,
    ''' so the caller's variables change. A zero change returns the start unchanged.
    ''' </summary>
    Public Function GetInterpolatedXValueFromVolume(ByRef IndependentValue As Single, ByRef VolumeChange As Single, Optional ByRef YDataColumn As Integer = 1, Optional ByRef AllowExtrapolation As Boolean = True, Optional ByRef StartIndex As Integer = 0) As Single

        Dim ReturnVal As Single
        Dim LeftPoint As Integer, RightPoint As Integer, InterpolatedMaxX As Single, XSegmentVol As Single
        Dim Index As Integer
        Dim Flag1 As Boolean = False
        Dim VolDifference As Single
        If EXE_Mode Then On Error Resume Next 'Disable error catching while debugging

        If VolumeChange = 0 Then Return IndependentValue

        'Check for valid y data column
        If YDataColumn > mvarNumYGroups Then GetInterpolatedXValueFromVolume = GetSpecialOutputFlags(3, False) : Exit Function


        'If not enough points in table, return empty flag
        If mvarNumDataPoints < 2 Then
            If mvarNumDataPoints = 1 Then
                GetInterpolatedXValueFromVolume = mvarXSolver(1)
            Else
                GetInterpolatedXValueFromVolume = GetSpecialOutputFlags(3, False)
            End If
            Exit Function
        End If

        LeftPoint = 0
        RightPoint = 0

        Dim A(mvarNumDataPoints), B(mvarNumDataPoints), Vol(mvarNumDataPoints), VolAbove(mvarNumDataPoints) As Single
        ' A, B, Vol and VolAbove come from column 1 only, while the interpolations below read
        ' YDataColumn.
        CalcVolumeData(A, B, Vol, VolAbove)

        ' For a start at or past the last x, the target volume is projected along the last
        ' segment. If it lands beyond the table, that extrapolated x is returned at once.
        ' Otherwise the start is moved just inside the last point and VolumeChange is re-based
        ' to y(last), so the search below finds a segment.
        If IndependentValue >= mvarXSolver(mvarNumDataPoints) Then
            RightPoint = mvarNumDataPoints
            LeftPoint = RightPoint - 1
            InterpolatedMaxX = Interpolate_Y(A(LeftPoint) + B(LeftPoint) * (IndependentValue - mvarXSolver(LeftPoint)) + VolumeChange, mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint)) 'convert volume to xvalue of independent variable

            If InterpolatedMaxX > mvarXSolver(mvarNumDataPoints) Then
                GetInterpolatedXValueFromVolume = InterpolatedMaxX
                Exit Function
            End If

            VolumeChange = VolumeChange + A(LeftPoint) + B(LeftPoint) * (IndependentValue - mvarXSolver(LeftPoint)) - mvarYSolver(YDataColumn, RightPoint)
            IndependentValue = mvarXSolver(RightPoint) - 0.000001

        ElseIf IndependentValue <= mvarXSolver(1) Then
            LeftPoint = 1
            RightPoint = LeftPoint + 1
            InterpolatedMaxX = Interpolate_Y(A(LeftPoint) + B(LeftPoint) * (IndependentValue - (mvarXSolver(LeftPoint))) + VolumeChange, mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint)) 'convert volume to xvalue of independent variable

            ' Below the first point, the target is projected along the first segment. A result
            ' below x(1) is returned directly. Otherwise the start is moved just above x(1).
            If InterpolatedMaxX < mvarXSolver(1) Then
                GetInterpolatedXValueFromVolume = InterpolatedMaxX
                Exit Function
            End If
            VolumeChange = VolumeChange + A(LeftPoint) + B(LeftPoint) * (IndependentValue - (mvarXSolver(LeftPoint)))
            IndependentValue = mvarXSolver(LeftPoint) + 0.000001
        End If

        'Find first y point greater than start value
        'and less than previous value
        For Index = 1 To mvarNumDataPoints
            ' Needs a start strictly inside the table, which the adjustments above provide.
            ' RightPoint is the first x strictly above it.
            If mvarXSolver(Index) > IndependentValue Then
                RightPoint = Index
                Exit For
            End If
        Next Index
        LeftPoint = RightPoint - 1
        VolDifference = 0
        XSegmentVol = 0
        Flag1 = False
        If VolumeChange > 0 Then
            ' Positive change: first uses what is left of the current segment, then walks
            ' whole segments upward. Example: x 0,1,2 with y 0,10,30, start 0.5 (volume 5),
            ' change 15: 5 remains in segment 1; segment 2 adds 20, and the target 20 maps to
            ' x 1.5.
            XSegmentVol = mvarYSolver(YDataColumn, RightPoint) - (A(LeftPoint) + B(LeftPoint) * (IndependentValue - (mvarXSolver(LeftPoint))))
            If VolumeChange <= XSegmentVol Then
                ReturnVal = Interpolate_Y(A(LeftPoint) + B(LeftPoint) * (IndependentValue - (mvarXSolver(LeftPoint))) + VolumeChange, mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint)) 'convert volume to xvalue of independent variable
            Else
                Do
                    If VolumeChange <= VolDifference + XSegmentVol Then
                        ReturnVal = Interpolate_Y(mvarYSolver(YDataColumn, RightPoint) + VolumeChange - XSegmentVol - VolDifference, mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint)) 'convert volume to xvalue of independent variable
                        Exit Do
                    Else
                        ' Past the last segment, the remaining volume is extrapolated along
                        ' the last segment instead of stopping at the table end.
                        If RightPoint = mvarNumDataPoints Then
                            'If extrapolation turned off then max x value is default return
                            'and the volumes are used to find the max x difference (returns
                            'an x value that is outside of the Y axis (below an x of its value when
                            'the max criterion is not turned on).
                            ReturnVal = Interpolate_Y(mvarYSolver(YDataColumn, RightPoint) + VolumeChange - XSegmentVol - VolDifference, mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint))
                            Exit Do
                        End If
                        LeftPoint = RightPoint
                        RightPoint = RightPoint + 1
                        VolDifference = VolDifference + XSegmentVol
                        XSegmentVol = Vol(LeftPoint)
                    End If
                Loop Until VolumeChange <= VolDifference
            End If
        Else
            'NOTE VolumeChange must be < 0 - if = 0 routine would not have been called - changes are negative but xsegmentvol is positive!
            XSegmentVol = A(LeftPoint) + B(LeftPoint) * (IndependentValue - (mvarXSolver(LeftPoint))) - mvarYSolver(YDataColumn, LeftPoint)
            ' Negative change mirrors the walk downward. XSegmentVol is the volume between the
            ' start and the left point of its segment, and is compared against the absolute
            ' change.
            If Math.Abs(VolumeChange) <= XSegmentVol Then
                ReturnVal = Interpolate_Y(A(LeftPoint) + B(LeftPoint) * (IndependentValue - (mvarXSolver(LeftPoint))) + VolumeChange, mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint)) 'convert volume to xvalue of independent variable
            Else
                Do
                    If Math.Abs(VolumeChange) <= VolDifference + XSegmentVol AndAlso Not Flag1 Then
                        ReturnVal = Interpolate_Y(mvarYSolver(YDataColumn, RightPoint) + VolDifference - Math.Abs(VolumeChange), mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint)) 'convert volume to xvalue of independent variable
                        Exit Do
                    Else
                        If Flag1 Then
                            ReturnVal = Interpolate_Y(mvarYSolver(YDataColumn, LeftPoint) + VolDifference - Math.Abs(VolumeChange), mvarYSolver(YDataColumn, LeftPoint), mvarYSolver(YDataColumn, RightPoint), mvarXSolver(LeftPoint), mvarXSolver(RightPoint)) 'convert volume to xvalue of independent variable
                            Exit Do
                        End If

                        'VolumeChange greater than the volume difference - look for next curvature region
                        If LeftPoint <> 1 Then
                            RightPoint = LeftPoint
                            LeftPoint = LeftPoint - 1
                            VolDifference = VolDifference + XSegmentVol
                            XSegmentVol = Vol(LeftPoint)
                        Else
                            'if extrapolation is turned on then volume up to the x value of zero is used
                            'to findthe xvalue that corresponds to the appropriate volume
                            Flag1 = True
                            ' Below point 1 the remaining volume is y(1) itself. Flag1 makes
                            ' the next pass extrapolate along the first segment.
                            VolDifference = VolDifference + XSegmentVol
                            XSegmentVol = mvarYSolver(YDataColumn, LeftPoint)
                        End If
                    End If
                Loop Until Math.Abs(VolumeChange) <= VolDifference
            End If

        End If
        GetInterpolatedXValueFromVolume = ReturnVal
    End Function

    'This function returns the toatl volume above the current x value, ie
    'the integrated sum of y data for all x data greater than the current value
    Public Function GetVolumeAboveTotal(ByRef IndependentValue As Single, Optional ByRef YDataColumn As Integer = 1) As Single
        'Return volume above the current value always -
        'note that first determine is yto see the if the Independent value is equal to zero (if it is the total volume
        'above is returned. If the dependent value is non-zero, the routine returns the total volume above when the localvolume
        'above is given. The difference then represents the volume above after the independent variables value has
        If EXE_Mode Then On Error Resume Next

        ' Volume from IndependentValue to the last point, taken from column 1's arrays.
        ' YDataColumn is only range-checked. Example with x 0,1,2 and y 0,10,30 at 0.5:
        ' VolAbove(2)=20 plus 10*0.5 gives 25, which is 30-5.
        Dim LeftPoint As Integer, RightPoint As Integer

        If YDataColumn > mvarNumYGroups Then GetVolumeAboveTotal = GetSpecialOutputFlags(3, False) : Exit Function

        LeftPoint = 0
        RightPoint = 0

        Dim A(mvarNumDataPoints), B(mvarNumDataPoints), Vol(mvarNumDataPoints), VolAbove(mvarNumDataPoints) As Single
        CalcVolumeData(A, B, Vol, VolAbove)

        ' No extrapolation: at or past the last x gives 0, and at or before the first x gives
        ' the full VolAbove(1).
        If IndependentValue >= mvarXSolver(mvarNumDataPoints) Then
            GetVolumeAboveTotal = 0
            Exit Function
        ElseIf IndependentValue <= mvarXSolver(1) Then
            GetVolumeAboveTotal = VolAbove(1)
            Exit Function
        Else
            'Find first y point greater than start value
            'and less than previous value
            For Index As Integer = 1 To mvarNumDataPoints
                If mvarXSolver(Index) > IndependentValue Then
                    RightPoint = Index
                    Exit For
                End If
            Next Index

            LeftPoint = RightPoint - 1
            GetVolumeAboveTotal = VolAbove(RightPoint) + B(LeftPoint) * (mvarXSolver(RightPoint) - IndependentValue)

        End If

    End Function

    Public Function RemoveRow(ByVal RowToRemove As Integer) As Boolean

        If EXE_Mode Then On Error Resume Next
        RemoveRow = False

        ' A row beyond the table returns False and changes nothing.
        If RowToRemove > mvarNumDataPoints Then
            Exit Function
        End If

        For i As Integer = RowToRemove + 1 To mvarNumDataPoints
            mvarXValue(i - 1) = mvarXValue(i)
            For j As Integer = 1 To NumYGroups
                mvarYValue(j, i - 1) = mvarYValue(j, i)
            Next
        Next

        mvarNumDataPoints = mvarNumDataPoints - 1
        'Redim mvarYValue to take away the extra row - There is an extra row because each Y group needs a dimension, eventhough y1 is at index 1 not 0
        ReDim Preserve mvarXValue(mvarNumDataPoints)
        ' Solver arrays are not shortened or shifted here.
        ReDim Preserve mvarYValue(mvarNumYGroups, mvarNumDataPoints)

        RemoveRow = True

    End Function
    Public Sub ReDimNumRows(ByVal NewNumDataPoints As Integer, Optional ByVal KeepExistingData As Boolean = False, Optional ByVal NullDataPoints As Boolean = False)

        Dim i As Integer, j As Integer

        ' Sets the count directly. The arrays are resized to match.
        mvarNumDataPoints = NewNumDataPoints

        If KeepExistingData Then
            ReDim Preserve mvarXValue(mvarNumDataPoints)
            ReDim Preserve mvarYValue(mvarNumYGroups, mvarNumDataPoints)
        Else
            ' Without KeepExistingData, every value is reset to 0.
            ReDim mvarXValue(mvarNumDataPoints)
            ReDim mvarYValue(mvarNumYGroups, mvarNumDataPoints)
        End If

        ' NullDataPoints marks every row, including rows just kept by KeepExistingData.
        If NullDataPoints Then
            'Fast way to null any empty Y groups as invalide data - in some cases, this makes the program code miss this
            'Y data completely (perhaps due to first range check on x column for efficiency sake.
            For i = 1 To mvarNumDataPoints
                For j = 1 To NumYGroups
                    mvarYValue(j, i) = GetSpecialOutputFlags(3, False)
                Next j
            Next i

        End If

    End Sub
    ''' <summary>
    ''' Appends a copy of the curve after the last x, spaced by x(2)-x(1). It needs at least two
    ''' points. Example with LastPointSameAsFirst: x 0,1,2,3 with y a,b,c,a becomes x 0..6 with
    ''' y a,b,c,a,b,c,a; the old last row is overwritten by the copy of row 1. Without it, x
    ''' 0,1,2 with y a,b,c becomes x 0..5 with y a,b,c,a,b,c.
    ''' </summary>
    Public Sub DuplicateEvenlySpacedData(ByVal LastPointSameAsFirst As Boolean)

        Dim i As Integer, j As Integer, StartIndex As Integer, LastIndex As Integer
        Dim LastX As Single, DeltaX As Single, DoubleTheDataPoints As Integer

        StartIndex = 0
        DeltaX = mvarXValue(2) - mvarXValue(1)
        If LastPointSameAsFirst Then
            StartIndex = 1
        End If

        DoubleTheDataPoints = mvarNumDataPoints
        LastIndex = mvarNumDataPoints - StartIndex
        ' Keeps the existing rows. Only rows above N-StartIndex are written below, while reads
        ' stay at or below it, so no value is read after being overwritten.
        ReDimNumRows((2 * DoubleTheDataPoints) - (StartIndex), True)

        LastX = mvarXValue(DoubleTheDataPoints - StartIndex)
        For i = 1 To DoubleTheDataPoints - StartIndex
            LastIndex = LastIndex + 1
            LastX = LastX + DeltaX
            For j = 1 To mvarNumYGroups
                ' An explicit row index overwrites in place, so no shift happens.
                AddXYData(LastX, mvarYValue(j, i), j, LastIndex, True)
            Next j

        Next i
        If LastPointSameAsFirst Then
            LastIndex = LastIndex + 1
            LastX = LastX + DeltaX
            For j = 1 To mvarNumYGroups
                'In this case the last value of x is the same as the first
                'but the y values must be different so use the first y point
                'and give it a place as the last x and y value
                AddXYData(LastX, mvarYValue(j, 1), j, LastIndex, True)
            Next j

        End If

    End Sub

    ''' <summary>
    ''' Works on single-column sets only. Removes interior points inside runs of equal y and
    ''' keeps the ends of each run. Example: x 0..5 with y 1,2,2,2,3,4 keeps x 0,1,3,4,5. The
    ''' first and last points are always kept. Y is compared exactly, and 0 counts as an
    ''' ordinary value.
    ''' </summary>
    Public Sub CleanRepeatedDataPoints()
        Dim NewX() As Single, NewY() As Single, NewSingleLoopIndex As Integer

        If mvarNumYGroups > 1 Then
            Exit Sub
        End If

        Dim FirstX As Single, FirstY As Single, DiscardPoint As Boolean
        Dim PointIndex As Integer

        ReDim NewX(mvarNumDataPoints)
        ReDim NewY(mvarNumDataPoints)

        'This routine is special in that it allows y=0 valid data
        'because it is used to remove x,y points for curved ducts where the
        'loss curve has values of zero

        'Initialization of first two values
        NewSingleLoopIndex = 1
        FirstX = mvarXValue(1)
        FirstY = mvarYValue(1, 1)
        NewX(NewSingleLoopIndex) = FirstX
        NewY(NewSingleLoopIndex) = FirstY

        DiscardPoint = False
        For PointIndex = 2 To mvarNumDataPoints - 1
            If mvarYValue(1, PointIndex) <> FirstY Then
                If DiscardPoint Then
                    NewSingleLoopIndex = NewSingleLoopIndex + 1
                    NewX(NewSingleLoopIndex) = FirstX
                    NewY(NewSingleLoopIndex) = FirstY
                End If
                NewSingleLoopIndex = NewSingleLoopIndex + 1
                FirstX = mvarXValue(PointIndex)
                FirstY = mvarYValue(1, PointIndex)
                NewX(NewSingleLoopIndex) = FirstX
                NewY(NewSingleLoopIndex) = FirstY
                DiscardPoint = False
            Else
                FirstX = mvarXValue(PointIndex)
                DiscardPoint = True
            End If
        Next PointIndex
        If DiscardPoint AndAlso mvarYValue(1, mvarNumDataPoints) <> FirstY Then
            NewSingleLoopIndex = NewSingleLoopIndex + 1
            NewX(NewSingleLoopIndex) = FirstX
            NewY(NewSingleLoopIndex) = FirstY
        End If
        NewSingleLoopIndex = NewSingleLoopIndex + 1
        FirstX = mvarXValue(mvarNumDataPoints)
        FirstY = mvarYValue(1, mvarNumDataPoints)
        NewX(NewSingleLoopIndex) = FirstX
        NewY(NewSingleLoopIndex) = FirstY

        ' Copies back and shrinks only when points were removed.
        If NewSingleLoopIndex <> mvarNumDataPoints Then
            'Copy new x, y arrays to x and y value arrays and redimension the
            For PointIndex = 1 To NewSingleLoopIndex
                mvarXValue(PointIndex) = NewX(PointIndex)
                mvarYValue(1, PointIndex) = NewY(PointIndex)
            Next
            ReDimNumRows(NewSingleLoopIndex, True)
        End If
    End Sub

    ''' <summary>
    ''' YDataColumn 0 copies every column. A column outside the range copies nothing. A missing
    ''' y leaves an empty tab field.
    ''' </summary>
    Public Sub CopyDataToClipboard(Optional ByRef YDataColumn As Integer = 0)
        'copydatatoclipboard will copy the xy arrays

        Dim dclpbrd As New StringBuilder

        Try
            Dim YStartIndex As Integer, YEndIndex As Integer

            'Decide which columns to print - start if starting column=0
            If YDataColumn = 0 Then
                YStartIndex = 1
                YEndIndex = mvarNumYGroups
            ElseIf YDataColumn > 0 And YDataColumn <= mvarNumYGroups Then
                YStartIndex = YDataColumn
                YEndIndex = YDataColumn
            Else

                Exit Sub
            End If

            Dim i As Integer, j As Integer, CurrentYValue As Single, EmptyYData As Single
            EmptyYData = GetSpecialOutputFlags(3, False)
            For i = 1 To mvarNumDataPoints
                'column of x values
                If i > 1 Then
                    dclpbrd = dclpbrd.Append(vbNewLine & XValue(i).ToString)
                Else
                    dclpbrd = dclpbrd.Append(XValue(i).ToString)
                End If
                'column of y values
                For j = YStartIndex To YEndIndex
                    CurrentYValue = mvarYValue(j, i)
                    If CurrentYValue > EmptyYData Then
                        dclpbrd = dclpbrd.Append(vbTab & CurrentYValue.ToString)
                    Else
                        'nothing to prevent y from overlaying another column of y
                        dclpbrd = dclpbrd.Append(vbTab)
                    End If
                Next j
            Next i
            ' Clipboard calls throw when not on an STA thread. The empty Catch discards that
            ' failure along with any other.
            Clipboard.Clear()
            Clipboard.SetText(dclpbrd.ToString)
        Catch ex As Exception
        End Try
    End Sub
    'Description:
    'Returns x and y arrays as references along with the totaldatpoints in
    'RefTotalLength - If returnbasezero is false, the data is returned without
    'modificaton otherwise it is return in base zero format from arrays dimensioned
    'arrray(0 to totaldatapoints, 0 to numycolumns)
    Public Sub GetDataIntoArrays(ByRef YDataColumn As Integer, ByRef TotalDataPoints As Integer, ByRef XArray() As Single, ByRef YArray() As Single, Optional ByVal ReturnBaseZero As Boolean = False)

        Dim ZIndex As Integer
        Dim ArrayOffsetIndexValue As Integer = 0
        ' In base-zero mode point k goes to element k-1, and the arrays end at N-1. ReDim
        ' replaces whatever array the caller passed.
        If ReturnBaseZero Then ArrayOffsetIndexValue = -1
        Try
            'Check for valid y data column
            If YDataColumn < 1 Or YDataColumn > mvarNumYGroups Then TotalDataPoints = 0 : Exit Sub

            TotalDataPoints = mvarNumDataPoints
            ReDim XArray(TotalDataPoints + ArrayOffsetIndexValue)
            ReDim YArray(TotalDataPoints + ArrayOffsetIndexValue)
            For ZIndex = 1 To mvarNumDataPoints
                XArray(ZIndex + ArrayOffsetIndexValue) = XValue(ZIndex)
                YArray(ZIndex + ArrayOffsetIndexValue) = mvarYValue(YDataColumn, ZIndex)
            Next
        Catch ex As Exception
            TotalDataPoints = 0
        End Try

    End Sub
    Public Sub GetYDataIntoArray(ByVal YDataColumn As Integer, ByRef YArray() As Single, Optional ByVal StartIndex As Integer = 1, Optional ByVal StopIndex As Integer = 0, Optional ByRef TotalDataPoints As Integer = -1, Optional ByVal ReturnBaseZero As Boolean = False)

        Dim ZIndex As Integer
        Dim ArrayOffsetIndexValue As Integer = 0

        If ReturnBaseZero Then ArrayOffsetIndexValue = -1

        If StartIndex < 1 Then StartIndex = 1
        ' A StopIndex of 0, or one before StartIndex, means the last point. Example:
        ' StartIndex 3 with StopIndex 5 fills elements 3..5 and leaves 1..2 at 0.
        ' TotalDataPoints reports the full point count, not the number copied.
        If StopIndex < 1 Or StopIndex < StartIndex Then StopIndex = mvarNumDataPoints
        Try
            'Check for valid y data column
            If YDataColumn < 1 Or YDataColumn > mvarNumYGroups Then TotalDataPoints = 0 : Exit Sub

            TotalDataPoints = mvarNumDataPoints
            ReDim YArray(StopIndex + ArrayOffsetIndexValue)
            For ZIndex = StartIndex To StopIndex
                YArray(ZIndex + ArrayOffsetIndexValue) = mvarYValue(YDataColumn, ZIndex)
            Next
        Catch ex As Exception
            TotalDataPoints = 0
        End Try

    End Sub
    Friend Function DoesSolverDataExist() As Boolean
        ' Tests only the x solver array.
        If IsNothing(mvarXSolver) Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Counts, curve type, header names and units must match exactly. Extremes and every x and
    ''' y must be within NearRealNumbers of each other using the tolerance below. References,
    ''' RefKey and solver arrays are ignored.
    ''' </summary>
    Public Overloads Function Equals(ByVal RawDataSetIn As RawDataSet) As Boolean Implements System.IEquatable(Of RawDataSet).Equals
        If RawDataSetIn Is Nothing Then Return False

        If Not (Me.CurveType = RawDataSetIn.CurveType) Then Return False

        If Not (NumYGroups = RawDataSetIn.NumYGroups) Then Return False
        If Not (NumDataPoints = RawDataSetIn.NumDataPoints) Then Return False

        If Not (Me.HeaderColumnNames.Count = RawDataSetIn.HeaderColumnNames.Count) Then Return False
        For i As Integer = 0 To Me.HeaderColumnNames.Count - 1
            If Me.HeaderColumnNames(i) <> RawDataSetIn.HeaderColumnNames(i) Then Return False
        Next

        If Me.XUnits <> RawDataSetIn.XUnits Then Return False

        For i As Integer = 1 To NumYGroups
            If Me.YUnits(i) <> RawDataSetIn.YUnits(i) Then Return False
        Next i

        Dim tolerance As Double = 0.99999

        If Not NearRealNumbers(GetMaxXValue(), RawDataSetIn.GetMaxXValue, tolerance) Then Return False
        If Not NearRealNumbers(GetMinXValue(), RawDataSetIn.GetMinXValue, tolerance) Then Return False

        For i As Integer = 1 To NumYGroups
            If Not NearRealNumbers(GetMaxYValue(i), RawDataSetIn.GetMaxYValue(i), tolerance) Then Return False
            If Not NearRealNumbers(GetMinYValue(i), RawDataSetIn.GetMinYValue(i), tolerance) Then Return False
        Next i

        For i As Integer = 1 To NumDataPoints
            If Not NearRealNumbers(Me.XValue(i), RawDataSetIn.XValue(i), tolerance) Then Return False
        Next

        For i As Integer = 1 To NumYGroups
            For j As Integer = 1 To NumDataPoints
                If Not NearRealNumbers(YValue(j, i), RawDataSetIn.YValue(j, i), tolerance) Then Return False
            Next j
        Next i

        Return True
    End Function
End Class
