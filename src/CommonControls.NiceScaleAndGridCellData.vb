' Computes rounded axis bounds and tick spacing for a numeric range. Module helpers also work on
' C1FlexGridClassic grids, tree views, forms and control positions. NiceScale keeps its inputs and
' results in fields, and the constructor and both setters rerun Calculate, which calls NiceNum
' twice, so the getters return values from the latest inputs. The grid helpers read the
' RENVEVIAGrid.RENVEVIACellDataStruct held in a cell's flexcpData, change one member and write the
' whole record back to the same cell, so all of them share one record per cell. Most helpers
' swallow exceptions: setters then fail silently and getters return their type's default value.
Imports System.Drawing.Design
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports Northwoods.Go
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Imports System.Windows.Forms.DataVisualization.Charting

Imports Northwoods.Go.Tree
Imports C1.Win.C1Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports System.Numerics
Imports System.Net.NetworkInformation
Imports System.IO.Compression
Imports DevExpress.Utils.Extensions

Partial Module CommonControls


    Public Class NiceScale
        ''' <summary>
        ''' MinPoint and MaxPoint hold the raw data bounds. MaxNumTicks is kept as a Double and
        ''' becomes the divisor MaxNumTicks - 1 in Calculate, so it must be above 1 for the tick
        ''' size to be finite.
        ''' </summary>
        Private MinPoint, MaxPoint, MaxNumTicks As Double

        ''' <summary>
        ''' Holds the Double returned by NiceNum, or its ceiling. Because the field is typed Object,
        ''' the divisions and multiplications in Calculate and the Double return of GetTickSpacing
        ''' go through late-bound conversion.
        ''' </summary>
        Private TickInterval As Object

        ''' <summary>
        ''' Range is the data span rounded up by NiceNum. NiceMin and NiceMax are the data bounds
        ''' pushed outward onto whole multiples of TickInterval.
        ''' </summary>
        Private Range, NiceMin, NiceMax As Double
        Private ForceInteger As Boolean
        ''' <summary>
        ''' Instantiates a new instance of the NiceScale class.
        ''' </summary>
        ''' <param name="min">The minimum data point on the scale</param>
        ''' <param name="max">The maximum data point on the scale</param>
        ''' <param name="ForceIntegerIn">If true, then the tickinterval is forced to integer values</param>
        ''' <param name="MaxNumTicksIn">the maximum number of ticks to display.  Must be an integer, and this number only results from odd settings
        ''' like Range/3 = 8.  Result might be iitneresting </param>

        Public Sub New(ByVal min As Double, ByVal max As Double, Optional ByVal MaxNumTicksIn As Integer = 10, Optional ByVal ForceIntegerIn As Boolean = False)
            MaxNumTicks = 8 'default value

            ' Equal bounds would give a zero span and Log10(0) in NiceNum, so max is raised by one
            ' to keep the span positive. For min = max = 5 with the default ten ticks, max becomes
            ' 6, Range is 1, the tick is 0.1 and the axis runs from 5 to 6.
            If min = max Then
                max += 1
            End If

            MinPoint = min
            MaxPoint = max

            ' The optional argument defaults to 10, so a caller that passes no count gets the span
            ' split into 9 gaps.
            MaxNumTicks = MaxNumTicksIn
            ForceInteger = ForceIntegerIn
            Calculate()
        End Sub

        ''' <summary>
        ''' Calculate and update values for tick spacing and nice
        ''' minimum and maximum data points on the axis.
        ''' </summary>
        Private Sub Calculate()
            ' The raw span is first rounded up to 1, 2, 5 or 10 times a power of ten. The tick is
            ' that span split into MaxNumTicks - 1 gaps and rounded to the nearest such value. For
            ' 0 to 97 with ten ticks, the span 97 becomes 100, 100/9 = 11.1 rounds to 10, and the
            ' bounds become 0 and 100.
            Range = NiceNum(MaxPoint - MinPoint, False)
            If ForceInteger Then

                ' Ceiling lifts a fractional tick to a whole number. For a span of 5 with ten
                ' ticks, 5/9 = 0.56 rounds to 0.5, and Ceiling then lifts it to 1.
                TickInterval = Math.Ceiling(NiceNum(Range / (MaxNumTicks - 1), True))
            Else
                TickInterval = NiceNum(Range / (MaxNumTicks - 1), True)
            End If
            ' Floor and Ceiling move each bound outward to the nearest tick multiple. With
            ' MinPoint -3 and a tick of 10, Floor(-0.3) is -1, so NiceMin is -10.
            NiceMin = Math.Floor(MinPoint / TickInterval) * TickInterval
            NiceMax = Math.Ceiling(MaxPoint / TickInterval) * TickInterval
        End Sub

        ''' <summary>
        ''' Returns a "nice" number approximately equal to range Rounds
        ''' the number if round = true Takes the ceiling if round = false.
        ''' </summary>
        ''' <param name="Range">the data range</param>
        ''' <param name="MustBeRound">whether to round the result</param>
        ''' <returns>a "nice" number to be used for the data range</returns>
        Private Function NiceNum(ByVal Range As Double, ByVal MustBeRound As Boolean) As Double
            Dim exponent As Double '' exponent of range
            Dim fraction As Double '' fractional part of range
            Dim niceFraction As Double '' nice, rounded fraction
            Dim TempNiceNum As Double

            ' Splits Range into a fraction between 1 and 10 times 10 to the exponent. Range must
            ' be positive, because Log10 of zero or of a negative number gives no finite exponent.
            exponent = Math.Floor(Math.Log10(Range))
            fraction = Range / Math.Pow(10, exponent)

            ' Rounding mode picks the nearest nice fraction, using cut-offs of 1.5, 3 and 7, so
            ' 2.9 becomes 2 and 7.2 becomes 10.
            If MustBeRound Then
                If (fraction < 1.5) Then
                    niceFraction = 1
                ElseIf (fraction < 3) Then
                    niceFraction = 2
                ElseIf (fraction < 7) Then
                    niceFraction = 5
                Else
                    niceFraction = 10
                End If
            Else
                ' Ceiling mode picks the smallest nice fraction that is not below the value, so
                ' 2.9 becomes 5 and exactly 2 stays 2. The result is therefore never smaller than
                ' the Range passed in.
                If fraction <= 1 Then
                    niceFraction = 1
                ElseIf (fraction <= 2) Then
                    niceFraction = 2
                ElseIf (fraction <= 5) Then
                    niceFraction = 5
                Else
                    niceFraction = 10
                End If
            End If
            ' Scales the chosen fraction back up; for example, a fraction of 10 at exponent 1
            ' gives 100.
            TempNiceNum = niceFraction * Math.Pow(10, exponent)
            Return TempNiceNum
        End Function

        ''' <summary>
        ''' Sets the minimum and maximum data points for the axis.
        ''' </summary>
        ''' <param name="minPoint">the minimum data point on the axis</param>
        ''' <param name="maxPoint">the maximum data point on the axis</param>
        Public Sub SetMinMaxPoints(ByVal minPoint As Double, ByVal maxPoint As Double)
            ' Unlike the constructor, this setter stores equal points unchanged, so callers must
            ' pass distinct values to keep the span positive.
            Me.MinPoint = minPoint
            Me.MaxPoint = maxPoint
            Calculate()
        End Sub

        ''' <summary>
        ''' Sets maximum number of tick marks we're comfortable with
        ''' </summary>
        ''' <param name="maxTicks">the maximum number of tick marks for the axis</param>
        Public Sub SetMaxTicks(ByVal maxTicks As Double)
            ' Takes a Double, so a fractional count goes straight into the MaxNumTicks - 1
            ' divisor.
            MaxNumTicks = maxTicks
            Calculate()
        End Sub

        ''' <summary>
        ''' Returns the tick spacing based on the min/max data points
        ''' </summary>
        ''' <returns>the tick spacing</returns>
        Public Function GetTickSpacing() As Double
            ' Returns the value cached by the last Calculate, converting the Object field back to
            ' Double.
            Return TickInterval
        End Function

        '----------------------------------------------------------------------------- 
        ' Returns the nice minimum value on the axis
        ' returns the nice minimum value on the axis
        Public Function GetNiceMin() As Double
            ' Cached by Calculate: a multiple of the tick spacing, found by flooring the minimum
            ' point onto that spacing.
            Return NiceMin
        End Function

        '-----------------------------------------------------------------------------
        ' Returns the nice maximum axis value
        ' returns the nice maximum value on the axis
        Public Function GetNiceMax() As Double
            ' Cached by Calculate: a multiple of the tick spacing, found by ceiling the maximum
            ' point onto that spacing.
            Return NiceMax
        End Function

    End Class

    ''' <summary>
    ''' For RENVEVIAGrid instances, the alignment is stored inside each cell's data record. Any
    ''' other grid only has cell (0, col) centred, and cellalignment is not used on that path.
    ''' </summary>
    Friend Sub SetGridColAlignment(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellalignment As C1.Win.C1FlexGrid.TextAlignEnum, ByVal col As Integer, Optional SkipTopNumRows As Integer = 1, Optional FixedHeaderAlignment As C1.Win.C1FlexGrid.TextAlignEnum = -1)
        Dim i As Integer
        Dim tempcellstructtop As RENVEVIAGrid.RENVEVIACellDataStruct
        Dim tempcellstruct As RENVEVIAGrid.RENVEVIACellDataStruct

        ' Any exception ends the work silently, so rows already processed before the failure keep
        ' their new alignment.
        Try
            If TypeOf SourceGrid Is RENVEVIAGrid Then
                With SourceGrid
                    ' FixedHeaderAlignment defaults to -1, which leaves the header rows untouched.
                    ' A value of 0 or more is written to rows 0 through SkipTopNumRows - 1.
                    If FixedHeaderAlignment >= 0 Then


                        For i = 0 To SkipTopNumRows - 1
                            tempcellstructtop = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, i, col)
                            tempcellstructtop.Alignment = FixedHeaderAlignment
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, i, col) = tempcellstructtop
                        Next

                    End If

                    ' Data rows start right after the skipped rows. With the default
                    ' SkipTopNumRows of 1, rows 1 through the last row get cellalignment.
                    For i = SkipTopNumRows To .Rows - 1
                        tempcellstruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, i, col)
                        tempcellstruct.Alignment = cellalignment
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, i, col) = tempcellstruct
                    Next
                End With
            Else
                SourceGrid.Cell(CellPropertySettings.flexcpAlignment, 0, col, 0, col) = AlignmentSettings.flexAlignCenterCenter
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads the cell's record from flexcpData, replaces only CellDataString and stores the whole
    ''' record back. The other members, such as alignment, font flags and numbers, are kept as they
    ''' were.
    ''' </summary>
    Friend Sub SetGridCellDataString(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal cellDataString As String, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.CellDataString = cellDataString
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' If reading the cell throws, the function ends without a Return, so it yields Nothing, the
    ''' String default.
    ''' </summary>
    Friend Function GetGridCellDataString(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As String
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                Return tempCellStruct.CellDataString
            End With

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Follows the same read-change-write steps as SetGridCellDataString, touching only
    ''' CellDataInteger.
    ''' </summary>
    Friend Sub SetGridCellDataInteger(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal cellDataInteger As Integer, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.CellDataInteger = cellDataInteger
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On an exception this returns 0, the Integer default, which callers cannot tell apart from a
    ''' stored 0.
    ''' </summary>
    Friend Function GetGridCellDataInteger(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As Integer
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                Return tempCellStruct.CellDataInteger
            End With

        Catch ex As Exception

        End Try
    End Function

    Friend Sub SetGridCellDataSingle(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal cellDataSingle As Single, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.CellDataSingle = cellDataSingle
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On an exception this returns 0, the Single default.
    ''' </summary>
    Friend Function GetGridCellDataSingle(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As Single
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                Return tempCellStruct.CellDataSingle
            End With

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' The checked state is kept in the data record, not in any grid checkbox property, so it can
    ''' only be read back through GetGridRadioButtonState.
    ''' </summary>
    Friend Sub SetGridRadioButtonState(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal RadioButtonState As C1.Win.C1FlexGrid.Classic.CellCheckedSettings, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.RadioButtonState = RadioButtonState
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' On an exception this returns the CellCheckedSettings value whose underlying number is 0.
    ''' </summary>
    Friend Function GetGridRadioButtonState(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As C1.Win.C1FlexGrid.Classic.CellCheckedSettings
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                Return tempCellStruct.RadioButtonState
            End With

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Font flags live in the data record. Each single-cell setter changes one flag and leaves the
    ''' rest of the record intact.
    ''' </summary>
    Friend Sub SetGridCellBold(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellBold As Boolean, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.FontBold = cellBold
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Walks the inclusive rectangle from row1..row2 and col1..col2, changing nothing if row1 &gt;
    ''' row2 or col1 &gt; col2. Each cell goes through its own handler, so one failing cell does not
    ''' stop the others.
    ''' </summary>
    Friend Sub SetGridCellBold(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellBold As Boolean, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        Dim row As Integer, col As Integer

        For row = row1 To row2
            For col = col1 To col2
                SetGridCellBold(SourceGrid, cellBold, row, col)
            Next
        Next
    End Sub

    Friend Sub SetGridCellItalic(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellItalic As Boolean, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.FontItalic = cellItalic
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Walks the same inclusive rectangle as the bold overload, one handled cell at a time.
    ''' </summary>
    Friend Sub SetGridCellItalic(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellItalic As Boolean, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        Dim row As Integer, col As Integer

        For row = row1 To row2
            For col = col1 To col2
                SetGridCellItalic(SourceGrid, cellItalic, row, col)
            Next
        Next
    End Sub

    Friend Sub SetGridCellUnderline(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellUnderline As Boolean, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.FontUnderline = cellUnderline
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Walks the same inclusive rectangle as the bold overload, one handled cell at a time.
    ''' </summary>
    Friend Sub SetGridCellUnderline(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellUnderline As Boolean, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        Dim row As Integer, col As Integer

        For row = row1 To row2
            For col = col1 To col2
                SetGridCellUnderline(SourceGrid, cellUnderline, row, col)
            Next
        Next
    End Sub


    Friend Sub SetGridCellStrikeout(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellStrikeout As Boolean, ByVal row As Integer, ByVal col As Integer)
        Dim tempCellStruct As RENVEVIAGrid.RENVEVIACellDataStruct

        Try
            With SourceGrid
                tempCellStruct = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col)
                tempCellStruct.FontStrikeout = cellStrikeout
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, row, col) = tempCellStruct
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Walks the same inclusive rectangle as the bold overload, one handled cell at a time.
    ''' </summary>
    Friend Sub SetGridCellStrikeout(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellStrikeout As Boolean, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        Dim row As Integer, col As Integer

        For row = row1 To row2
            For col = col1 To col2
                SetGridCellStrikeout(SourceGrid, cellStrikeout, row, col)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Prints each cell's style name, or "Is Nothing", for a non-classic C1FlexGrid, then each
    ''' entry of the Styles collection by index. Debug.Print only writes in builds with DEBUG
    ''' defined, and there is no handler, so grid errors reach the caller.
    ''' </summary>
    Friend Sub dbgPrintGridStyleNames(ByRef SourceGrid As C1.Win.C1FlexGrid.C1FlexGrid)

        Dim row As Integer, col As Integer
        Dim sourcecellstyle As C1.Win.C1FlexGrid.CellStyle
        Dim tempstr As String

        With SourceGrid
            Debug.Print("Start of Styles")
            For row = 0 To .Rows.Count - 1
                For col = 0 To .Cols.Count - 1
                    sourcecellstyle = SourceGrid.GetCellStyle(row, col)
                    If Not sourcecellstyle Is Nothing Then
                        tempstr = "(" & row.ToString & "," & col.ToString & ") Name=" & sourcecellstyle.Name
                    Else
                        tempstr = "(" & row.ToString & "," & col.ToString & ") Is Nothing"
                    End If

                    Debug.Print(tempstr)
                Next
            Next
            Debug.Print("Styles Defined")
            For row = 0 To .Styles.Count - 1
                tempstr = "Style Name (" & row.ToString & ") =" & .Styles(row).Name
                Debug.Print(tempstr)
            Next
            Debug.Print("End of Styles")
        End With
    End Sub

    Friend Sub ClearGridGeneralized(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByVal NumTopRowsToSkip As Integer = 0,
                                    Optional WhereOnGrid As C1.Win.C1FlexGrid.Classic.ClearWhereSettings = C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable,
                                    Optional WhatOnGrid As C1.Win.C1FlexGrid.Classic.ClearWhatSettings = C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)
        'ok- so this function is to be called when you are loading or redoing data in a grid and you have header rows at the top of the grid that need to be skipped.
        'u tested and the effect of this.  i am pretty sure this would have worked no matter what setting for the WhatOnGrid setting, but tested it on (flexClearEverything)
        'and it worked too.
        With SourceGrid

            ' When header rows must be kept, only the text of rows NumTopRowsToSkip through the
            ' last row and columns 1 through the last column is blanked. Column 0, cell
            ' formatting, WhereOnGrid and WhatOnGrid play no part on this path.
            If NumTopRowsToSkip > 0 Then

                .Cell(CellPropertySettings.flexcpText, NumTopRowsToSkip, 1, .Rows - 1, .Cols - 1) = ""

            Else
                ' With no rows to skip, the grid's own Clear runs with the given area and content
                ' settings. By default this clears text in the scrollable area.
                SourceGrid.Clear(WhereOnGrid, WhatOnGrid)

            End If

        End With

    End Sub

    ''' <summary>
    ''' Adds the node under ParentNode when one is given. Otherwise it goes under the first node
    ''' anywhere in the tree whose Name matches ParentKey, or at the root when ParentKey is empty.
    ''' The new node's Name and Tag are both NodeKey, so later calls can find it by key.
    ''' </summary>
    Friend Function AddNodeToTreeView(ByVal LocalTreeView As Windows.Forms.TreeView, ByVal ParentKey As String, ByVal NodeKey As String, ByVal NodeText As String, Optional ByVal NodeImageIndex As Integer = -1, Optional ByVal ParentNode As TreeNode = Nothing) As TreeNode
        Dim TempNode As TreeNode
        Dim TempNodeArray() As TreeNode

        ' A Nothing ParentKey makes .Length throw, and the handler then lets the function return
        ' Nothing.
        Try
            If ParentNode Is Nothing Then
                If ParentKey.Length > 0 Then

                    ' Passing True makes Find search all descendants. Only the first match is
                    ' used, so with duplicate keys the child goes under whichever match comes
                    ' first.
                    TempNodeArray = LocalTreeView.Nodes.Find(ParentKey, True)

                    ' If no node has that key, TempNode stays Nothing, and the function returns
                    ' Nothing without adding anything.
                    If TempNodeArray.Length > 0 Then

                        If Not TempNodeArray(0) Is Nothing Then
                            ' An index of -1, the default, keeps the tree's default image. Any
                            ' other index is used for both the selected and unselected states.
                            If NodeImageIndex > -1 Then
                                TempNode = TempNodeArray(0).Nodes.Add(NodeKey, NodeText, NodeImageIndex)
                                TempNode.Tag = NodeKey
                                TempNode.ImageIndex = NodeImageIndex
                                TempNode.SelectedImageIndex = NodeImageIndex
                            Else
                                TempNode = TempNodeArray(0).Nodes.Add(NodeKey, NodeText)
                                TempNode.Tag = NodeKey
                            End If
                        End If

                    End If
                Else
                    TempNode = LocalTreeView.Nodes.Add(NodeKey, NodeText)

                    If Not TempNode Is Nothing Then
                        If NodeImageIndex > -1 Then
                            TempNode.Tag = NodeKey
                            TempNode.ImageIndex = NodeImageIndex
                            TempNode.SelectedImageIndex = NodeImageIndex
                        Else
                            TempNode.Tag = NodeKey
                        End If
                    End If
                End If
            Else
                If NodeImageIndex > -1 Then
                    TempNode = ParentNode.Nodes.Add(NodeKey, NodeText, NodeImageIndex)
                    TempNode.Tag = NodeKey
                    TempNode.ImageIndex = NodeImageIndex
                    TempNode.SelectedImageIndex = NodeImageIndex
                Else
                    TempNode = ParentNode.Nodes.Add(NodeKey, NodeText)
                    TempNode.Tag = NodeKey
                End If
            End If

            Return TempNode

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Sizes the client area to end ExtraBottomSpace pixels below BottomMostControl, keeping the
    ''' width. For Top 200, Height 30 and the default 10, the client height becomes 240. Top is
    ''' measured in the control's parent, so the result fits the form only when the control sits
    ''' directly on it.
    ''' </summary>
    Friend Sub SetFormHeight(ByRef LocalForm As System.Windows.Forms.Form, ByRef BottomMostControl As System.Windows.Forms.Control, Optional ByVal ExtraBottomSpace As Integer = 10)

        Dim TotalHeight As Integer = LocalForm.ClientSize.Height
        Dim TotalWidth As Integer = LocalForm.ClientSize.Width

        TotalHeight = BottomMostControl.Top + BottomMostControl.Height + ExtraBottomSpace

        LocalForm.ClientSize = New Point(TotalWidth, TotalHeight)

    End Sub

    ''' <summary>
    ''' Captures the client size before toggling the control box and reapplies it afterwards, so the
    ''' client area keeps its dimensions while the window frame changes.
    ''' </summary>
    Friend Sub AddOrRemoveControlBox(sourceForm As Form, AddToForm As Boolean)

        Dim TotalHeight As Integer = sourceForm.ClientSize.Height
        Dim TotalWidth As Integer = sourceForm.ClientSize.Width

        sourceForm.ControlBox = AddToForm

        sourceForm.ClientSize = New Point(TotalWidth, TotalHeight)
    End Sub

    ''' <summary>
    ''' Walks up the Parent chain recursively and returns the Name of the first enclosing Form. It
    ''' returns "None" if the chain ends without a form or anything throws. Only parents are
    ''' checked, so a Form passed in is not reported itself.
    ''' </summary>
    Friend Function GetGridParentFormName(ByRef LocalObject As System.Windows.Forms.Control) As String

        Try
            If LocalObject.Parent Is Nothing Then
                Return "None"
            ElseIf (TypeOf LocalObject.Parent Is Windows.Forms.Form) Then
                Return LocalObject.Parent.Name
            Else
                Return GetGridParentFormName(LocalObject.Parent)
            End If
        Catch ex As Exception
            Return "None"
        End Try

    End Function

    ''' <summary>
    ''' Does the same recursive walk as GetGridParentFormName but returns the form object, or
    ''' Nothing.
    ''' </summary>
    Friend Function GetParentForm(ByRef LocalObject As System.Windows.Forms.Control) As System.Windows.Forms.Form

        Try
            If LocalObject.Parent Is Nothing Then
                Return Nothing
            ElseIf (TypeOf LocalObject.Parent Is Windows.Forms.Form) Then
                Return LocalObject.Parent
            Else
                Return GetParentForm(LocalObject.Parent)
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns True at the first row whose CheckCol text converts to a number above the threshold
    ''' from GetSpecialOutputFlags(0, True). Rows start at 1, so row 0 is skipped, and empty cells
    ''' are ignored. There is no handler, so non-numeric text makes CDbl throw to the caller.
    ''' </summary>
    Friend Function DoesGridColumnHaveSomeData(LocalGrid As C1FlexGridClassic, CheckCol As Long, Optional MatchCol As Long = -1) As Boolean

        DoesGridColumnHaveSomeData = False

        With LocalGrid
            For ctr As Long = 1 To .Rows - 1
                ' A MatchCol of -1 checks every row. Any other value only counts rows whose
                ' MatchCol cell has text.
                If MatchCol = -1 Then
                    If Not String.IsNullOrEmpty(.TextMatrix(CInt(ctr), CInt(CheckCol))) Then
                        If CDbl(.TextMatrix(CInt(ctr), CInt(CheckCol))) > GetSpecialOutputFlags(0, True) Then
                            DoesGridColumnHaveSomeData = True
                            Exit For
                        End If
                    End If
                Else
                    'check the matchcol first
                    If Not String.IsNullOrEmpty(.TextMatrix(CInt(ctr), CInt(MatchCol))) Then
                        If Not String.IsNullOrEmpty(.TextMatrix(CInt(ctr), CInt(CheckCol))) Then
                            If CDbl(.TextMatrix(CInt(ctr), CInt(CheckCol))) > GetSpecialOutputFlags(0, True) Then
                                DoesGridColumnHaveSomeData = True
                                Exit For
                            End If
                        End If
                    End If

                End If

            Next
        End With

    End Function

    ''' <summary>
    ''' Sums the Location of the control and of each ancestor except the topmost, giving its
    ''' position in the top-level container's client area. A button at (10, 5) inside a panel at
    ''' (20, 30) on a form yields (30, 35).
    ''' </summary>
    Friend Function LocationOnClient(ByVal c As Control) As System.Drawing.Point
        ' Make a new Point to maintain a running total of the
        ' control's location on the client area.
        Dim loc As New System.Drawing.Point(0, 0)

        ' Travel up the control hierarchy adding each control's
        ' location.
        Do While Not c.Parent Is Nothing
            loc.Offset(c.Location)
            ' c is passed ByVal, so climbing the chain here does not change the caller's variable.
            c = c.Parent
        Loop

        ' Return the result.
        Return loc
    End Function
    ''' <summary>
    ''' ToList is emptied first, so passing the same list as both arguments leaves it empty.
    ''' </summary>
    Friend Sub CopyListToList(ByRef FromList As List(Of Integer), ByRef ToList As List(Of Integer))
        ToList.Clear()
        For Each local_select As Integer In FromList
            ToList.Add(local_select)
        Next
    End Sub

    ''' <summary>
    ''' Moves the control by Distance pixels in its parent's coordinates, where Up lowers Top and
    ''' Down raises it. A negative Distance moves it the opposite way.
    ''' </summary>
    Friend Sub BumpControl(ByVal Control As Control, ByVal Direction As Windows.Forms.ArrowDirection, ByVal Distance As Integer)


        Select Case Direction
            Case Windows.Forms.ArrowDirection.Right
                With Control
                    .Left += Distance
                End With
            Case Windows.Forms.ArrowDirection.Up
                With Control
                    .Top -= Distance
                End With
            Case Windows.Forms.ArrowDirection.Left
                With Control
                    .Left -= Distance
                End With
            Case Windows.Forms.ArrowDirection.Down
                With Control
                    .Top += Distance
                End With
        End Select
    End Sub


End Module
