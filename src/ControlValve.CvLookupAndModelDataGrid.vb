Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class ControlValve

    ''' <summary>
    ''' Call protocol: PrevLineNumber -2 resets the list, any other negative value counts matches,
    ''' and zero or above fetches the next match after that index. ReturnStatus 2 matches every
    ''' status.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        ' When EXE_Mode is set, runtime errors are skipped and execution continues at the next
        ' statement. Outputs may then be left unset.
        If EXE_Mode Then On Error Resume Next

        If PrevLineNumber = -2 Then
            'Initialize Array
            mvarNumPropDefs = 0
            ' Slots 0 to 10 are created. Entries are read from index 1 up to mvarNumPropDefs.
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
            Exit Sub
        End If

        Dim mLine As Integer
        Dim LineCount As Integer
        Dim i As Integer

        If PrevLineNumber < 0 Then
            'The line number to start looking at
            mLine = 1
        Else
            mLine = PrevLineNumber + 1
        End If

        'Check for a line number greater than the maximum number of lines
        If mLine > mvarNumPropDefs Then
            ' Past the last stored entry. Returning 0 tells the caller the iteration is finished.
            PrevLineNumber = 0
            DefinedString = ""
            Exit Sub
        End If

        LineCount = 0
        For i = mLine To mvarNumPropDefs
            'Check the status
            If mvarPropDefStatus(i) = ReturnStatus Or ReturnStatus = 2 Then
                ' In counting mode the loop runs to the end. In fetch mode it stops at the first
                ' match.
                If PrevLineNumber < 0 Then
                    'Count the number of lines
                    LineCount = LineCount + 1
                Else
                    If DefinitionOnly Then
                        DefinedString = mvarPropDefString(i)
                    Else
                        ' Status 0 is reported as Undefined, and any other status as Defined.
                        If mvarPropDefStatus(i) = 0 Then
                            DefinedString = mvarPropDefString(i) & " = Undefined"
                        Else
                            DefinedString = mvarPropDefString(i) & " = Defined"
                        End If
                    End If
                    ' Storing the matched index lets the next call resume after it. Example:
                    ' statuses 1,0,1 with ReturnStatus 1 and PrevLineNumber 0 give entry 1, then
                    ' entry 3, then 0 with an empty string.
                    PrevLineNumber = i
                    Exit For
                End If
            Else
                ' In fetch mode this marks that nothing after PrevLineNumber matched, so 0 and an
                ' empty string end the iteration.
                If i = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    'Reached the end of the array
                    PrevLineNumber = 0
                    DefinedString = ""
                End If
            End If
        Next i
        ' PrevLineNumber is still negative here only in counting mode, and the count is handed
        ' back through it.
        If PrevLineNumber < 0 Then
            PrevLineNumber = LineCount
            DefinedString = ""
        End If

    End Sub
    ''' <summary>
    ''' This is an inverse lookup. Cv (Y column 1) is the independent variable and open percent (X)
    ''' is the result, read from the rows where both are above the GetSpecialOutputFlags(0, True)
    ''' threshold.
    ''' </summary>
    Public Function GetOpenPctFromCV(ByRef LocalCV As Single) As Single
        If EXE_Mode Then On Error Resume Next

        Dim LowPtr As Integer
        Dim HighPtr As Integer
        Dim k As Integer
        Dim ArrayLen As Integer
        Dim j As Integer
        Dim Points() As Single
        Dim Values() As Single

        With mvarOpenPctInfo
            ' This quick exit avoids building arrays when column 1 has fewer than two valid
            ' points. The count after filtering is checked again below.
            If .NumValidYDataPoints(1) < 2 Then
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            If LocalCV < GetSpecialOutputFlags(0, True) Then
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            With mvarOpenPctInfo
                k = 0
                ' The arrays are 1-based like the table, so slot 0 stays unused and k counts the
                ' kept rows.
                ReDim Points(.NumDataPoints)
                ReDim Values(.NumDataPoints)
                For j = 1 To .NumDataPoints
                    ' A row is kept only if both its Cv and its open percent pass the threshold.
                    ' This is why k can drop below 2 even when column 1 alone had enough valid
                    ' points.
                    If .YValue(j, 1) > GetSpecialOutputFlags(0, True) And .XValue(j) > GetSpecialOutputFlags(0, True) Then
                        k += 1
                        Points(k) = .YValue(j, 1)
                        Values(k) = .XValue(j)
                    End If
                Next j
            End With

            If k < 2 Then
                'Cause we need a minimum of 2 points
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            ArrayLen = k

            'Check the equal conditions so that we dont return an error if a match is obtained at the end of the array
            If NearRealNumbers(LocalCV, Points(1), 0.99999) = True Then
                'If the value is in real numbers to 5 digits (6 sig figs) then it is equal
                GetOpenPctFromCV = Values(1)
                Exit Function
            ElseIf NearRealNumbers(LocalCV, Points(ArrayLen), 0.99999) = True Then
                'If the value is in real numbers to 5 digits (6 sig figs) then it is equal
                GetOpenPctFromCV = Values(ArrayLen)
                Exit Function
            End If

            'Find the low and high breakpoints in the array
            If LocalCV < Points(1) Then
                ' A Cv below the first point uses the first two points as the segment handed to
                ' Interpolate_Y. A Cv above the last point uses the last two.
                LowPtr = 1
                HighPtr = 2
            ElseIf LocalCV > Points(ArrayLen) Then
                LowPtr = ArrayLen - 1
                HighPtr = ArrayLen
            Else
                'Find the two slots that bracket the values
                LowPtr = -1
                ' The bracket search assumes the kept Cv values ascend. Example: with kept Cv 10,
                ' 40, 70, a Cv of 25 stops at j=2, giving LowPtr 1 and HighPtr 2.
                For j = 2 To ArrayLen
                    If LocalCV < Points(j) Then
                        LowPtr = j - 1
                        HighPtr = j
                        Exit For
                    End If
                Next j
            End If
            If LowPtr < 1 Then
                'This is where any coding problems may be detected
                'These are usually instances where the BlockedFlag was not set
                '( caused by a bad point being retained in the array ) or any value that was
                'non-monotonic was not removed from the array. However, with this version of the volume
                'which properly BlockedFlags x and y points that are non-monotonic this error should
                'not occur. If it does, it is unclear why it would occur.
                GetOpenPctFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If
            'Use the break-points to return the y value at the specified the x value
            GetOpenPctFromCV = Interpolate_Y(LocalCV, Points(LowPtr), Points(HighPtr), Values(LowPtr), Values(HighPtr))
        End With
    End Function
    ''' <summary>
    ''' Same lookup as GetOpenPctFromCV, but the result is the area from Y column 2, still keyed by
    ''' Cv from column 1.
    ''' </summary>
    Public Function GetAreaFromCV(ByRef LocalCV As Single) As Single
        If EXE_Mode Then On Error Resume Next

        Dim LowPtr As Integer
        Dim HighPtr As Integer
        Dim k As Integer
        Dim ArrayLen As Integer
        Dim j As Integer
        Dim Points() As Single
        Dim Values() As Single


        With mvarOpenPctInfo
            If .NumValidYDataPoints(1) < 2 Then
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            If LocalCV < GetSpecialOutputFlags(0, True) Then
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            With mvarOpenPctInfo
                k = 0
                ReDim Points(.NumDataPoints)
                ReDim Values(.NumDataPoints)
                For j = 1 To .NumDataPoints
                    ' A row is kept only when both its Cv and its area pass the threshold.
                    If .YValue(j, 1) > GetSpecialOutputFlags(0, True) And .YValue(j, 2) > GetSpecialOutputFlags(0, True) Then
                        k += 1
                        Points(k) = .YValue(j, 1)
                        Values(k) = .YValue(j, 2)
                    End If
                Next j
            End With

            If k < 2 Then
                'Cause we need a minimum of 2 points
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If

            ArrayLen = k

            'Check the equal conditions so that we dont return an error if a match is obtained at the end of the array
            If NearRealNumbers(LocalCV, Points(1), 0.99999) = True Then
                'If the value is in real numbers to 5 digits (6 sig figs) then it is equal
                GetAreaFromCV = Values(1)
                Exit Function
            ElseIf NearRealNumbers(LocalCV, Points(ArrayLen), 0.99999) = True Then
                'If the value is in real numbers to 5 digits (6 sig figs) then it is equal
                GetAreaFromCV = Values(ArrayLen)
                Exit Function
            End If

            'Find the low and high breakpoints in the array
            If LocalCV < Points(1) Then
                LowPtr = 1
                HighPtr = 2
            ElseIf LocalCV > Points(ArrayLen) Then
                LowPtr = ArrayLen - 1
                HighPtr = ArrayLen
            Else
                'Find the two slots that bracket the values
                LowPtr = -1
                For j = 2 To ArrayLen
                    If LocalCV < Points(j) Then
                        LowPtr = j - 1
                        HighPtr = j
                        Exit For
                    End If
                Next j
            End If
            If LowPtr < 1 Then
                'This is where any coding problems may be detected
                'These are usually instances where the BlockedFlag was not set
                '( caused by a bad point being retained in the array ) or any value that was
                'non-monotonic was not removed from the array. However, with this version of the volume
                'which properly BlockedFlags x and y points that are non-monotonic this error should
                'not occur. If it does, it is unclear why it would occur.
                GetAreaFromCV = GetSpecialOutputFlags(3, False)
                Exit Function
            End If
            'Use the break-points to return the y value at the specified the x value
            GetAreaFromCV = Interpolate_Y(LocalCV, Points(LowPtr), Points(HighPtr), Values(LowPtr), Values(HighPtr))
        End With
    End Function
    ''' <summary>
    ''' Same lookup as GetOpenPctFromCV, but the result is Xt from Y column 3, keyed by Cv from
    ''' column 1. LocalCv is taken ByVal here.
    ''' </summary>
    Public Function GetXtFromCv(ByVal LocalCv As Single) As Single
        If EXE_Mode Then On Error Resume Next

        Dim LowPtr As Integer
        Dim HighPtr As Integer
        Dim k As Integer
        Dim ArrayLen As Integer
        Dim j As Integer
        Dim Points() As Single
        Dim Values() As Single

        With mvarOpenPctInfo

            If .NumValidYDataPoints(1) < 2 Then
                Return GetSpecialOutputFlags(3, False)
            End If

            If LocalCv < GetSpecialOutputFlags(0, True) Then
                Return GetSpecialOutputFlags(3, False)
            End If

            With mvarOpenPctInfo
                k = 0
                ReDim Points(.NumDataPoints)
                ReDim Values(.NumDataPoints)
                For j = 1 To .NumDataPoints
                    ' A row is kept only when both its Cv and its Xt pass the threshold.
                    If .YValue(j, 1) > GetSpecialOutputFlags(0, True) And .YValue(j, 3) > GetSpecialOutputFlags(0, True) Then
                        k += 1
                        Points(k) = .YValue(j, 1)
                        Values(k) = .YValue(j, 3)
                    End If
                Next
            End With

            If k < 2 Then
                'Cause we need a minimum of 2 points
                Return GetSpecialOutputFlags(3, False)
            End If

            ArrayLen = k

            'Check the equal conditions so that we don't return an error if a match is obtained at the end of the array
            If NearRealNumbers(LocalCv, Points(1), 0.99999) = True Then
                'If the value is in real numbers to 5 digits (6 sig figs) then it is equal
                Return Values(1)
            ElseIf NearRealNumbers(LocalCv, Points(ArrayLen), 0.99999) = True Then
                'If the value is in real numbers to 5 digits (6 sig figs) then it is equal
                Return Values(ArrayLen)
            End If

            'Find the low and high break-points in the array
            If LocalCv < Points(1) Then
                LowPtr = 1
                HighPtr = 2
            ElseIf LocalCv > Points(ArrayLen) Then
                LowPtr = ArrayLen - 1
                HighPtr = ArrayLen
            Else
                'Find the two slots that bracket the values
                LowPtr = -1
                For j = 2 To ArrayLen
                    If LocalCv < Points(j) Then
                        LowPtr = j - 1
                        HighPtr = j
                        Exit For
                    End If
                Next j
            End If
            If LowPtr < 1 Then
                'This is where any coding problems may be detected
                'These are usually instances where the BlockedFlag was not set
                '( caused by a bad point being retained in the array ) or any value that was
                'non-monotonic was not removed from the array. However, with this version of the volume
                'which properly BlockedFlags x and y points that are non-monotonic this error should
                'not occur. If it does, it is unclear why it would occur.
                Return GetSpecialOutputFlags(3, False)
            End If
            'Use the break-points to return the y value at the specified the x value
            Return Interpolate_Y(LocalCv, Points(LowPtr), Points(HighPtr), Values(LowPtr), Values(HighPtr))
        End With

    End Function

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next

        Exit Sub 'obsolete fascade

        Select Case SlotNumber
            Case 1 : mvarDataOrigin(2) = ScenarioName
                'these parameters set equal to stagnation
            Case 2, 3, 4, 5 : mvarDataOrigin(3) = ScenarioName
            Case 6, 7 : mvarDataOrigin(6) = ScenarioName
            Case 8, 27 To 29 : mvarDataOrigin(4) = ScenarioName
            Case 26 : mvarDataOrigin(32) = ScenarioName
            Case 9, 10
                mvarDataOrigin(5) = ScenarioName
            Case 12 : mvarDataOrigin(7) = ScenarioName
            Case 13 : mvarDataOrigin(8) = ScenarioName
            Case 14 : mvarDataOrigin(9) = ScenarioName
            Case 15 : mvarDataOrigin(11) = ScenarioName
            Case 16, 17 : mvarDataOrigin(10) = ScenarioName ' last read in - a calculated quantity
            Case 30 : mvarDataOrigin(26) = ScenarioName
            Case 31 : mvarDataOrigin(27) = ScenarioName
            Case 32, 33 : mvarDataOrigin(28) = ScenarioName ' Last set by the UI from the lists available in the cost database
            Case 34 : mvarDataOrigin(29) = ScenarioName
            Case 35 To 38 : mvarDataOrigin(30) = ScenarioName ' last set by the UI since there is a fill command @ each exec within a location
            Case 39 To 50 : mvarDataOrigin(31) = ScenarioName ' last set by the UI since there is a fill command @ each exec within a location
            Case 51 : mvarDataOrigin(22) = ScenarioName
            Case 52 : mvarDataOrigin(23) = ScenarioName
        End Select
    End Sub
    ''' <summary>
    ''' One call adds one open-percent row. The key returned for the Cv entry is passed into the
    ''' Area and Xt calls, so the three calls must stay in this order.
    ''' </summary>
    Public Sub AddOpenPct_Arrow(ByVal Pct As Single, ByVal Cv As Single, ByVal Area As Single, ByVal XT As Single)
        If EXE_Mode Then On Error Resume Next

        Dim key As Integer
        With mvarOpenPctInfo
            ' Column 1 must be Cv, column 2 area and column 3 Xt. The lookup functions and the
            ' Loss Type grid column read these column numbers.
            key = .AddXYData(Pct, Cv, 1, -2, False)
            key = .AddXYData(Pct, Area, 2, key, False)
            key = .AddXYData(Pct, XT, 3, key, False)
        End With
    End Sub
    Public Sub ClearAllOpenPctData(Optional ByRef TerminateObject As Boolean = False)

        ' This drops the table reference instead of clearing it. The table branches of
        ' FillJctTypeMDGrid test for Nothing before using it.
        If TerminateObject Then
            mvarOpenPctInfo = Nothing
            Exit Sub
        End If

        With mvarOpenPctInfo
            .ClearAllXYData()
            ' Three Y groups are kept so that columns 1 to 3 still exist for the lookups and for
            ' AddOpenPct_Arrow.
            .ResetNumYGroups(3)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"

        End With

    End Sub

    ''' <summary>
    ''' This restores the parameters saved by MakeTempJctTypeMDSettings. With ClearTempOnly set, it
    ''' only discards the saved copy and leaves the current parameters as they are.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next

        Dim NumStored As Integer
        Dim iMD As Integer

        If ClearTempOnly Then
            mvarMDStore = Nothing
            Exit Sub
        End If

        ' The current parameters are cleared first, so after the loop only the stored ones are
        ' set.
        ClearAllJctTypeMDParams()

        With mvarMDStore
            'Check to see if there is any thing stored in temp
            NumStored = .NumElements
            For iMD = 1 To NumStored
                SetJctTypeMDParam(.Element(iMD), True)
            Next iMD
        End With
    End Sub
    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error Resume Next

        'This routine must be called @ the point where the MD is no longer available or where the original
        'setting should be retained without using it

        Dim iMD As Integer

        ' A fresh store replaces any earlier snapshot instead of adding to it.
        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        With mvarMDStore
            ' mvarMDParameters is 1-based, and its slot 0 is not copied.
            For iMD = 1 To mvarNumMDParameters
                .AddElement(mvarMDParameters(iMD), -1)
            Next iMD
        End With
    End Sub
    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error Resume Next

        Dim iMD As Integer

        ' This copies the parameter list from the shared JControlValve type object, resizing the
        ' local array to its count.
        With AllJctTypeObj.JControlValve
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For iMD = 1 To mvarNumMDParameters
                mvarMDParameters(iMD) = .MDParam(iMD)
            Next iMD
        End With
    End Sub
    ''' <summary>
    ''' Every appended field starts with a tab, so each case must emit the same number of fields
    ''' each time for the grid columns to line up. Cases 103, 104, 105 and 121 emit three, two, two
    ''' and two fields.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        If EXE_Mode Then On Error Resume Next

        Select Case ParamNum

            ' Any ValveType outside 0 to 3 appends nothing for this column.
            Case 102 'type
                If ValveType = 0 Then
                    ClipSB.Append(vbTab & "PRV")
                ElseIf ValveType = 1 Then
                    ClipSB.Append(vbTab & "PSV")
                ElseIf ValveType = 2 Then
                    ClipSB.Append(vbTab & "FCV")
                ElseIf ValveType = 3 Then
                    ClipSB.Append(vbTab & "PDCV")
                End If

            Case 103 'Set point
                If UnitsExist(ControlUnits) Then
                    ClipSB.Append(vbTab & ToSTR(ControlValue))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits).Trim)
                    ' Only PRV and PSV (types 0 and 1) have a pressure basis. Stagnation 0 means
                    ' stagnation, and any other value means static.
                    If (ValveType = 0) Or (ValveType = 1) Then
                        If (Stagnation = 0) Then
                            ClipSB.Append(vbTab & "Stagnation")
                        Else
                            ClipSB.Append(vbTab & "Static")
                        End If
                    Else
                        ClipSB.Append(vbTab & "N/A")
                    End If
                Else
                    ' Three tabs stand in for the value, unit and basis fields when the control
                    ' units are not set.
                    ClipSB.Append(vbTab & vbTab & vbTab)
                End If

            Case 132 'Always Control
                Select Case ValveType
                    Case 3 'PDCV not controlled
                        ClipSB.Append(vbTab & "N/A")
                    Case Else
                        If (AlwaysControl) Then
                            ClipSB.Append(vbTab & "Yes")
                        Else
                            ClipSB.Append(vbTab & "No")
                        End If
                End Select


            Case 104 'Failure Action
                Select Case ValveType
                    Case 3 'PDCV
                        ClipSB.Append(vbTab & "N/A" & vbTab & "N/A")
                    Case 2 'FCV
                        If (FailureActionInlet = 0) Then
                            ClipSB.Append(vbTab & "Fully Open" & vbTab & "N/A")
                        Else
                            ClipSB.Append(vbTab & "Close" & vbTab & "N/A")
                        End If

                    ' Inlet and outlet failure actions each print Fully Open for 0 and Close for
                    ' anything else. FCV has no outlet action, so it writes N/A in the second
                    ' field.
                    Case 0, 1 'PSV PRV
                        If (FailureActionInlet = 0) Then
                            ClipSB.Append(vbTab & "Fully Open")
                        Else
                            ClipSB.Append(vbTab & "Close")
                        End If
                        If (FailureActionOutlet = 0) Then
                            ClipSB.Append(vbTab & "Fully Open")
                        Else
                            ClipSB.Append(vbTab & "Close")
                        End If
                End Select

            Case 105 'Loss Type
                If (ValveType = 3) Then 'PDCV no X
                    ClipSB.Append(vbTab & "N/A" & vbTab & "N/A")
                ElseIf (LossType = -1) Then 'X or L with no trim
                    ClipSB.Append(vbTab & "None" & vbTab & "N/A")
                ElseIf (LossType = 0) Then 'Xt type X trim
                    If (CvKvFromTable = 0) Then 'constant Cv
                        ClipSB.Append(vbTab & "Cv" & vbTab & ToSTR(FullOpenLoss))
                    Else
                        If (mvarOpenPctInfo IsNot Nothing) Then
                            ' The table value shown is the column 1 entry interpolated at X = 100,
                            ' which is the fully open row.
                            ClipSB.Append(vbTab & "CV Table" & vbTab & ToSTR(mvarOpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)))
                        Else
                            ClipSB.Append(vbTab & "CV Table" & vbTab & "N/A")
                        End If
                    End If
                ElseIf (LossType = 7) Then 'Xt type X with Kv Known
                    If (CvKvFromTable = 0) Then 'constant
                        ClipSB.Append(vbTab & "Kv" & vbTab & ToSTR(FullOpenLoss))
                    Else
                        If (mvarOpenPctInfo IsNot Nothing) Then
                            ClipSB.Append(vbTab & "KV Table" & vbTab & ToSTR(mvarOpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)))
                        Else
                            ClipSB.Append(vbTab & "KV Table" & vbTab & "N/A")
                        End If
                    End If
                ElseIf (LossType = 1) Then
                    ClipSB.Append(vbTab & "K" & vbTab & ToSTR(FullOpenLoss))
                End If

            Case 137 'Xt or Cv
                If ValveType = 3 Then 'PDCV
                    ClipSB.Append(vbTab & "N/A")
                ElseIf LossType = -1 Then 'X or L with no trim
                    ClipSB.Append(vbTab & "N/A")
                ElseIf (LossType = 0) Then 'Xt type X trim
                    If (CvKvFromTable = 0) Then 'constant
                        ClipSB.Append(vbTab & ToSTR(FullOpenXt))
                    Else
                        If (mvarOpenPctInfo IsNot Nothing) Then
                            ClipSB.Append(vbTab & ToSTR(FullOpenXt))
                        Else
                            ClipSB.Append(vbTab & ToSTR(FullOpenXt))
                        End If
                    End If
                ElseIf (LossType = 7) Then 'Xt type X with Kv known
                    If (CvKvFromTable = 0) Then 'constant
                        ClipSB.Append(vbTab & ToSTR(FullOpenXt))
                    Else
                        If (mvarOpenPctInfo IsNot Nothing) Then
                            ClipSB.Append(vbTab & ToSTR(FullOpenXt))
                        Else
                            ClipSB.Append(vbTab & ToSTR(FullOpenXt))
                        End If
                    End If
                ElseIf (LossType = 1) Then 'coded K
                    ClipSB.Append(vbTab & "N/A")
                End If

            Case 107
                If ValveType = 3 Then 'PDCV
                    ClipSB.Append(vbTab & "N/A")
                Else
                    ' Yes means the characteristic table holds at least one row.
                    If mvarOpenPctInfo IsNot Nothing AndAlso mvarOpenPctInfo.NumDataPoints > 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 136
                'Deleted Cv vs open pct plot


            Case 121 'ID
                ' The ID and its unit appear only for loss types 0 and 7. Otherwise two empty
                ' fields keep the column count.
                If LossType = 0 And UnitsExist(IDUnits) Then 'X or L with cv trim
                    ClipSB.Append(vbTab & ToSTR(ID))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(10, IDUnits).Trim)
                ElseIf LossType = 7 And UnitsExist(IDUnits) Then 'X or L with cv trim
                    ClipSB.Append(vbTab & ToSTR(ID))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(10, IDUnits).Trim)
                Else
                    ' Both tabs are needed because the other branches write two fields.
                    ClipSB.Append(vbTab)
                    ClipSB.Append(vbTab)
                End If

            Case 122
                ' When XTSEnabled is off, nothing is appended and this column drops out of the
                ' row.
                If XTSEnabled Then
                    With mvarTransientData(0)
                        If .YDataVaries(1) Then
                            ClipSB.Append(vbTab & "Yes")
                        Else
                            ClipSB.Append(vbTab & "No")
                        End If
                    End With
                End If

            Case 123
                If XTSEnabled Then
                    With mvarTransientData(1)
                        If .YDataVaries(1) Then
                            ClipSB.Append(vbTab & "Yes")
                        Else
                            ClipSB.Append(vbTab & "No")
                        End If
                    End With
                End If

            Case 124
                With mvarTransientData(2)
                    If .YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End With

            Case 125
                With mvarTransientData(1)
                    If .YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End With

            Case 126
                If XTSEnabled Then
                    ' PctDependentValues 0 is shown as Yes, and any other value as No.
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 133
                If PctDependentValues = 0 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If

            Case 127
                ' These transient columns appear only when transient features are shown. With no
                ' visible transient features they add no fields.
                If ComponentData.ShowTransientFeatures() Then
                    ' A TransientSpecialCondition other than 0 or 1 appends nothing.
                    Select Case TransientSpecialCondition
                        Case 0 : ClipSB.Append(vbTab & "None")
                        Case 1 : ClipSB.Append(vbTab & "Ignore Transient")
                    End Select
                End If

            Case 128
                If ComponentData.ShowTransientFeatures() Then
                    If mvarRepeatTransient(0) <> 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 129 'Absolute Time
                If ComponentData.ShowTransientFeatures() Then
                    If AbsoluteTime = 0 Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If

            Case 130 'First Event
                If ComponentData.ShowTransientFeatures() Then
                    ' A negative event parameter means no event. Zero and above count as existing.
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case 131 '2nd Event
                If ComponentData.ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If

                End If

            Case 108 'optimize
                ' Optimize codes: 5 Sized, 3 Cost in Sizing, 2 Cost Report Only. Every other value
                ' shows as None.
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If

            Case 109 'CV list
                ' The Cv list name is shown only for Sized valves, which matches case 108.
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & CVListName)
                Else
                    ClipSB.Append(vbTab & "N/A")
                End If

            Case 110 'constraint list
                Dim Temp As String
                Dim i As Integer
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    Temp = ""
                    ' Names are 1-based and joined with a comma and a space. Constraints A and B
                    ' give "A, B".
                    For i = 1 To mvarNumConstraints
                        If i > 1 Then
                            Temp = Temp & ", "
                        End If
                        Temp = Temp & mvarConstraintName(i)
                    Next i
                    ClipSB.Append(vbTab & Temp)
                End If
        End Select

    End Sub

End Class
