Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports system.collections.generic

Partial Module Junction_Mod

    ''' <summary>
    ''' CurrentIndex carries the direction in its sign: positive steps forward to the next higher
    ''' junction number, negative steps backward to the next lower one. Past either end it wraps
    ''' around. With numbers 3, 5 and 9, forward from 5 gives 9, forward from 9 wraps to 3, and
    ''' backward from 3 wraps to 9. When SameJctType is True, only junctions of the current
    ''' junction's type are candidates.
    ''' </summary>
    Public Function FindNextJct(ByVal CurrentIndex As Integer, Optional ByRef SameJctType As Boolean = False) As Integer

        'This function accepts the index of the current model component and
        'returns the index of the next component in numbering order.

        Dim NextIndex As Integer
        Dim TestValue As Integer
        Dim LastNum As Integer
        Dim TestValue2 As Integer
        Dim CurrentJctType As Integer
        Dim j As Integer

        ' The type is read through Abs because a backward call passes a negated index.
        CurrentJctType = JctObj(Math.Abs(CurrentIndex)).JctType

        If CurrentIndex > 0 Then        'This is a forward Branch
            ' 99999 is a sentinel and must stay above every junction number. Only a candidate
            ' below it counts as found after the loop.
            TestValue = 99999
            For j = 1 To MaxJctIndex
                LastNum = JctObj(j).Number
                ' The scan stops early on an exact Number + 1. Otherwise it keeps the smallest
                ' higher number seen so far.
                If LastNum > JctObj(CurrentIndex).Number And LastNum <= TestValue And (Not SameJctType Or CurrentJctType = JctObj(j).JctType) Then
                    '**** Check to see if the Junction is next in numbering order
                    If LastNum = JctObj(CurrentIndex).Number + 1 Then
                        NextIndex = j
                        GoTo FindNextJct_Finished
                    Else
                        TestValue = LastNum
                        TestValue2 = j
                    End If
                End If
            Next j
            If TestValue < 99999 Then
                '**** we have found the next highest Junction
                NextIndex = TestValue2
            Else
                '**** this is the highest branch number so far
                '**** Find the lowest numbered Junction
                TestValue = JctObj(CurrentIndex).Number
                ' Wrap-around: this search looks for the lowest number below the current one, and
                ' stops early on number 1.
                For j = 1 To MaxJctIndex
                    LastNum = JctObj(j).Number
                    If LastNum < JctObj(CurrentIndex).Number And LastNum < TestValue And (Not SameJctType Or CurrentJctType = JctObj(j).JctType) Then
                        If LastNum = 1 Then
                            NextIndex = j
                            GoTo FindNextJct_Finished
                        Else
                            TestValue = LastNum
                            TestValue2 = j
                        End If
                    End If
                Next j
                NextIndex = TestValue2
            End If
        Else
            'This is a Backward Junction
            TestValue = 0
            ' TestValue starts at 0, so only junction numbers above 0 can be found going backward.
            For j = 1 To MaxJctIndex
                LastNum = JctObj(j).Number
                If LastNum < JctObj(-CurrentIndex).Number And LastNum > TestValue And (Not SameJctType Or CurrentJctType = JctObj(j).JctType) Then
                    '**** Check to see if the Junction is next in numbering order
                    If LastNum = JctObj(-CurrentIndex).Number - 1 Then
                        NextIndex = j
                        GoTo FindNextJct_Finished
                    Else
                        TestValue = LastNum
                        TestValue2 = j
                    End If
                End If
            Next j
            If TestValue > 0 Then
                '**** we have found the next lowest Junction
                NextIndex = TestValue2
            Else
                '**** this is the lowest branch number so far
                '**** Find the highest numbered Junction
                TestValue = JctObj(-CurrentIndex).Number
                ' Wrap-around going backward: this picks the highest number above the current one.
                For j = 1 To MaxJctIndex
                    LastNum = JctObj(j).Number
                    If LastNum > JctObj(-CurrentIndex).Number And LastNum > TestValue And (Not SameJctType Or CurrentJctType = JctObj(j).JctType) Then
                        TestValue = LastNum
                        TestValue2 = j
                    End If
                Next j
                NextIndex = TestValue2
            End If
        End If
        '**** this is a stand alone junction
        If TestValue2 = 0 Then NextIndex = CurrentIndex

FindNextJct_Finished:
        ' NextIndex is a positive array index in either direction. The one exception is a junction
        ' with no candidate, which returns CurrentIndex unchanged, so a backward call gets its
        ' negative argument back.
        Return NextIndex

    End Function

    Public Function FindTextBeforeTab(ByVal InString As String) As String

        'This function returns the text before any leading or trailing
        'tab symbol.  The return string has any leading or trailing spaces removed

        Dim TempString As String
        Dim TabLocation As Integer

        ' When EXE_Mode is True, errors are suppressed and the function returns "". An input of "
        ' 12.5" & vbTab & "ft" returns "12.5".
        If EXE_Mode = True Then On Error Resume Next
        '*** Return empty string if error or empty input string
        FindTextBeforeTab = ""
        If String.IsNullOrEmpty(InString) Then Exit Function

        TabLocation = InString.IndexOf(vbTab)
        If TabLocation >= 0 Then
            TempString = InString.Substring(0, TabLocation).Trim
        Else
            TempString = InString.Trim
        End If

        FindTextBeforeTab = TempString.Trim

    End Function

    Public Function GetHighlightColor() As Color

        ' A highlight preference equal to the system control colour is replaced by the window
        ' colour.
        If Not SystemColors.Control.Equals(ComponentData.GeneralPref.HighlightColor) Then
            Return ComponentData.GeneralPref.HighlightColor
        Else
            Return SystemColors.Window
        End If

    End Function

    ''' <summary>
    ''' Row 0 of the grid is the header and column 0 holds the row index numbers. Data columns start
    ''' at J_Start, which is 1 by default. Reading stops at end of file or at the first blank line.
    ''' ErrorFlag is set to 0 whenever the sub completes.
    ''' </summary>
    Public Sub ImportRawDataFromFile(ByRef GRD_Data As C1FlexGridClassic, ByVal ImportFileName As String, ByVal FormatType As Integer, ByVal SeparatorType As sepTypeEnum, ByVal IgnoreFirstLine As Boolean, ByRef ErrorFlag As Integer, Optional ByRef NumColumns As Integer = 2, Optional ByRef MaxRows As Integer = -1, Optional ByRef StartRow As Integer = -1, Optional ByRef StartCol As Integer = -1, Optional KeepLastLineLast As Boolean = False)

        'The purpose of this subroutine is to import raw data from a file
        Dim LineOfData, DataString As String
        Dim LoopOne As Integer
        Dim ValueRead As Single
        Dim j, k, i, J_Start As Integer
        Dim ScanPosition As Integer 'Integer position within a string of characters
        Dim EmptyCell As Integer
        Dim ThisIndex As Integer
        Dim ShapeFileIndex As Integer
        Dim AdjustIndexValues As Boolean = False
        Dim PreviousRows As Integer
        Dim AutoAdjustMaxRows As Boolean
        Dim TempList As List(Of String)

        '************  Remember the number of rows the grid has now  ***************
        PreviousRows = GRD_Data.Rows
        '**** Set value of the maxrows flag
        If MaxRows < 0 Then
            ' A negative MaxRows means the grid grows as needed. MaxRows is ByRef, so the caller
            ' gets Rows - 1 back.
            MaxRows = GRD_Data.Rows - 1
            AutoAdjustMaxRows = True
        Else
            AutoAdjustMaxRows = False
        End If

        ' The grid's current last row is saved before import and written back below the imported
        ' data. This keeps a fixed closing row last.
        If KeepLastLineLast Then
            '*** Save last line
            TempList = New List(Of String)
            For LoopOne = 0 To GRD_Data.Cols - 1
                TempList.Add(GRD_Data.TextMatrix(GRD_Data.Rows - 1, LoopOne))
            Next LoopOne
        End If

        ShapeFileIndex = FreeFile()
        FileOpen(ShapeFileIndex, ImportFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Try

        If IgnoreFirstLine Then
            LineOfData = LineInput(ShapeFileIndex)
        End If
        With GRD_Data
            .Visible = False
            If StartRow < 0 Then
                .Row = 0
            Else
                ' Row is advanced before each write, so it starts one row above the first target
                ' row.
                .Row = StartRow - 1
            End If
            If StartCol < 0 Then
                J_Start = 1
            Else
                J_Start = StartCol
            End If
            Do While Not EOF(ShapeFileIndex)
                LineOfData = LineInput(ShapeFileIndex)
                'Check to see if the input has read a blank line.  If so, exit the do-loop
                If LineOfData.Length = 0 Then Exit Do
                ' With a fixed size, lines beyond the last grid row are ignored and reading stops
                ' there.
                If .Row + 1 > .Rows - 1 Then
                    'Increase the grid size by 1 line
                    If AutoAdjustMaxRows Then
                        ' Each added row gets the previous row's column-0 index plus 1. CInteger
                        ' is read with False as its second argument.
                        ThisIndex = CInteger(.TextMatrix(.Row, 0), False)
                        .Rows = .Rows + 1
                        AdjustIndexValues = True
                        ThisIndex += 1
                        .TextMatrix(.Rows - 1, 0) = ThisIndex.ToString
                    Else
                        Exit Do
                    End If
                End If
                .Row = .Row + 1
                If FormatType = 1 Then

                    ' Format 1 reads two values per line and writes them in swapped order: the
                    ' first value goes to J_Start + 1, the second to J_Start. EmptyCell is not
                    ' checked here.
                    .Col = J_Start + 1
                    ScanPosition = 0
                    GetSingleData(LineOfData, ScanPosition, SeparatorType, ValueRead, EmptyCell)
                    .TextMatrix(.Row, .Col) = ValueRead
                    .Col = J_Start
                    GetSingleData(LineOfData, ScanPosition, SeparatorType, ValueRead, EmptyCell)
                    .TextMatrix(.Row, .Col) = ValueRead

                Else

                    ScanPosition = 0    'Initialize the character string index to 0

                    For k = 1 To NumColumns
                        GetSingleData(LineOfData, ScanPosition, SeparatorType, ValueRead, EmptyCell)
                        ' Missing fields are cleared rather than left holding old grid contents.
                        If EmptyCell = 0 Then
                            .TextMatrix(.Row, J_Start + k - 1) = ValueRead
                        Else
                            .TextMatrix(.Row, J_Start + k - 1) = ""
                        End If
                    Next k

                End If
            Loop
            '******************
            If KeepLastLineLast Then
                'Increase the grid size by 1 line
                If (.Row + 1 > .Rows - 1) And AutoAdjustMaxRows Then
                    ThisIndex = CInteger(.TextMatrix(.Row, 0), False)
                    .Rows = .Rows + 1
                    AdjustIndexValues = True
                    ThisIndex += 1
                    .TextMatrix(.Rows - 1, 0) = ThisIndex.ToString
                End If
                .Row = .Row + 1
                ' The saved row is restored from column 1 on. Column 0 keeps the index written for
                ' the new row.
                For LoopOne = 1 To GRD_Data.Cols - 1
                    .TextMatrix(.Row, LoopOne) = TempList.Item(LoopOne)
                Next LoopOne
                ' The grid is cut off right after the restored row, so any rows below it are
                ' dropped.
                .Rows = .Row + 1
            End If
            '*******************************
            'Clear unused lines
            If .Row < .Rows - 1 Then
                ' Only the content of columns 1 and up is cleared below the imported data. The
                ' index column is kept.
                .Clear(ClearFlags.Content, .Row + 1, 1, .Rows - 1, .Cols - 1)
            End If
            .Col = 1
            .Row = 1
            .Visible = True
        End With
        ' Grid sizing is redone only when rows were added.
        If AdjustIndexValues Then SizeGridGenericTopBottomRowsOnly(GRD_Data, 10, 0)
        Finally
            GRD_Data.Visible = True
            FileClose(ShapeFileIndex)
        End Try
        ErrorFlag = 0

    End Sub
    ''' <summary>
    ''' Returns -1 (True) or 0 (False) as an Integer, not a Boolean. The selection list is 1-based
    ''' and is scanned linearly.
    ''' </summary>
    Public Function JctSelected(ByRef jct As Integer) As Integer

        'This function checks the input junction index to see if it has
        'been selected by the user. If the Junction has been selected,
        'then a special code is returned

        Dim jk As Integer
        Dim MaxSelectedJcts As Integer
        Dim SelectedObjIndex As Integer

        '**** First set the JctSelected function to false (zero) assuming
        '     jct is not selected
        JctSelected = 0

        '**** Now see if jct is in the array of selected components
        MaxSelectedJcts = SelectedObjs.NumSelectedJcts
        For jk = 1 To MaxSelectedJcts
            SelectedObjIndex = SelectedObjs.GetSelectedJct(jk)
            If jct = SelectedObjIndex Then JctSelected = -1
            If JctSelected = -1 Then Exit For
        Next jk
        Return JctSelected

    End Function

    ''' <summary>
    ''' When EXE_Mode is True, runtime errors here are suppressed and the function returns 0. The
    ''' argument 12 * d matches the d / 0.08333333 used by the other bend functions. With f_t =
    ''' 0.02, K = 0.32.
    ''' </summary>
    Public Function K_Bend_45_Standard(ByVal d As Single) As Single

        'This function calculates the loss coefficient for a standard 45 degree elbow

        If EXE_Mode = True Then On Error Resume Next

        '**** K_Elbow_45_Standard = 0.151 + 0.49 * Lambda
        '**** For a 45 degree bend, lambda is about 8/3f_t
        K_Bend_45_Standard = 16 * f_t(12 * d)

    End Function

    ''' <summary>
    ''' Only types 11, 19, 22-26 and 28 return False. Types 20, 21, 27 and any type not listed here
    ''' fall through to True.
    ''' </summary>
    Friend Function JctUsesDesignFactor(ByRef JctType As Integer) As Boolean

        '********************************************
        '*** Select Case on the type of the junction
        Select Case JctType
            Case 11
                Return False
            Case 19, 22
                Return False
            Case 23
                Return False
            Case 24
                Return False
            Case 25
                Return False
            Case 26
                Return False
            Case 28
                Return False
            Case 20, 21, 27
                '*** These junction types use the design factor
        End Select
        Return True
    End Function


    Public Function K_Bend_90_Mitre(ByVal d As Single) As Single

        'This function calculates the loss coefficient for a 90 degree mitre bend

        If EXE_Mode = True Then On Error Resume Next

        '**** K_Elbow_90_Standard = 0.131 + 1.847 * Lambda
        '**** For a 90 degree bend, Lambda is about 32/3f_t
        K_Bend_90_Mitre = 60 * f_t(12 * d)

    End Function


    Public Function K_Bend_90_Smooth(ByVal d As Single, ByRef R_D As Single) As Single

        'This function calculates the loss coefficient for a 90 degree elbow that uses the R_D as input
        'Data from Flow of Fluids, Crane technical paper 410, 1999 Edition, pg. A-29, Fig. 45

        Dim n As Single

        If EXE_Mode = True Then On Error Resume Next

        ' Select Case on a Single compares exactly, so the 1.0 case catches only exactly 1.0.
        ' Values below 1.0 fall into the next case and are computed from the 1.0–1.5 segment. With
        ' linear interpolation, R_D = 1.25 gives n = 17. Between 2 and 3, n is held at 12.
        Select Case R_D
            Case 1.0
                n = 20.0
            Case Is <= 1.5
                '*** Interpolate without any extrapolation
                n = Interpolate_Y(R_D, 1.0, 1.5, 20.0, 14.0)
            Case Is <= 2.0
                n = Interpolate_Y(R_D, 1.5, 2.0, 14.0, 12.0)
            Case Is <= 3.0
                n = 12.0
            Case Is <= 4.0
                n = Interpolate_Y(R_D, 3.0, 4.0, 12.0, 14.0)
            Case Is <= 6.0
                n = Interpolate_Y(R_D, 4.0, 6.0, 14.0, 17.0)
            Case Is <= 8.0
                n = Interpolate_Y(R_D, 6.0, 8.0, 17.0, 24.0)
            Case Is <= 10.0
                n = Interpolate_Y(R_D, 8.0, 10.0, 24.0, 30.0)
            Case Is <= 12.0
                n = Interpolate_Y(R_D, 10.0, 12.0, 30.0, 34.0)
            Case Is <= 14.0
                n = Interpolate_Y(R_D, 12.0, 14.0, 34.0, 38.0)
            Case Is <= 16.0
                n = Interpolate_Y(R_D, 14.0, 16.0, 38.0, 42.0)
            ' R_D above 16 is computed from the 16–20 segment.
            Case Else
                n = Interpolate_Y(R_D, 16.0, 20.0, 42.0, 50.0)
        End Select

        K_Bend_90_Smooth = n * f_t(12 * d)

    End Function


    Public Function K_Bend_90_Standard(ByVal d As Single) As Single

        'This function calculates the loss coefficient for a standard 90 degree elbow

        If EXE_Mode = True Then On Error Resume Next

        'K_Elbow_90_Standard = 0.131 + 1.847 * Lambda
        K_Bend_90_Standard = 30 * f_t(d / 0.08333333)

    End Function


    Public Function K_Bend_Any_Mitre(ByVal d As Single, ByRef Angle As Single) As Single

        'This function calculates the loss coefficient for a mitre bend that is not 45 or 90 degrees (From table 8 of Crane TP410 2.5M 4/88)

        'Separate linear interpolations will be performed depending on the value of the angle.

        Dim n As Single

        If EXE_Mode = True Then On Error Resume Next

        ' Angles above 75, including those above 90, use the 75–90 segment. Angle 22.5 gives n =
        ' 6, and 45 gives n = 15.
        Select Case Angle
            Case 0.0
                n = 2.0
            Case Is <= 15.0
                n = Interpolate_Y(Angle, 0.0, 15.0, 2.0, 4.0)
            Case Is <= 30.0
                n = Interpolate_Y(Angle, 15.0, 30.0, 4.0, 8.0)
            Case Is <= 45.0
                n = Interpolate_Y(Angle, 30.0, 45.0, 8.0, 15.0)
            Case Is <= 60.0
                n = Interpolate_Y(Angle, 45.0, 60.0, 15.0, 25.0)
            Case Is <= 75.0
                n = Interpolate_Y(Angle, 60.0, 75.0, 25.0, 40.0)
            Case Else
                n = Interpolate_Y(Angle, 75.0, 90.0, 40.0, 60.0)
        End Select

        K_Bend_Any_Mitre = n * f_t(d / 0.08333333)

    End Function


    ''' <summary>
    ''' The factor 0.785398175 is pi/4. At Angle = 90 the first term is zero and K90 is returned. At
    ''' Angle = 180 the result is 1.5 * K90 + 0.785 * f_t * R_D.
    ''' </summary>
    Public Function K_Bend_Any_Smooth(ByVal d As Single, ByVal R_D As Single, ByRef Angle As Single) As Single

        'This function calculates the loss coefficient for a smooth bend that is not 90 degrees (From page 27 of Crane TP410 1988, 2nd Printing)

        '***** Note ****
        '*** This function assumes the input value for R_D, Reynold's number and Lambda are
        '    all within range.  Data entry fields in the Junction dialog make sure that they are

        Dim K90 As Single

        If EXE_Mode = True Then On Error Resume Next

        '**** First find K factor for 90 degree elbow
        K90 = K_Bend_90_Smooth(d, R_D)

        '*** Use interpolation formula from Crane TP 410
        Return (Angle / 90.0F - 1.0F) * (0.785398175 * f_t(d / 0.08333333) * R_D + 0.5 * K90) + K90

    End Function

    ''' <summary>
    ''' Bilinear interpolation of the bend K in three passes over a 2x2 grid of (rD ratio i, angle
    ''' j) corners. The first pass interpolates each corner in Reynolds number, the second along the
    ''' angle, the third along the rD ratio. A value of -1 marks "no data" throughout. If no corner
    ''' has data, the function returns -1.
    ''' </summary>
    Public Function K_Bend_Miller_Smooth(ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByRef mdot As Double) As Single

        '*** Find the overall bend loss coefficient for smooth bends based on the Miller diagram for round elbows.
        '*** Uses bilinear interpolation of the flow deflection in degrees for the angle of bend and the ratio of pipe diameter

        '*** Declarations
        Dim i, j As Integer                 'Loop indices (first coefficient - rD ratio, second coefficient - angle)
        Dim k As Integer                    'Index of an exact match of the reynolds number
        Dim LowerIndexK As Integer          'Index values for the reynolds number
        Dim UpperIndexK As Integer
        Dim ReynoldsNumArray() As Single
        Dim rD_value As Single
        Dim AngleValue As Single

        ' Index i selects the lower or upper rD ratio bound and j the lower or upper angle bound,
        ' as stored on the junction's JElbow.
        Dim KFactorStruct(1, 1) As MillerElbowKFactorStruct
        '*** Array dimensions are rD_index, Angle_index

        Dim TempSingleData(1, 1, 1, 1) As Single
        '*** Temporary (all single) data array.  The first two coefficients are the i and j variables,
        ' the third is the lower or upper bound and the fourth holds the K-factor and the independent variable.
        ' this indexing is used for the bilinear interpolation

        Dim Reynolds As Single                      'Single precision reynolds number

        '*** Obtain data from the junction itself
        With JctObj(JctIndex).JElbow
            rD_value = .R_D
            AngleValue = .Angle
            '*** Create the 2x2 matrix of K factors and independent variables
            For i = 0 To 1
                For j = 0 To 1
                    KFactorStruct(i, j) = .LossValueBounds(i, j)
                Next j
            Next i
        End With
        '*** Set the temporary variable for the Reynolds number
        Reynolds = SolveMod.FindFlowVariable(JctIndex, PipeIndex, 3, mdot, 0, -1)

        '*** Take the junction values and find bounds and convert everything to single
        For i = 0 To 1
            For j = 0 To 1
                If IsNothing(KFactorStruct(i, j).K_Array) Then
                    '*** Flag for unsuccessful look-up
                    TempSingleData(i, j, 0, 0) = -1.0
                    TempSingleData(i, j, 0, 1) = -1.0
                    TempSingleData(i, j, 1, 0) = -1.0
                    TempSingleData(i, j, 1, 1) = -1.0
                Else
                    ReynoldsNumArray = KFactorStruct(i, j).ReynoldsNumArray
                    '*** For extrapolation it could also be used to get three or even four points that bound the given value
                    FindBoundingIndicies(Reynolds, ReynoldsNumArray, False, False, k, LowerIndexK, UpperIndexK)
                    ' On an exact Reynolds match only the lower slot is filled, and the upper K
                    ' slot is set to -1. The next pass uses that to skip interpolation.
                    If k <> -1 Then
                        TempSingleData(i, j, 0, 0) = KFactorStruct(i, j).K_Array(k)
                        TempSingleData(i, j, 0, 1) = KFactorStruct(i, j).ReynoldsNumArray(k)
                        TempSingleData(i, j, 1, 0) = -1.0
                        TempSingleData(i, j, 1, 1) = -1.0
                    Else
                        TempSingleData(i, j, 0, 0) = KFactorStruct(i, j).K_Array(LowerIndexK)
                        TempSingleData(i, j, 0, 1) = KFactorStruct(i, j).ReynoldsNumArray(LowerIndexK)
                        TempSingleData(i, j, 1, 0) = KFactorStruct(i, j).K_Array(UpperIndexK)
                        TempSingleData(i, j, 1, 1) = KFactorStruct(i, j).ReynoldsNumArray(UpperIndexK)
                    End If
                End If
            Next j
        Next i

        '*** Now that everything has been narrowed to single data find all the unique values of the bounding
        '   values
        For i = 0 To 1
            For j = 0 To 1

                ' After this pass, slot (i, j, 0, 0) holds the corner's K at the current Reynolds
                ' number. Reynolds1/Reynolds2 hold the bounding K values and ReNumbr1/ReNumbr2 the
                ' Reynolds numbers they belong to.
                If TempSingleData(i, j, 0, 0) = -1.0 And TempSingleData(i, j, 1, 0) = -1.0 Then
                    '*** No data for this point
                ElseIf TempSingleData(i, j, 1, 0) = -1.0 Then
                    GoTo ZeroReynoldsNumber
                ElseIf TempSingleData(i, j, 0, 0) = -1.0 Then
                    TempSingleData(i, j, 0, 0) = TempSingleData(i, j, 1, 0)
                Else
                    Dim Reynolds1 As Single = TempSingleData(i, j, 0, 0)
                    Dim ReNumbr1 As Single = TempSingleData(i, j, 0, 1)
                    Dim Reynolds2 As Single = TempSingleData(i, j, 1, 0)
                    Dim ReNumbr2 As Single = TempSingleData(i, j, 1, 1)
                    TempSingleData(i, j, 0, 0) = Interpolate_Y(Reynolds, ReNumbr1, ReNumbr2, Reynolds1, Reynolds2)
                End If

' Slot (i, j, 1, 0) is reused here. It held the upper-bound K and now holds the corner's angle,
' the x value for the next pass.
ZeroReynoldsNumber:
                '*** Set the angle while we are at it
                If TempSingleData(i, j, 0, 0) <> -1.0 Then _
                    TempSingleData(i, j, 1, 0) = KFactorStruct(i, j).Angle      '*** Should be same in the i index case, different in the j index case

            Next j
        Next i

        '*** Now find all the unique values of the j index (Angle)
        For i = 0 To 1
            ' Same pattern along the angle. A single available angle is used as is, and two are
            ' interpolated at AngleValue. Afterwards slot (i, 1, 0, 0) is reused to hold the rD
            ' ratio for the last pass.
            If TempSingleData(i, 0, 0, 0) = -1.0 And TempSingleData(i, 1, 0, 0) = -1.0 Then
                '*** No data for this rD ratio
            ElseIf TempSingleData(i, 1, 0, 0) = -1.0 Then
                GoTo ZeroAngle
            ElseIf TempSingleData(i, 0, 0, 0) = -1.0 Then
                TempSingleData(i, 0, 0, 0) = TempSingleData(i, 1, 0, 0)
            Else
                Dim Angle1 As Single = TempSingleData(i, 0, 0, 0)
                Dim AngNumbr1 As Single = TempSingleData(i, 0, 1, 0)
                Dim Angle2 As Single = TempSingleData(i, 1, 0, 0)
                Dim AngNumbr2 As Single = TempSingleData(i, 1, 1, 0)
                TempSingleData(i, 0, 0, 0) = Interpolate_Y(AngleValue, AngNumbr1, AngNumbr2, Angle1, Angle2)
            End If

ZeroAngle:
            '*** Set the rD ratio while we are at it
            If TempSingleData(i, 0, 0, 0) <> -1.0 Then _
                TempSingleData(i, 1, 0, 0) = KFactorStruct(i, 0).rD_Ratio      '*** Should be same in the i index case, different in the j index case

        Next i

        '*** Finally get the rD ratio i.e. bilinear interpolation of 2 angular values

        If TempSingleData(1, 0, 0, 0) <> -1.0 And TempSingleData(0, 0, 0, 0) = -1.0 Then
            TempSingleData(0, 0, 0, 0) = TempSingleData(1, 0, 0, 0)
        ElseIf TempSingleData(1, 0, 0, 0) <> -1.0 Then
            Dim Angle1 As Single = TempSingleData(0, 0, 0, 0)
            Dim RDratio1 As Single = TempSingleData(0, 1, 0, 0)
            Dim Angle2 As Single = TempSingleData(1, 0, 0, 0)
            Dim RDratio2 As Single = TempSingleData(1, 1, 0, 0)
            TempSingleData(0, 0, 0, 0) = Interpolate_Y(rD_value, RDratio1, RDratio2, Angle1, Angle2)
        End If


        ' When the upper rD row has no value, the lower row's result is returned without
        ' interpolating in rD.
        Return TempSingleData(0, 0, 0, 0)

    End Function

    ''' <summary>
    ''' Ratios above 1 are capped at 1, which gives K = 0. A ratio of 0 or below returns 0 instead
    ''' of dividing by zero. For AreaRatio = 0.5, K = 0.5 * 0.5946 / 0.25 = 1.19.
    ''' </summary>
    Public Function K_Contraction_Abrupt(ByVal AreaRatio As Single) As Single

        '*** Find the pressure loss coefficient for an abrupt duct contraction (From page 1-14 of Idel'chik, Handbook of Hydraulic resistance

        If AreaRatio > 1.0 Then
            AreaRatio = 1.0
        ElseIf AreaRatio <= 0.0 Then
            Return 0.0
        End If

        Return 0.5 * ((1 - AreaRatio) ^ 0.75) / (AreaRatio ^ 2)

    End Function

    Public Function K_Contraction_Conical(ByVal AreaRatio As Single, ByVal AngleDeg As Single) As Single

        '*** Find the pressure loss coefficient for a conical duct contraction (From page 1-14 of Idel'chik, Handbook of Hydraulic resistance

        If AreaRatio > 1.0 Then
            AreaRatio = 1.0
        Else
            If AreaRatio <= 0.0 Then Return 0.0
            If AngleDeg <= 0.0 Then
                AngleDeg = 0.0
            ElseIf AngleDeg > 180.0 Then
                AngleDeg = 180.0
            End If
        End If

        ' This converts degrees to radians. Only the half angle is used in the formulas.
        Dim ConeAngle As Single = AngleDeg * 2 * 3.1415927 / 360.0

        ' The two branches nearly meet at 45 degrees: 0.8 * sin(22.5) = 0.306 and 0.5 *
        ' Sqrt(sin(22.5)) = 0.309. For AreaRatio = 0.5 at 30 degrees, K = 0.8 * 0.2588 * 0.5 /
        ' 0.25 = 0.41.
        If AngleDeg <= 45 Then
            Return 0.8 * Sin(ConeAngle / 2.0) * (1 - AreaRatio) / (AreaRatio ^ 2)
        Else
            Return 0.5 * (1 - AreaRatio) * Sqrt(Sin(ConeAngle / 2)) / (AreaRatio ^ 2)
        End If


    End Function

    ''' <summary>
    ''' No upper clamp is applied. For AreaRatio = 0.5, K = 0.25.
    ''' </summary>
    Public Function K_Expansion_Abrupt(ByVal AreaRatio As Single) As Single

        '*** Find the pressure loss coefficient for an abrupt duct expansion (From page 1-14 of Idel'chik, Handbook of Hydraulic resistance

        If AreaRatio <= 0.0 Then
            Return 0.0
        Else
            Return (1 - AreaRatio) ^ 2
        End If

    End Function
    Public Function K_Expansion_Conical(ByVal AreaRatio As Single, ByVal AngleDeg As Single) As Single

        '*** Find the pressure loss coefficient for a conical duct expansion (From page 1-14 of Idel'chik, Handbook of Hydraulic resistance

        If AreaRatio <= 0.0 Then
            Return 0.0
        Else
            If AngleDeg <= 0.0 Then
                AngleDeg = 0.0
            ElseIf AngleDeg > 180.0 Then
                AngleDeg = 180.0
            End If
            Dim ConeAngle As Single = AngleDeg * 2 * 3.1415927 / 360.0

            ' At 45 degrees, 2.6 * sin(22.5) = 0.995, so this branch meets the abrupt value (1 -
            ' AreaRatio)^2 used above 45 degrees.
            If AngleDeg <= 45 Then
                Return 2.6 * Sin(ConeAngle / 2.0) * ((1 - AreaRatio) ^ 2)
            Else
                Return (1 - AreaRatio) ^ 2
            End If
        End If

    End Function

    ''' <summary>
    ''' For Cd = 0.6 and AreaRatio = 0.5, K = 0.5 * 0.75 / 0.36 / 0.25 = 4.17. A ratio of 0 or below
    ''' returns 0.
    ''' </summary>
    Public Function K_Orifice_From_Cd(ByVal Cd As Single, ByVal AreaRatio As Single) As Single

        'This function calculates the loss coefficient for a sharp orifice from its discharge coefficient

        '**** Input variables Cd and AreaRatio
        '**** Cd is discharge coefficient for orifice, AreaRatio is area ratio orifice to pipe cross-sectional
        '**** K_orifice is the K (loss coefficient) Value referenced to area of the pipe

        Dim K_Orifice As Single

        If EXE_Mode = True Then On Error Resume Next

        '*** Check for AreaRatio > 1 or < 0
        If AreaRatio > 1.0 Then
            AreaRatio = 1.0
        ElseIf AreaRatio <= 0.0 Then
            Return 0.0
        End If
        '**** Generate the orifice loss coefficient based on pipe area
        K_Orifice = (1 - AreaRatio) * (1.0 - AreaRatio ^ 2) / (Cd ^ 2) / (AreaRatio ^ 2)

        K_Orifice_From_Cd = K_Orifice

    End Function
    ''' <summary>
    ''' The result is scaled by localBaseAreaRatio squared to refer it to the model's base area.
    ''' localBaseAreaRatio is ByRef but is only read.
    ''' </summary>
    Public Function K_Orifice_RoundEdge(ByVal UpStreamAreaRatio As Single, ByVal DownStreamAreaRatio As Single, ByVal R_D As Single, Optional ByRef localBaseAreaRatio As Single = 1.0) As Single

        'This function calculates the loss coefficient for a standard orifice plate/Orifice plates use the Borda-Carnot equation
        ' to estimate the expansion (loss) occurring as the vena contracta decays to the full reference pipe cross section area.

        '**** Note ****
        '*** This function checks inputs for R_D values


        '*** Square edge version of the Borda-Carnot equation from Ward & Smith & Idel'chik
        '**** The contraction coefficient for a sharp orifice Cc = 0.63 (Ward-Smith) or 0.640 (Idel'chik)
        '**** Below the vena contracta recovery, the loss coefficient is expressed by Borda's equation:
        ' where CcArea is the cross sectional area at the vena contracta and AreaRatio as defined below
        '= (sqrt(CcArea/AreaB) - sqrt(AreaB/area_dnstrm))^2)


        Dim K_Orifice As Single
        Dim x As Single

        '**** The UpStreamAreaRatio is the AreaRatio for the upstream but we are setting the reference basis to a different value to rescale the K factor
        '**** The localBaseAreaRatio is the ratio of the overall base value for the model compared to the local (physical) value for the area
        '**** from either the diameter or cross sectional area
        If EXE_Mode = True Then On Error Resume Next

        If UpStreamAreaRatio > 1.0 Then
            UpStreamAreaRatio = 1.0
        ElseIf UpStreamAreaRatio <= 0.0 Then
            Return 0.0
        End If
        If DownStreamAreaRatio > 1.0 Then
            DownStreamAreaRatio = 1.0
        ElseIf DownStreamAreaRatio <= 0.0 Then
            Return 0.0
        End If
        ' R_D is clamped to 0–0.5, so x ranges from 0.5 at R_D = 0 down to about 0.030 at R_D =
        ' 0.5.
        If R_D > 0.5 Then
            R_D = 0.5
        ElseIf R_D < 0.0 Then
            R_D = 0.0
        End If

        x = 0.03 + 0.47 * (10.0 ^ (-7.7 * R_D))
        ' Upstream and downstream ratios within 1% of each other are treated as equal, and the
        ' single-ratio form is used.
        If UpStreamAreaRatio > 0.99 * DownStreamAreaRatio And UpStreamAreaRatio < 1.01 * DownStreamAreaRatio Then
            K_Orifice = (((1 - UpStreamAreaRatio) + Sqrt(x) * ((1 - UpStreamAreaRatio) ^ 0.375)) ^ 2) * UpStreamAreaRatio ^ -2
        Else
            K_Orifice = (x * ((1 - UpStreamAreaRatio) ^ 0.75) + (1 - DownStreamAreaRatio) ^ 2 + 2 * (1 - DownStreamAreaRatio) * Sqrt(x) * (1 - UpStreamAreaRatio) ^ 0.375) * UpStreamAreaRatio ^ -2
        End If

        '**** Finally rescale the K value to the base area from UpStream to DownStream
        K_Orifice_RoundEdge = K_Orifice * localBaseAreaRatio ^ 2

    End Function
    Public Function K_Orifice_SquareEdged(ByVal UpStreamAreaRatio As Single, ByVal DownStreamAreaRatio As Single, Optional ByRef localBaseAreaRatio As Single = 1.0) As Single

        'This function calculates the loss coefficient for a standard orifice plate/Orifice plates use the Borda-Carnot equation
        ' to estimate the expansion (loss) occurring as the vena contracta decays to the full reference pipe cross section area.

        '*** Square edge version of the Borda-Carnot equation from Ward & Smith & Idel'chik
        '**** The contraction coefficient for a sharp orifice Cc = 0.63 (Ward-Smith) or 0.649 (Idel'chik)
        '**** Below the vena contracta recovery, the loss coefficient is expressed by Borda's equation:
        ' where CcArea is the cross sectional area at the vena contracta and AreaRatio as defined below
        '= (sqrt(CcArea/AreaB) - sqrt(AreaB/area_dnstrm))^2)


        Dim K_Orifice As Single

        '**** The UpStreamAreaRatio is the AreaRatio for the upstream but we are setting the reference basis to a different value to rescale the K factor
        '**** The localBaseAreaRatio is the ratio of the overall base value for the model compared to the local (physical) value for the area
        '**** from either the diameter or cross sectional area
        If EXE_Mode = True Then On Error Resume Next
        '*** Check value of input areas

        If UpStreamAreaRatio > 1.0 Then
            UpStreamAreaRatio = 1.0
        ElseIf UpStreamAreaRatio <= 0.0 Then
            Return 0.0
        End If
        If DownStreamAreaRatio > 1.0 Then
            DownStreamAreaRatio = 1.0
        ElseIf DownStreamAreaRatio <= 0.0 Then
            Return 0.0
        End If

        ' The equality test is the same 1% band as in the round-edged version. Equal ratios of 0.5
        ' give K = (0.5 + 0.707 * 0.771)^2 / 0.25 = 4.37.
        If UpStreamAreaRatio > 0.99 * DownStreamAreaRatio And UpStreamAreaRatio < 1.01 * DownStreamAreaRatio Then
            K_Orifice = ((1 - UpStreamAreaRatio + 0.707 * (1 - UpStreamAreaRatio) ^ 0.375) ^ 2) * UpStreamAreaRatio ^ -2
        Else
            K_Orifice = ((1 - DownStreamAreaRatio + 0.707 * (1 - UpStreamAreaRatio) ^ 0.375) ^ 2) * UpStreamAreaRatio ^ -2
        End If

        '**** Finally rescale the K value to the base area from UpStream to DownStream
        Return K_Orifice * localBaseAreaRatio ^ 2

    End Function

    ''' <summary>
    ''' For AreaRatio = 0.5, K = 2.1 * 0.5 + 1 = 2.05. A ratio of 0 or below returns 0.
    ''' </summary>
    Public Function K_Screen_SilkThreadMesh(ByVal AreaRatio As Single) As Single

        '**** Input variables AreaRatio
        '**** AreaRatio is area ratio orifice to pipe cross-sectional

        If EXE_Mode = True Then On Error Resume Next
        '*** Check for AreaRatio > 1 or < 0
        If AreaRatio > 1.0 Then
            AreaRatio = 1.0
        ElseIf AreaRatio <= 0.0 Then
            Return 0.0
        End If

        Return 2.1 * (1 - AreaRatio) + (((1 / AreaRatio) - 1) ^ 2)

    End Function


    ''' <summary>
    ''' This uses the same form as the silk-thread mesh with 1.3 in place of 2.1. For AreaRatio =
    ''' 0.5, K = 1.65.
    ''' </summary>
    Public Function K_Screen_WireMesh(ByVal AreaRatio As Single) As Single

        '**** Input variables AreaRatio
        '**** AreaRatio is area ratio orifice to pipe cross-sectional

        If EXE_Mode = True Then On Error Resume Next
        '*** Check for AreaRatio > 1 or < 0
        If AreaRatio > 1.0 Then
            AreaRatio = 1.0
        ElseIf AreaRatio <= 0.0 Then
            Return 0.0
        End If

        Return 1.3 * (1 - AreaRatio) + (((1 / AreaRatio) - 1) ^ 2)

    End Function


End Module
