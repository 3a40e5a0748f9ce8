' Writes out the optimizer's current argument set and tidies the discrete duct sizes of a pipe
' size range. The argument set covers the control flag, method, counts, design variable values and
' bounds, objective, constraints, parameter and work arrays, and for discrete calls the discrete
' tables. It goes either to an appended text file or to debug output. For a rectangular pipe size
' range, the distinct widths and heights are rebuilt from its discrete size list and each list is
' sorted ascending. Both routines work on shared variables rather than on values passed in, except
' the flags and the range name.
Option Strict Off
Option Explicit On

Partial Module Optimization_Mod

    '******************************************************************************
    'Procedures in this file:
    '       WriteBigDotArgs
    '       SetupDuctDiscreteSizes
    '
    'Module Level Variables
    '     General Variables

    'Discrete Optimization Method Variables

    Friend Sub WriteBigDotArgs(ByRef IGOTO As Integer, Optional ByRef ContinuousCall As Boolean = False, Optional ByRef ToFile As Boolean = False)
        ' Only assigned when ToFile is True, and both later uses of it are under the same test, so
        ' it is never used unset.
        Dim FileNumber As Integer
        Dim I As Integer

        'Usage:  This routine is used for debugging purposes.
        If ToFile = True Then
            'Send message to file.
            FileNumber = FreeFile()
            ' Append mode makes successive calls pile up in one file. The handle is opened and
            ' closed within this single call.
            FileOpen(FileNumber, BuildFilePath("BigDotArgs.txt", 7, 0), OpenMode.Append)
        End If

        If ToFile = True Then
            If ContinuousCall = True Then
                PrintLine(FileNumber, "-----Continuous Call-----")
            Else
                PrintLine(FileNumber, "-----Discrete Call-----")
            End If
            ' The comma after each label lets the file be read as two comma-separated columns,
            ' label then value. File mode concatenates raw values, while debug mode formats them
            ' with ToSTR.
            PrintLine(FileNumber, "IGOTO = ," & IGOTO)
            PrintLine(FileNumber, "Method = ," & Method)
            PrintLine(FileNumber, "IPRINT = ," & IPRINT)
            PrintLine(FileNumber, "NumDesignVariables = ," & NumDesignVariables)
            PrintLine(FileNumber, "NumConstraints = ," & NumConstraints)
            PrintLine(FileNumber, "DesignVariableValue Bound = ," & UBound(DesignVariableValue))
            ' Every array loop starts at 1, so element 0 is never written. The arrays are treated
            ' as one-based throughout.
            For I = 1 To UBound(DesignVariableValue)
                PrintLine(FileNumber, "DesignVariableValue (" & ToSTR(I) & ") = ," & DesignVariableValue(I))
            Next

            PrintLine(FileNumber, "DesignVariableLowerBound Bound = ," & UBound(DesignVariableLowerBound))
            For I = 1 To UBound(DesignVariableLowerBound)
                PrintLine(FileNumber, "DesignVariableLowerBound (" & ToSTR(I) & ") = ," & DesignVariableLowerBound(I))
            Next

            PrintLine(FileNumber, "DesignVariableUpperBound Bound = ," & UBound(DesignVariableUpperBound))
            For I = 1 To UBound(DesignVariableUpperBound)
                PrintLine(FileNumber, "DesignVariableUpperBound (" & ToSTR(I) & ") = ," & DesignVariableUpperBound(I))
            Next

            PrintLine(FileNumber, "Objective = ," & objective)
            PrintLine(FileNumber, "MinMax = ," & MinMax)
            PrintLine(FileNumber, "ConstraintValue Bound = ," & UBound(ConstraintValue))
            For I = 1 To UBound(ConstraintValue)
                PrintLine(FileNumber, "ConstraintValue (" & ToSTR(I) & ") = ," & ConstraintValue(I))
            Next

            PrintLine(FileNumber, "RPRM Bound = ," & UBound(RPRM))
            For I = 1 To UBound(RPRM)
                PrintLine(FileNumber, "RPRM (" & ToSTR(I) & ") = ," & RPRM(I))
            Next

            PrintLine(FileNumber, "IPRM Bound = ," & UBound(IPRM))
            For I = 1 To UBound(IPRM)
                PrintLine(FileNumber, "IPRM (" & ToSTR(I) & ") = ," & IPRM(I))
            Next

            ' In file mode every WK element is written, including zeros. The debug branch below
            ' skips zero entries.
            PrintLine(FileNumber, "WK Bound = ," & UBound(WK))
            For I = 1 To UBound(WK)
                PrintLine(FileNumber, "WK (" & ToSTR(I) & ") = ," & WK(I))
            Next

            PrintLine(FileNumber, "NRWK = ," & NRWK)

            PrintLine(FileNumber, "IWK Bound = ," & UBound(IWK))
            For I = 1 To UBound(IWK)
                PrintLine(FileNumber, "IWK (" & ToSTR(I) & ") = ," & IWK(I))
            Next

            PrintLine(FileNumber, "NRIWK = ," & NRIWK)

            ' DISCRT and IDISCR are written only for a discrete call.
            If ContinuousCall = False Then

                PrintLine(FileNumber, "DISCRT Bound = ," & UBound(DISCRT))
                For I = 1 To UBound(DISCRT)
                    PrintLine(FileNumber, "DISCRT (" & ToSTR(I) & ") = ," & DISCRT(I))
                Next

                PrintLine(FileNumber, "IDISCR Bound = ," & UBound(IDISCR))
                For I = 1 To UBound(IDISCR)
                    PrintLine(FileNumber, "IDISCR (" & ToSTR(I) & ") = ," & IDISCR(I))
                Next

            End If

        Else
            ' With ToFile False, the same fields go to Debug.Print instead of a file.
            If ContinuousCall = True Then
                Debug.Print("-----Continuous Call-----")
            Else
                Debug.Print("-----Discrete Call-----")
            End If
            Debug.Print("IGOTO = " & ToSTR(IGOTO))
            Debug.Print("Method = " & ToSTR(Method))
            Debug.Print("IPRINT = " & ToSTR(IPRINT))
            Debug.Print("NumDesignVariables = " & ToSTR(NumDesignVariables))
            Debug.Print("NumConstraints = " & ToSTR(NumConstraints))
            Debug.Print("DesignVariableValue Bound = " & ToSTR(UBound(DesignVariableValue)))
            For I = 1 To UBound(DesignVariableValue)
                Debug.Print("DesignVariableValue (" & ToSTR(I) & ") = " & ToSTR(DesignVariableValue(I)))
            Next

            Debug.Print("DesignVariableLowerBound Bound = " & ToSTR(UBound(DesignVariableLowerBound)))
            For I = 1 To UBound(DesignVariableLowerBound)
                Debug.Print("DesignVariableLowerBound (" & ToSTR(I) & ") = " & ToSTR(DesignVariableLowerBound(I)))
            Next

            Debug.Print("DesignVariableUpperBound Bound = " & ToSTR(UBound(DesignVariableUpperBound)))
            For I = 1 To UBound(DesignVariableUpperBound)
                Debug.Print("DesignVariableUpperBound (" & ToSTR(I) & ") = " & ToSTR(DesignVariableUpperBound(I)))
            Next

            Debug.Print("Objective = " & ToSTR(objective))
            Debug.Print("MinMax = " & ToSTR(MinMax))
            Debug.Print("ConstraintValue Bound = " & ToSTR(UBound(ConstraintValue)))
            For I = 1 To UBound(ConstraintValue)
                Debug.Print("ConstraintValue (" & ToSTR(I) & ") = " & ToSTR(ConstraintValue(I)))
            Next

            Debug.Print("RPRM Bound = " & ToSTR(UBound(RPRM)))
            For I = 1 To UBound(RPRM)
                Debug.Print("RPRM (" & ToSTR(I) & ") = " & ToSTR(RPRM(I)))
            Next

            Debug.Print("IPRM Bound = " & ToSTR(UBound(IPRM)))
            For I = 1 To UBound(IPRM)
                Debug.Print("IPRM (" & ToSTR(I) & ") = " & ToSTR(IPRM(I)))
            Next

            Debug.Print("WK Bound = " & ToSTR(UBound(WK)))
            For I = 1 To UBound(WK)
                ' Zero entries are skipped to keep debug output short. Printed indices can
                ' therefore have gaps, but the Bound line still reports the full array size.
                If WK(I) <> 0.0# Then
                    Debug.Print("WK (" & ToSTR(I) & ") = " & ToSTR(WK(I)))
                End If
            Next

            Debug.Print("NRWK = " & ToSTR(NRWK))

            Debug.Print("IWK Bound = " & ToSTR(UBound(IWK)))
            For I = 1 To UBound(IWK)
                ' IWK entries equal to zero are skipped in the same way as WK.
                If IWK(I) <> 0 Then
                    Debug.Print("IWK (" & ToSTR(I) & ") = " & ToSTR(IWK(I)))
                End If
            Next

            Debug.Print("NRIWK = " & ToSTR(NRIWK))

            If ContinuousCall = False Then

                Debug.Print("DISCRT Bound = " & ToSTR(UBound(DISCRT)))
                For I = 1 To UBound(DISCRT)
                    Debug.Print("DISCRT (" & ToSTR(I) & ") = " & ToSTR(DISCRT(I)))
                Next

                Debug.Print("IDISCR Bound = " & ToSTR(UBound(IDISCR)))
                For I = 1 To UBound(IDISCR)
                    Debug.Print("IDISCR (" & ToSTR(I) & ") = " & ToSTR(IDISCR(I)))
                Next

            End If
        End If

        ' Closes the handle opened at the top. It is paired with the same ToFile test so no
        ' unopened number is closed.
        If ToFile = True Then
            FileClose(FileNumber)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the width and height lists of the named rectangular range from its
    ''' DiscreteSizeList. Each distinct width and height is kept once, compared through
    ''' NearRealNumbers, and each list is then sorted ascending. For sizes 4x4, 4x7 and 4x10 the
    ''' result is widths {4} and heights {4, 7, 10}. Unknown names and non-rectangular ranges are
    ''' left untouched.
    ''' </summary>
    Friend Sub SetupDuctDiscreteSizes(ByRef PipeRangeName As String)
        'Note: This routine corrects a bad setup with pre-ductDistcreteSizes
        ' Previously, the List contained the 4"x4", 4"x7", and 4"x10" for a 4" Diameter pipe.
        'Also, NumDiscreteSizes may be larger than the number of WideWidthList or HighHeightList entries.
        Dim I As Integer
        Dim W As Integer
        Dim H As Integer
        Dim SortList() As Double
        Dim sortingDone As sortEnum
        ' A result of 0 is treated as no matching range and ends the routine at the next line.
        Dim PipeRangeDefn As Integer = GetPipeSizeRangeNumber(PipeRangeName)

        If PipeRangeDefn = 0 Then Exit Sub
        If PipeSizeRange(PipeRangeDefn).Geometry <> DesignType.RECTANGULAR Then Exit Sub

        With PipeSizeRange(PipeRangeDefn)
            ' Counts are zeroed and both lists erased so they are rebuilt from scratch. Running
            ' the routine twice gives the same lists rather than duplicates.
            .NumDiscreteWidths = 0
            .NumDiscreteHeights = 0
            Erase .DiscreteWidthList
            Erase .DiscreteHeightList

            ' Loops over NumDiscreteSizes entries, so DiscreteSizeList must hold at least that
            ' many. Each entry's width and height are checked separately against what has been
            ' collected so far.
            For I = 1 To .NumDiscreteSizes
                Dim entryExist As Boolean = False

                For W = 1 To .NumDiscreteWidths
                    ' A width already present under NearRealNumbers with tolerance 0.99999 sets
                    ' the flag and stops the search. No new entry is added for it.
                    If NearRealNumbers(.DiscreteSizeList(I).TrueDuctWidth, .DiscreteWidthList(W).TrueDuctWidth, 0.99999) Then
                        entryExist = True
                        Exit For
                    End If
                Next

                If entryExist = False Then
                    .NumDiscreteWidths = .NumDiscreteWidths + 1
                    ' The list grows by one per new value, leaving index 0 unused to match the
                    ' one-based loops.
                    ReDim Preserve .DiscreteWidthList(.NumDiscreteWidths)
                    .DiscreteWidthList(.NumDiscreteWidths).TrueDuctWidth = .DiscreteSizeList(I).TrueDuctWidth
                End If

                ' The flag is cleared so the height check does not inherit the width result.
                entryExist = False
                For H = 1 To .NumDiscreteHeights
                    If NearRealNumbers(.DiscreteSizeList(I).TrueDuctHeight, .DiscreteHeightList(H).TrueDuctHeight, 0.99999) Then
                        entryExist = True
                        Exit For
                    End If
                Next

                If entryExist = False Then
                    .NumDiscreteHeights = .NumDiscreteHeights + 1
                    ' Heights grow the same way as widths, one element per new distinct value.
                    ReDim Preserve .DiscreteHeightList(.NumDiscreteHeights)
                    .DiscreteHeightList(.NumDiscreteHeights).TrueDuctHeight = .DiscreteSizeList(I).TrueDuctHeight
                End If
            Next

            'First, sort on increasing widths
            If .NumDiscreteWidths > 0 Then
                ' SortList is sized to the count with index 0 unused. The count is passed to the
                ' sort so only elements 1 to N take part.
                ReDim SortList(.NumDiscreteWidths)

                For W = 1 To .NumDiscreteWidths
                    SortList(W) = .DiscreteWidthList(W).TrueDuctWidth
                Next
                ' sortingDone is set to ascending before each sort call.
                sortingDone = sortEnum.sortAscending
                Sort_Double_Array(SortList, .NumDiscreteWidths, sortingDone)

                For W = 1 To .NumDiscreteWidths
                    ' Width entries built above carry only a width, so writing sorted values back
                    ' by position loses nothing. TrueDiameter is set equal to the width.
                    .DiscreteWidthList(W).TrueDuctWidth = SortList(W)
                    .DiscreteWidthList(W).TrueDiameter = SortList(W)
                Next
            End If

            If .NumDiscreteHeights > 0 Then
                ReDim SortList(.NumDiscreteHeights)

                For H = 1 To .NumDiscreteHeights
                    SortList(H) = .DiscreteHeightList(H).TrueDuctHeight
                Next
                sortingDone = sortEnum.sortAscending
                ' Heights are sorted the same way as widths, into a freshly sized SortList.
                Sort_Double_Array(SortList, .NumDiscreteHeights, sortingDone)

                For H = 1 To .NumDiscreteHeights
                    .DiscreteHeightList(H).TrueDuctHeight = SortList(H)
                    ' TrueDiameter of each height entry is likewise set to the sorted height
                    ' value.
                    .DiscreteHeightList(H).TrueDiameter = SortList(H)
                Next
            End If
        End With

    End Sub

End Module
