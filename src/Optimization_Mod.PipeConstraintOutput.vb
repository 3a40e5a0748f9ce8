' Builds the pipe constraint results grid after automated sizing and reports violated constraints.
' The display routine picks the pipes to list through the caller's row-to-pipe map. It gives each
' used constraint set a block of adjacent columns and evaluates every pipe against every parameter
' in those blocks. It then fills, sizes and colours the grid, and posts one message per violated
' cell. Grid work is skipped in BatchMode, but the messages are still raised. The second routine
' uses the shared NumDiscreteDesignVariables and DesignVariablePointer to test whether a design
' variable value lies within 0.01% of a discrete size, width or height, and to report the
' neighbouring discrete values.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Color

Partial Module Optimization_Mod

    ''' <summary>
    ''' Highest design variable number that can be checked against discrete lists; any larger number
    ''' is reported as not discrete without a lookup.
    ''' </summary>
    Private NumDiscreteDesignVariables As Integer
    ''' <summary>
    ''' Indexed by design variable number. The absolute value is the pipe index; for rectangular
    ''' ducts a positive entry means the width and a negative entry means the height.
    ''' </summary>
    Private DesignVariablePointer() As Integer


    '************************************************************************************************
    'Description:  This sub-routine creates the pipe constraint output grid
    '
    '************************************************************************************************
    Friend Sub DispPipeConstraintOutput(ByRef PipeIndexFromRow() As Integer)

        ' Header arrays are indexed by grid column; element 0 holds the caption of the pipe
        ' column.
        Dim strHeader(), strHeader2(), strUsed, strActive, strViolated As String
        Dim ConstraintSetNum As Integer
        Dim ConstraintNum As Integer
        Dim ConstraintStatus As Integer
        Dim ConstraintIndex As Integer
        Dim NumValidPipe As Integer
        Dim NumConstraints As Integer
        Dim ConstraintType As Integer
        Dim ConstraintValue As Double
        Dim ConstraintInputDisplay As Double
        Dim BackColor As Color
        ' Holds the first grid column of each constraint set, indexed by set number, or -1 when
        ' the set gets no columns.
        Dim ConstraintSetRow() As Integer
        Dim ColPosition As Integer
        Dim WidthRowHead As Integer
        Dim RowPosition As Long
        Dim RowData As String
        Dim MinValue As Double
        Dim MaxValue As Double
        Dim DisplayInput As Boolean = False
        Dim Closed As Boolean
        ' 1-based list of pipe indices to display, in table order; position n becomes grid row n.
        Dim ValidPipeIndex() As Integer
        Dim TablePosition As Integer
        Dim DontShowConstraintSet As Integer
        ' Parallel to ValidPipeIndex; True when the pipe is closed and was admitted only because
        ' one of its sets has a parameter valid for closed pipes.
        Dim PipeClosed() As Boolean
        Dim RowPipeNumber() As Integer
        ' RowHead holds the tab-separated cell text for columns 1..NumConstraints, and RowHead2
        ' holds the pipe label for column 0; the two are joined just before the grid is filled.
        Dim RowHead() As String
        Dim RowHead2() As String
        ' Both arrays are indexed (row, column) from 1; status -1 with value -1E30 marks a cell
        ' where no constraint applies.
        Dim ConstraintOutValue(,) As Double
        Dim ConstraintOutStatus(,) As Integer
        Dim k As Integer

        Dim lngStatus As Integer
        Dim ConstraintInputModelUnit As String
        Dim PipeNumber As Integer
        Dim ConstraintMinMeasure As Double
        Dim ConstraintMaxMeasure As Double
        ' These map each grid column back to its constraint set and its parameter within that set,
        ' so the message loop can rebuild the constraint details.
        Dim ConstraintSetNumOfPipe() As Integer
        Dim ConstraintNumOfPipe() As Integer
        Dim PipeConstraintIndex As Integer
        Dim ConstraintStartStatus As Integer
        Dim DisplayInputUnitType As Integer

        ' In EXE_Mode, runtime errors are ignored and execution continues with the next statement.
        If EXE_Mode Then On Error Resume Next
        ' Without automated sizing the grid is left exactly as it was.
        If Not IsAutomatedSizingUsedAny() Then Exit Sub

        ' A value of 1 gives a constraint set columns only when at least one listed pipe uses it.
        DontShowConstraintSet = 1

        FORMOutput.GRD_PipeConstraints.Visible = False
        ' With no constraint sets, the grid is reduced to a single cell so results from an earlier
        ' run do not stay visible.
        If PipeConstraints.NumConstraintSets = 0 Then
            If Not BatchMode Then
                With FORMOutput.GRD_PipeConstraints
                    .Clear()
                    .Rows = 1 'Set number of rows in grid to 1 to clear all previous data
                    .Cols = 1 'Set number of columns in grid to 1 to clear all previous data
                End With
            End If
            Exit Sub
        End If

        'We need to count the number of pipes that will be shown in output
        NumValidPipe = 0
        ' Sized for the worst case and trimmed once the real count is known.
        ReDim ValidPipeIndex(MaxPipeIndex)
        ReDim PipeClosed(MaxPipeIndex)
        For TablePosition = 1 To MaxPipeIndex
            ' Pipes are read through PipeIndexFromRow, not by TablePosition directly, so the order
            ' and membership follow the caller's table.
            PipeNumber = PipeIndexFromRow(TablePosition) 'Needed to add this because there were invalid pipe numbers when condensing pipes
            With PipeObj(PipeNumber)
                ' An open pipe (empty PipeClosedBy) that is shown and has constraints is always
                ' listed.
                If .ShowInOutput And String.IsNullOrEmpty(.PipeClosedBy) And .NumConstraints > 0 Then
                    NumValidPipe += 1
                    ValidPipeIndex(NumValidPipe) = PipeNumber
                    PipeClosed(NumValidPipe) = False
                ' A closed pipe is listed only if one of its named constraint sets contains a
                ' parameter that ConstraintValidClosed accepts.
                ElseIf .ShowInOutput And .NumConstraints > 0 Then
                    Closed = False
                    'Check if have closed output - need to pipes that have closed values
                    For ConstraintNum = 1 To .NumConstraints
                        ' A result of 0 or less means no set has that name, and the name is
                        ' skipped.
                        ConstraintSetNum = PipeConstraints.GetConstraintSetIndex(.ConstraintName(ConstraintNum))
                        If ConstraintSetNum > 0 Then
                            For k = 1 To PipeConstraints.ConstraintSet(ConstraintSetNum).NumConstraintParams
                                If PipeConstraints.ConstraintValidClosed(PipeConstraints.ConstraintSet(ConstraintSetNum)(k)) Then
                                    Closed = True
                                    Exit For
                                End If
                            Next
                            If Closed Then
                                NumValidPipe += 1
                                ValidPipeIndex(NumValidPipe) = PipeNumber
                                PipeClosed(NumValidPipe) = True
                                ' Stops at the first qualifying set so the pipe is added only
                                ' once.
                                Exit For
                            End If
                        End If
                    Next
                End If
            End With

        Next

        'We need to count the number of columns that will be shown in output
        NumConstraints = 0
        ReDim ConstraintSetRow(PipeConstraints.NumConstraintSets)

        ' Columns are handed out in set order. Example: sets with 2, 1 and 3 parameters where set
        ' 2 is unused give set 1 columns 1-2, set 2 the value -1, set 3 columns 3-5, and
        ' NumConstraints 5.
        For ConstraintSetNum = 1 To PipeConstraints.NumConstraintSets
            If DontShowConstraintSet = 0 Then
                ConstraintSetRow(ConstraintSetNum) = NumConstraints + 1 ' We are filling out all constraint sets whether they are used or not
                NumConstraints = NumConstraints + PipeConstraints.ConstraintSet(ConstraintSetNum).NumConstraintParams
            Else
                Closed = False
                With PipeConstraints.ConstraintSet(ConstraintSetNum)
                    For TablePosition = 1 To NumValidPipe
                        PipeNumber = ValidPipeIndex(TablePosition)
                        ' A positive index means this pipe carries the set; Closed is reused here
                        ' as a found flag.
                        ConstraintIndex = PipeObj(PipeNumber).GetConstraintIndexForPipe(.SetName)
                        If ConstraintIndex > 0 Then
                            Closed = True
                            Exit For
                        End If
                    Next
                    If Closed Then
                        ConstraintSetRow(ConstraintSetNum) = NumConstraints + 1
                        NumConstraints = NumConstraints + .NumConstraintParams
                    Else
                        ConstraintSetRow(ConstraintSetNum) = -1
                    End If
                End With
            End If
        Next

        ' If no pipe or no column survives, the grid is cleared as in the no-sets case.
        If NumValidPipe = 0 Or NumConstraints = 0 Then   'display blank grid
            If Not BatchMode Then
                With FORMOutput.GRD_PipeConstraints
                    .Clear()
                    .Rows = 1 'Set number of rows in grid to 1 to clear all previous data
                    .Cols = 1 'Set number of columns in grid to 1 to clear all previous data
                End With
            End If
            Exit Sub
        End If

        ' Preserve keeps entries 1..NumValidPipe collected above.
        ReDim Preserve ValidPipeIndex(NumValidPipe)
        ReDim Preserve PipeClosed(NumValidPipe)
        ReDim RowPipeNumber(NumValidPipe)
        ReDim RowHead2(NumValidPipe)
        ReDim RowHead(NumValidPipe)
        'Create the array to save the constraint values and status to 
        ReDim ConstraintOutValue(NumValidPipe, NumConstraints)
        ReDim ConstraintOutStatus(NumValidPipe, NumConstraints)
        ReDim ConstraintSetNumOfPipe(NumConstraints)
        ReDim ConstraintNumOfPipe(NumConstraints)

        ' These localised status words are used only on the DisplayInput path.
        strUsed = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Used", "", "", "", "", "", "")
        strActive = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Active", "", "", "", "", "", "")
        strViolated = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Violated", "", "", "", "", "", "")

        'Fill Headers
        With PipeConstraints
            ReDim strHeader(NumConstraints)
            ReDim strHeader2(NumConstraints)

            ' The English caption is used when OutputLanguage is 0.
            If LanguageObj.OutputLanguage > 0 Then
                strHeader(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
            Else
                strHeader(0) = "Pipe"
            End If

            'Initialize header array
            For ConstraintSetNum = 1 To PipeConstraints.NumConstraintSets
                If ConstraintSetRow(ConstraintSetNum) > 0 Then
                    With PipeConstraints.ConstraintSet(ConstraintSetNum)
                        For k = 1 To .NumConstraintParams
                            ' The column is the set's first column plus the parameter offset; for
                            ' k = 1 it is the set's own first column.
                            ColPosition = ConstraintSetRow(ConstraintSetNum) + k - 1
                            RowData = PipeConstraints.ConstraintTypeName(.ConstraintIndex(k))
                            RowData = LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, RowData, "", "", "", "", "", "")

                            ' The sign of this default-property value picks the header form:
                            ' negative shows "> value", positive shows "< value", zero shows the
                            ' plain value. The header then shows the type name, the bound with its
                            ' unit, and the set name in brackets.
                            lngStatus = PipeConstraints(.ConstraintIndex(k))
                            If lngStatus < 0 Then
                                RowData = RowData & vbNewLine & "> " & .ConstraintValue(k) & " " & GetCustomDisplayUnit(.ConstraintUnitType(k), .ConstraintUnits(k))
                            ElseIf lngStatus > 0 Then
                                RowData = RowData & vbNewLine & "< " & .ConstraintValue(k) & " " & GetCustomDisplayUnit(.ConstraintUnitType(k), .ConstraintUnits(k))
                            Else
                                RowData = RowData & vbNewLine & .ConstraintValue(k) & " " & GetCustomDisplayUnit(.ConstraintUnitType(k), .ConstraintUnits(k))
                            End If
                            RowData = RowData & vbNewLine & "[" & .SetName & "]"

                            strHeader(ColPosition) = RowData
                            ' Records the reverse mapping used when building the violation
                            ' messages.
                            ConstraintSetNumOfPipe(ColPosition) = ConstraintSetNum
                            ConstraintNumOfPipe(ColPosition) = k
                        Next
                    End With
                End If
            Next
        End With

        'Fill Headers
        If Not BatchMode Then
            For TablePosition = 1 To NumValidPipe
                ' Each row starts as NumConstraints tabs, so text for column c can be inserted
                ' right after the c-th tab. With 3 columns, text for column 2 lands between the
                ' second and third tab.
                RowHead(TablePosition) = New String(ControlChars.Tab, NumConstraints)
                PipeNumber = ValidPipeIndex(TablePosition)
                ' The row label uses the pipe's Number property, which can differ from its index.
                RowPipeNumber(TablePosition) = PipeObj(PipeNumber).Number
                RowData = Format(RowPipeNumber(TablePosition), "###0")
                ' Closed pipes get the workspace closed-pipe symbol in front of their number.
                If PipeObj(PipeNumber).SpecialCondition = ePipeSpecialCondition.closed Then RowData = WorkspacePref.ClosedPipeSymbol.ToString.Trim & RowData
                RowHead2(TablePosition) = RowData
            Next
        End If

        'Fill Values
        With PipeConstraints
            For ConstraintSetNum = 1 To .NumConstraintSets
                If ConstraintSetRow(ConstraintSetNum) > 0 Then
                    ' Every listed pipe gets a status and value in each column of this set,
                    ' including the not-applicable marker, so later loops can scan all cells.
                    With .ConstraintSet(ConstraintSetNum)
                        For TablePosition = 1 To NumValidPipe
                            PipeNumber = ValidPipeIndex(TablePosition)
                            PipeConstraintIndex = PipeObj(PipeNumber).GetConstraintIndexForPipe(.SetName)
                            If PipeConstraintIndex > 0 Then 'have valid constraint number in pipe
                                For k = 1 To .NumConstraintParams 'This is cycling thru the different constraints in a set - can have multiple max/min types in a set
                                    ColPosition = ConstraintSetRow(ConstraintSetNum) + k - 1
                                    ' For pipes admitted as closed, only parameters valid for
                                    ' closed pipes are evaluated; the others get the
                                    ' not-applicable marker.
                                    If (Not PipeClosed(TablePosition)) Or _
                                            PipeConstraints.ConstraintValidClosed(.ConstraintIndex(k)) Then
                                        ConstraintType = PipeConstraints.ConstraintType(.ConstraintIndex(k))
                                        If DisplayInput Then
                                            ConstraintValue = GetConstraintInputValue(ConstraintType, .ConstraintValue(k), .ConstraintUnits(k))
                                            ConstraintInputModelUnit = "None"
                                            DisplayInputUnitType = -1
                                        Else
                                            ConstraintValue = .ConstraintValue(k)
                                            ConstraintInputModelUnit = .ConstraintUnits(k)
                                            DisplayInputUnitType = PipeConstraints.ConstraintUnitType(.ConstraintIndex(k))
                                        End If
                                        ' CalcConstraintValue_Arrow returns the value to show in
                                        ' ConstraintInputDisplay and the outcome in
                                        ' ConstraintStatus through its ByRef arguments.
                                        CalcConstraintValue_Arrow(ConstraintType, PipeNumber, ConstraintValue, .ConstraintUnits(k), DisplayInput, DisplayInputUnitType, ConstraintInputModelUnit, ConstraintInputDisplay, ConstraintStatus, False, True)

                                        ' At optimise level 5, the pipe's stored status for this
                                        ' set and parameter supplies a starting status; otherwise
                                        ' none is used.
                                        If OptimizationData.OptimizeLevel = 5 Then
                                            ConstraintStartStatus = PipeObj(PipeNumber).ContinousConstraintStatus(PipeConstraintIndex, k)
                                        Else
                                            ConstraintStartStatus = 0
                                        End If

                                        'Save the starting and end status and values
                                        If ConstraintStatus > 0 Then
                                            ConstraintOutStatus(TablePosition, ColPosition) = ConstraintStatus
                                        ElseIf ConstraintStartStatus > 0 Then
                                            ConstraintOutStatus(TablePosition, ColPosition) = ePipeStatus.passedconstraint
                                        Else
                                            ConstraintOutStatus(TablePosition, ColPosition) = 0
                                        End If

                                        ' Status 0 is shown as Used, 1 as Active, and any other
                                        ' value as Violated.
                                        If DisplayInput Then
                                            If ConstraintStatus = 0 Then
                                                RowData = strUsed
                                            ElseIf ConstraintStatus = 1 Then
                                                RowData = strActive
                                            Else
                                                RowData = strViolated
                                            End If

                                            ' The word is placed just after the ColPosition-th tab
                                            ' of the row string.
                                            RowHead(TablePosition) = InsertString(RowHead(TablePosition), RowData, GetPosOfNthCharacter(RowHead(TablePosition), vbTab, ColPosition) + 1)
                                        Else
                                            ConstraintOutValue(TablePosition, ColPosition) = ConstraintInputDisplay
                                        End If
                                    Else
                                        ConstraintOutStatus(TablePosition, ColPosition) = -1
                                        ' The -1E30 value keeps the cell out of number formatting
                                        ' below, and the -1 status keeps it uncoloured.
                                        ConstraintOutValue(TablePosition, ColPosition) = -1.0E+30
                                    End If
                                Next

                            Else 'this pipe does not contain this constraint set
                                For k = 1 To .NumConstraintParams
                                    ColPosition = ConstraintSetRow(ConstraintSetNum) + k - 1
                                    ConstraintOutStatus(TablePosition, ColPosition) = -1
                                    ConstraintOutValue(TablePosition, ColPosition) = -1.0E+30
                                Next
                            End If
                        Next
                        Dim FindArray() As Double
                        If Not DisplayInput Then
                            For k = 1 To .NumConstraintParams
                                ' Each parameter column is gathered into its own array so its
                                ' range can be measured across all listed pipes.
                                ReDim FindArray(NumValidPipe)
                                ColPosition = ConstraintSetRow(ConstraintSetNum) + k - 1
                                For TablePosition = 1 To NumValidPipe
                                    FindArray(TablePosition) = ConstraintOutValue(TablePosition, ColPosition)
                                Next
                                ' The returned MinValue and MaxValue feed FormattedNumber, so all
                                ' numbers in one column are formatted on the same scale.
                                Call Find_MaxMin_AbsoluteValues_In_Array(FindArray, NumValidPipe, MinValue, MaxValue)

                                For TablePosition = 1 To NumValidPipe
                                    ' Only values above the threshold from
                                    ' GetSpecialOutputFlags(0, True) are written; other cells stay
                                    ' empty.
                                    If FindArray(TablePosition) > GetSpecialOutputFlags(0, True) Then
                                        RowData = FormattedNumber(FindArray(TablePosition), MinValue, MaxValue, OutputData.Digits)
                                        RowHead(TablePosition) = InsertString(RowHead(TablePosition), RowData, GetPosOfNthCharacter(RowHead(TablePosition), vbTab, ColPosition) + 1)
                                    End If
                                Next

                            Next
                        End If
                    End With
                End If
            Next
        End With
        ' Nothing on the form is touched in BatchMode; the arrays are still used for the messages
        ' below.
        If Not BatchMode Then
            With FORMOutput.GRD_PipeConstraints
                .Visible = False
                .Clear()
                .Tag = FORMOutput.GridTagPipeConstraints
                .Dock = DockStyle.Fill

                .InitRENVEVIAGrid(FORMOutput.Name, True)

                ' There is one header row and one header column in addition to the data.
                .Rows = NumValidPipe + 1
                .Cols = NumConstraints + 1

                'Fill the headers in the grid
                For TablePosition = 1 To NumValidPipe
                    ' The pipe label goes in front of the tab-separated values, and the combined
                    ' string is written across the row's cells 0..Cols-1.
                    RowHead(TablePosition) = RowHead2(TablePosition) & RowHead(TablePosition)
                    .Cell(CellPropertySettings.flexcpText, TablePosition, 0, TablePosition, .Cols - 1) = RowHead(TablePosition)
                    .InitCellDataStructForRow(TablePosition)
                    ' RowData keeps the pipe index so the grid row can be traced back to its pipe.
                    .RowData(TablePosition) = ValidPipeIndex(TablePosition)
                Next

                For ColPosition = 0 To NumConstraints
                    .Col = ColPosition
                    .Row = 0
                    SetGridColAlignment(FORMOutput.GRD_PipeConstraints, TextAlignEnum.CenterBottom, ColPosition, 1, TextAlignEnum.CenterCenter)
                    .Text = strHeader(ColPosition)

                    If ColPosition = 0 Then
                        ' The pipe column copies its width from GRD_PipeOutput so both grids line
                        ' up.
                        WidthRowHead = FORMOutput.GRD_PipeOutput.ColWidth(0)
                        .ColWidth(ColPosition) = WidthRowHead
                    Else
                        .AutoSizeCol(ColPosition, 10)
                    End If
                Next

                'Color grid
                For TablePosition = 1 To NumValidPipe

                    For ColPosition = 1 To NumConstraints
                        ' Only positive statuses are coloured: 1 yellow, 2 red and 3 cyan.
                        If ConstraintOutStatus(TablePosition, ColPosition) > 0 Then

                            Select Case ConstraintOutStatus(TablePosition, ColPosition)
                                Case 1
                                    BackColor = Yellow
                                Case 2
                                    BackColor = Red
                                Case 3
                                    BackColor = Cyan
                            End Select
                            SetGridCellColor(FORMOutput.GRD_PipeConstraints, BackColor, TablePosition, ColPosition)
                        End If
                    Next

                Next

            End With

        End If

        'Save the appropriate values and constraints and give warning message
        RowPosition = 0

        ' This scan runs in batch mode too, and each cell with status 2 yields one message.
        For TablePosition = 1 To NumValidPipe
            For ColPosition = 1 To NumConstraints
                If ConstraintOutStatus(TablePosition, ColPosition) = 2 Then
                    'Need to send alarm
                    Dim MessageData As New List(Of String)
                    ' The message fields are the pipe number and the constraint type name, then,
                    ' when not on the DisplayInput path, the computed value and the bound with its
                    ' unit.
                    MessageData.Add(ToSTR(RowPipeNumber(TablePosition)))
                    With PipeConstraints.ConstraintSet(ConstraintSetNumOfPipe(ColPosition))
                        MessageData.Add(PipeConstraints.ConstraintTypeName(.ConstraintIndex(ConstraintNumOfPipe(ColPosition))))
                        If Not DisplayInput Then
                            ConstraintMinMeasure = ConstraintOutValue(TablePosition, ColPosition)
                            ' Passing the value as its own minimum and maximum formats it on its
                            ' own, independent of the column scale.
                            MessageData.Add(FormattedNumber(ConstraintMinMeasure, ConstraintMinMeasure, ConstraintMinMeasure, OutputData.Digits))
                            ConstraintMaxMeasure = .ConstraintValue(ConstraintNumOfPipe(ColPosition))
                            MessageData.Add(FormattedNumber(ConstraintMaxMeasure, ConstraintMaxMeasure, ConstraintMaxMeasure, OutputData.Digits) & " " & GetCustomDisplayUnit(.ConstraintUnitType(ConstraintNumOfPipe(ColPosition)), .ConstraintUnits(ConstraintNumOfPipe(ColPosition))))
                        End If
                    End With
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeDesignReqViolated, MessageData, RowPipeNumber(TablePosition), False)

                End If
            Next
        Next

        If Not BatchMode Then
            With FORMOutput.GRD_PipeConstraints
                ' Clears the current cell and scrolls back to the first data cell.
                .Row = -1
                .Col = -1
                .TopRow = 1
                .LeftCol = 1
            End With
        End If

    End Sub

    '************************************************************************************************
    'Description:  Check if there is a input value for the design variable that's also in the discrete table
    '
    'Parameters:
    '
    'CheckDV - design variable number
    '
    '************************************************************************************************
    Private Sub DesignVariableValueDiscreteCheck(ByVal CheckDV As Long, ByVal DVValue As Double, ByRef IsDiscrete As Boolean, ByRef NextHigherDiscreteValue As Double, ByRef NextLowerDiscreteValue As Double)

        Dim ii As Integer
        Dim PipeNum As Integer
        Dim TempDV As Single
        Dim UpperDVBound As Single
        Dim LowerDVBound As Single
        Dim PipeSizeRangeNum As Integer

        If EXE_Mode Then On Error Resume Next

        ' -1 means no neighbour was found; NextHigherDiscreteValue also uses it to tell whether a
        ' higher value is already recorded.
        NextHigherDiscreteValue = -1
        NextLowerDiscreteValue = -1

        'Find pipe with given design variable number
        If CheckDV > NumDiscreteDesignVariables Then
            ' Design variables above the discrete count are treated as continuous.
            IsDiscrete = False
            Exit Sub
        End If

        ' The tolerance is ±0.01%. For example, a discrete value of 2.0 accepts 1.9998 through
        ' 2.0002, so 2.0001 counts as discrete.
        UpperDVBound = 1.0001!
        LowerDVBound = 0.9999!

        ' The pointer's sign marks width or height, so the absolute value is taken to get the
        ' pipe.
        PipeNum = System.Math.Abs(DesignVariablePointer(CheckDV))
        ' The pipe's size range is found by name and supplies the discrete lists.
        PipeSizeRangeNum = GetPipeSizeRangeNumber(PipeObj(PipeNum).PipeSizeRangeName)

        IsDiscrete = False
        With PipeSizeRange(PipeSizeRangeNum)
            ' Only ranges with DiameterVariation 0 are checked; otherwise IsDiscrete stays False
            ' and both neighbours stay -1.
            If .DiameterVariation = 0 Then
                If Not .Geometry = eGeometry.ductrectangular Then
                    ' The lower value becomes the last entry seen below DVValue and the higher
                    ' value the first entry above it, and the loop stops at a match. With an
                    ' ascending list 1, 2, 3 and DVValue 2.5, the results are lower 2 and higher
                    ' 3. With DVValue 2.0001, the loop matches at 2, gives lower 2 and leaves
                    ' higher at -1.
                    For ii = 1 To PipeSizeRange(PipeSizeRangeNum).NumDiscreteSizes
                        TempDV = PipeSizeRange(PipeSizeRangeNum).DiscreteSizeList(ii).TrueDiameter
                        If DVValue > TempDV Then
                            NextLowerDiscreteValue = TempDV
                        End If
                        If DVValue < TempDV And NextHigherDiscreteValue < 0 Then
                            NextHigherDiscreteValue = TempDV
                        End If

                        If DVValue <= UpperDVBound * TempDV And DVValue >= LowerDVBound * TempDV Then
                            IsDiscrete = True
                            Exit For
                        End If
                    Next
                Else
                    ' A positive pointer selects the width list; a negative one selects the height
                    ' list.
                    If DesignVariablePointer(CheckDV) > 0 Then
                        'dv is the rectangular duct width
                        'check the discrete rectangular duct width
                        For ii = 1 To PipeSizeRange(PipeSizeRangeNum).NumDiscreteWidths
                            ' Widths use the same lower, higher and tolerance rules as the
                            ' diameter search.
                            TempDV = PipeSizeRange(PipeSizeRangeNum).DiscreteWidthList(ii).TrueDuctWidth
                            If DVValue > TempDV Then
                                NextLowerDiscreteValue = TempDV
                            End If
                            If DVValue < TempDV And NextHigherDiscreteValue < 0 Then
                                NextHigherDiscreteValue = TempDV
                            End If
                            If DVValue <= UpperDVBound * TempDV And DVValue >= LowerDVBound * TempDV Then
                                IsDiscrete = True
                                Exit For
                            End If
                        Next
                    ElseIf DesignVariablePointer(CheckDV) < 0 Then
                        'this is the rectangular duct height
                        'check the discrete rectangular duct height
                        For ii = 1 To PipeSizeRange(PipeSizeRangeNum).NumDiscreteHeights
                            ' Heights use the same lower, higher and tolerance rules as the
                            ' diameter search.
                            TempDV = PipeSizeRange(PipeSizeRangeNum).DiscreteHeightList(ii).TrueDuctHeight
                            If DVValue > TempDV Then
                                NextLowerDiscreteValue = TempDV
                            End If
                            If DVValue < TempDV And NextHigherDiscreteValue < 0 Then
                                NextHigherDiscreteValue = TempDV
                            End If
                            If DVValue <= UpperDVBound * TempDV And DVValue >= LowerDVBound * TempDV Then
                                IsDiscrete = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End With

    End Sub

End Module
