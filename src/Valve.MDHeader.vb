' Writes column header captions into a classic FlexGrid for valve parameters chosen by numeric
' parameter code, and finds where a code sits in this class's list of selected parameters.
' LoadJctTypeMDHeader is called once per code and carries a running column counter by reference.
' Each recognised code moves the counter forward by one to five columns, writing a caption and
' alignment into each new column. MDParamIndex reads mvarMDParameters and mvarNumMDParameters, so
' both must already hold the selected codes and their count before it is called.
Imports C1.Win.C1FlexGrid

Partial Friend Class Valve

    ''' <summary>
    ''' Number of valid entries in mvarMDParameters. MDParamIndex uses it as the upper bound of its
    ''' search, so array slots above this count are never examined.
    ''' </summary>
    Private mvarNumMDParameters As Integer
    ''' <summary>
    ''' Parameter codes in the order they were selected, read from index 1 upward. MDParamIndex
    ''' never reads slot 0, so positions it returns start at 1.
    ''' </summary>
    Private mvarMDParameters() As Integer

#Region "MD Code"

    ''' <summary>
    ''' Adds the header columns for one parameter code, starting at the column after GridCol. On
    ''' return GridCol holds the last column written, so the caller can pass the same variable to
    ''' the next call. For example, GridCol = 4 with ParamNum = 107 writes "Exit Pressure" in column
    ''' 5 and its units caption in column 6, then returns with GridCol = 6. A code with no matching
    ''' Case writes nothing and leaves GridCol unchanged. ParamNum is passed ByRef but is only read.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)

        ' In EXE_Mode, a runtime error skips to the next statement instead of reaching the caller.
        ' GridCol is still advanced even if a caption or alignment call fails, so later columns
        ' keep their positions. Outside EXE_Mode, errors propagate normally.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        ' .Text writes to the cell at the grid's current Row and the Col set here. The caller must
        ' already have selected the header row, because this method never sets .Row.
        With LocalGrid

            Select Case ParamNum
                ' Single centred column. Most other single value columns are right-aligned at the
                ' bottom.
                Case 106
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbCrLf & "Valve"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Value column plus units column: the counter moves by two, with the value
                ' right-aligned and the units left-aligned. Codes 108, 109, 129, 133 and 110
                ' follow the same layout.
                Case 107
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbCrLf & "Pressure"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbCrLf & "Pressure Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 108
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbCrLf & "Temperature"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbCrLf & "Temperature Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 109
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Case clauses are not in numeric order. Select Case matches by value, so their
                ' order does not change which branch runs.
                Case 102
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Model"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 111
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Source"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 140
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve" & vbCrLf & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Caption reads "3-K Loss Type". The 3-K related codes 134, 135, 136 and 137 each
                ' take one right-aligned column.
                Case 134
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "3-K Loss" & vbCrLf & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 137
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Equivalent" & vbCrLf & "Length Type"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 103
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Factor"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 135
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "2nd Loss" & vbCrLf & "Factor"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 136
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "3rd Loss" & vbCrLf & "Factor"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Alias for the same pattern: each caption gets its own column, always advancing
                ' GridCol before setting .Col so no column is overwritten.
                Case 139
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Adjusted" & vbCrLf & "Equiv. Length"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 138
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Equiv. Length" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Captions for codes 116 through 123 are written only when
                ' ComponentData.ShowTransientFeatures is on. When it is off, no column is consumed
                ' and GridCol is returned unchanged. Any code that fills the matching data columns
                ' has to follow the same flag, or the data will sit under the wrong headers.
                Case 130
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "xT"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 133
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density Units"
                    ' Two-letter captions such as "xT", "FD" and "FL" are shown exactly as
                    ' written. They occupy one right-aligned column each.
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case 126
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Percent" & vbCrLf & "Open"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 125
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Open Pct." & vbCrLf & "Data Exists"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 141
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Characteristic" & vbCrLf & "Source"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 127
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "FD"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 128
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "FL"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 129
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Diam."
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Diam." & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Four columns, advancing GridCol by four: independent value, its units, dependent
                ' value and its units. Unlike the other units columns in this method, both units
                ' columns here are right-aligned.
                Case 104
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Independent" & vbCrLf & "Variable"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Ind. Variable" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dependent" & vbCrLf & "Variable"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dep. Variable" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Five consecutive columns, a through e, advancing GridCol by five. All five are
                ' right-aligned.
                Case 105
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant a"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant b"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant c"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant d"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant e"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 132
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reduced Port Config"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Value-and-units pair. The value is right-aligned and the units left-aligned,
                ' matching the other paired codes.
                Case 110
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 116
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First Transient" & vbCrLf & "Data Exists"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 117
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second Transient" & vbCrLf & "Data Exists"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 122
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First" & vbCrLf & "Event"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 123
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second" & vbCrLf & "Event"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 118
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Absolute" & vbCrLf & "Transient Data"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 119
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Special Condition"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 120
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Repeat" & vbCrLf & "Transient"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case 121
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Start"
                        CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                ' Centred like code 106. Codes 113, 115 and 142 that follow use left alignment for
                ' their single columns.
                Case 112
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 113
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Design" & vbCrLf & "Requirements"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 115
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 142
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "Gas Vent Enabled"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Both the value and the units column of this pair are left-aligned, unlike the
                ' earlier pairs whose value column is right-aligned. Code 144 does the same.
                Case 143
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "Gas CdA"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "Gas CdA Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 144
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "External Gas Temperature"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain External" & vbCrLf & "Gas Temperature Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    ' If new parameter is added , then just add here in sequence

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Linear search returning the 1-based position of Param in mvarMDParameters, or 0 when it is
    ''' absent. With entries 1 to 3 holding 102, 107 and 129, Param = 107 returns 2 and Param = 140
    ''' returns 0. If a code appears more than once, the first position is returned.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        'get the index of the MD Parameter

        If GlobalDeclarations.EXE_Mode Then
            ' Suppresses runtime errors in EXE_Mode. Any failure inside the loop lets the function
            ' return whatever index has been set so far, which is 0 if no match was recorded.
            On Error Resume Next
        End If

        Dim i As Integer
        ' 0 serves as the not-found value because real positions start at 1. Callers can test the
        ' result against 0.
        MDParamIndex = 0
        ' When mvarNumMDParameters is 0 or negative, the loop body never runs and the function
        ' returns 0.
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                MDParamIndex = i
                ' Leaving at the first match is what makes duplicates resolve to their earliest
                ' position. It also avoids scanning the rest of the list.
                Exit For
            End If
        Next i

    End Function

#End Region

End Class
