' Writes the column-header captions for check valve junction model-data parameters into a
' C1FlexGridClassic grid, driven by a numeric parameter code. The single method appends one or
' more header columns after the column index it is given. For each column it increments GridCol,
' writes a two-line caption into the current row at that column, and then calls
' SetGridColAlignment for that column. Because GridCol is ByRef, the caller gets back the last
' column filled and can pass it straight into the next call. Successive calls therefore lay out
' headers left to right with no gaps.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class CheckValve

    ''' <summary>
    ''' GridCol must hold the index of the last column already used. Each case pre-increments
    ''' GridCol before writing, so the first new header lands one column to the right. ParamNum is
    ''' only read, never changed. LocalGrid is the grid whose current row receives the captions. A
    ''' code that adds no columns returns GridCol exactly as it came in.
    ''' </summary>
    Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)

        ' In EXE_Mode, any failing statement is skipped and the next one runs, so one bad cell
        ' write does not stop the remaining headers. GridCol is still incremented by the skipped
        ' case's other lines. Outside EXE_Mode, an error propagates to the caller at the first
        ' failing statement.
        If EXE_Mode = True Then On Error Resume Next

        ' The .Col and .Text inside this block act on LocalGrid. Setting .Text in the Classic grid
        ' writes to the cell at the current Row and Col. Row is never set here, so the caller must
        ' position the grid on the header row before calling.
        With LocalGrid
            ' Codes with no matching Case, and the listed codes whose Case has no body, fall
            ' through without touching the grid or GridCol. Each code's column count is fixed by
            ' the number of increments in its case.
            Select Case ParamNum
                ' Adds two columns, a value caption and its units caption. For example, GridCol
                ' entering as 4 writes columns 5 and 6 and returns 6.
                Case 106 'Restricted Area
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Restricted" & vbCrLf & "Area"
                    ' Every caption is followed by this call for the same column. Only the second
                    ' argument varies between cases: RightBottom, LeftBottom or CenterBottom. The
                    ' column, 1 and CenterTop arguments are passed the same way throughout.
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' This units column passes LeftBottom, while the value column before it passes
                    ' RightBottom.
                    .Text = "Restricted" & vbCrLf & "Area Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds one column, so GridCol advances by exactly one.
                Case 123 'Inertia Model
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Inertia" & vbCrLf & "Model"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds five columns, each passing RightBottom, including the units caption. With
                ' GridCol entering as 7, captions go to columns 8 through 12 and GridCol returns
                ' 12.
                Case 135 'Valve Performance Data Type
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Performance" & vbCrLf & "Data Type"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Minimum" & vbCrLf & "Velocity"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' Unlike the units columns in codes 106, 115, 121, 107, 112 and 120, this
                    ' units caption passes RightBottom rather than LeftBottom.
                    .Text = "Valve Minimum" & vbCrLf & "Velocity Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Deceleration" & vbCrLf & "Calculation Interval"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve" & vbCrLf & "Type"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds 25 columns in a fixed order, mostly value and units pairs, followed by
                ' angle and orientation captions. With GridCol entering as 10, the captions fill
                ' columns 11 through 35 and GridCol returns 35. Inserting or removing a caption
                ' here shifts every later header for this code by one column.
                Case 139 'Swing Check Data
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Distance to" & vbCrLf & "Disk CG"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Distance to" & vbCrLf & "Disk CG Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Swing Check" & vbCrLf & "Disk Area"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Swing Check" & vbCrLf & "Disk Area Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Swing Check" & vbCrLf & "Disk Weight"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Swing Check" & vbCrLf & "Disk Weight Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Disk" & vbCrLf & "Inertia"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Disk" & vbCrLf & "Inertia Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' The caption "Mass (Swing)" marks this column as the swing variant. The units
                    ' caption after it is worded the same as the one under code 141, so only the
                    ' column position tells them apart.
                    .Text = "Displaced Fluid" & vbCrLf & "Mass (Swing)"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Displaced Fluid" & vbCrLf & "Mass Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' The counterweight captions form three value and units pairs, then a single
                    ' lever angle caption, which adds seven columns in a row.
                    .Text = "Counterweight Swing Check" & vbCrLf & "Distance to CG"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Counterweight Swing Check" & vbCrLf & "Distance to CG Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Counterweight Swing Check" & vbCrLf & "Total Weight"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Counterweight Swing Check" & vbCrLf & "Total Weight Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Counterweight Swing Check" & vbCrLf & "Total Inertia"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Counterweight Swing Check" & vbCrLf & "Total Inertia Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Counterweight Swing Check" & vbCrLf & "Lever Angle"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Swing Check" & vbCrLf & "Spring Constant"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Swing Check" & vbCrLf & "Spring Constant Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' This caption and the next are a value and units pair like the others, so the
                    ' units column sits immediately to the right.
                    .Text = "Valve Closed" & vbCrLf & "Spring Torgue"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Closed " & vbCrLf & "Spring Torgue Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Open" & vbCrLf & "Angle"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Closed" & vbCrLf & "Angle"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' The orientation caption and the orientation angle caption that follows close
                    ' this code's columns. Code 141 ends with the same two captions.
                    .Text = "Valve" & vbCrLf & "Orientation"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Orientation" & vbCrLf & "Angle"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds one column whose caption names position as theta.
                Case 151 'Valve Loss Vs. Theta Data
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Loss" & vbCrLf & "vs. Position (theta)"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds 14 columns in value and units pairs, ending with the orientation and
                ' orientation angle captions. With GridCol entering as 20, the captions fill
                ' columns 21 through 34 and GridCol returns 34.
                Case 141 'Translating Check Valve
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Max Travel" & vbCrLf & "Length"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Max Travel" & vbCrLf & "Length Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Translating Check" & vbCrLf & "Disk Area"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Translating Check" & vbCrLf & "Disk Area Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Translating Check" & vbCrLf & "Disk Weight"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Translating Check" & vbCrLf & "Disk Weight Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' "Mass (Translating)" distinguishes this column from the swing variant under
                    ' code 139. The units caption after it repeats the same text.
                    .Text = "Displaced Fluid" & vbCrLf & "Mass (Translating)"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Displaced Fluid" & vbCrLf & "Mass Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Translating Check" & vbCrLf & "Spring Constant"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Translating Check" & vbCrLf & "Spring Constant Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' These captions and the two after them use the word force, where code 139
                    ' uses torque wording for the same position in its layout.
                    .Text = "Valve Closed" & vbCrLf & "Spring Force"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Closed " & vbCrLf & "Spring Force Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve" & vbCrLf & "Orientation"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Orientation" & vbCrLf & "Angle"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds one column whose caption names position as length. It pairs with code 151,
                ' which uses theta.
                Case 152 'Valve Loss Vs. Length data
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Loss" & vbCrLf & "vs. Position (length)"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' A single column that passes LeftBottom.
                Case 102 'Loss model
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Model"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' A single column that passes RightBottom.
                Case 103 'Loss value
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Value"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Codes 113 and 114 write one-line captions with no vbCrLf, each into a single
                ' column.
                Case 113 'FD
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "FD"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 114 'FL
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "FL"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds two columns. The first caption is one line and the units caption is two
                ' lines, with the units column passing LeftBottom.
                Case 115 'Eff D (Control Valve Diameter)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Diam."
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Diam." & vbCrLf & "Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds two columns: reference density, then its units caption with LeftBottom.
                Case 121 'Check Valve Density Data
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds four columns: independent value, its units, dependent value, then its
                ' units. With GridCol entering as 3, the captions fill columns 4 through 7 and
                ' GridCol returns 7.
                Case 104 'Valve Loss Data
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Independent" & vbCrLf & "Variable"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Ind. Variable" & vbCrLf & "Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dependent" & vbCrLf & "Variable"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' In this last column the alignment call comes before the caption text, while
                    ' every other column writes the text first.
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    .Text = "Dep. Variable" & vbCrLf & "Units"
                ' Adds five columns, labelled constant a through e, with no units columns. GridCol
                ' advances by five.
                Case 105 'Loss Constants
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant a"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant b"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant c"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant d"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant e"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds two columns: a one-line base area caption and its two-line units caption,
                ' the units column passing LeftBottom.
                Case 107 'Areas
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbCrLf & "Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds two columns: the reopening pressure value, then its units with LeftBottom.
                Case 112 'Reopening Delta Pressure
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reopening Delta" & vbCrLf & "Pressure"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reopening Delta" & vbCrLf & "Pressure Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' A single column passing CenterBottom, which only this code and code 122 use.
                Case 108 'Sizing level
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' A single column passing LeftBottom. No units column follows it.
                Case 111 'CostIDAndUnits
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Codes 118 and 119 each add one column, one for the opening case and one for the
                ' closing case.
                Case 118 'Jct Opening Transient Exists
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Opening Transient" & vbCrLf & "Data Exists"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 119 'Jct Closing transient exists
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Closing Transient" & vbCrLf & "Data Exists"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds one column for the absolute transient data caption.
                Case 116 'Jct Transient Time is absolute or seconds from Valve Opening/Closing
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Absolute" & vbCrLf & "Transient Data"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds one column for the transient special condition caption.
                Case 117 'TransientSpecialCondition
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Transient" & vbCrLf & "Special Condition"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' Adds two columns: the closure velocity value, then its units with LeftBottom.
                Case 120 'Closure Velocity
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Closure" & vbCrLf & "Velocity"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Closure" & vbCrLf & "Velocity Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' A single column passing CenterBottom.
                Case 122 'Allow Open In Transient
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Allow Open" & vbCrLf & "In Trans."
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                ' This code and every case after it down to 140 match but have empty bodies. They
                ' write nothing and leave GridCol unchanged, just like an unlisted code.
                Case 109 'Entrance Length / InitialElevation
                Case 110 'Solve Flag
                Case 124 'InstallDate
                Case 125 'JctFractionOfSPLOper
                Case 126 'OrganizationID
                Case 127 'DateItemAddedToSystem
                Case 128 'LastMaintenanceDate
                Case 129 'EstimatedLife
                Case 130 'RefurbishmentDate
                Case 131 'NextRefurbishmentDate
                Case 132 'Condition
                Case 133 'ManufactureDate
                Case 134 'ReplacementDate
                ' Codes 136, 137, 138 and 140 also have empty bodies. Code 139 is handled above,
                ' so it is not part of this empty group.
                Case 136 'Vapor Valve Model
                Case 137 'Vapor Valve Data
                Case 138 'Stem Friction Torque
                Case 140 'Delete potentiometer data

            End Select
        End With

    End Sub
End Class
