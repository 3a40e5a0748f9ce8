' Builds the header row of a pipe parameter grid from a list of numeric parameter codes held by
' the class. Column 0 always receives the pipe title. Each code in mvarMDParameters is then taken
' in list order and mapped by one Select Case to a fixed block of header columns: one to four
' columns for most codes, and up to 28 for code 70. Each written column gets its alignment through
' SetGridColAlignment. The grid widens in fixed steps while headers are written, and at the end
' its column count is cut back to exactly the columns used. Two class flags, ShowEquivalentLengths
' and IsHeatTransferModeled, change how many columns two codes produce, so every later column
' shifts with them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid

Partial Friend Class Pipe_Cls

	''' <summary>
	''' Header titles are written only into row 0, so the grid must already have at least one row
	''' for row 0 to be selected. LocalGrid is declared ByRef but is never reassigned here. Every
	''' effect therefore reaches the caller through the grid's own properties: header text, column
	''' alignments, column count, current cell and scroll position.
	''' </summary>
	Friend Sub LoadMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        ' When EXE_Mode is true, On Error Resume Next skips any failing statement and continues
        ' with the next one, so a failure partway through leaves a partly built header instead of
        ' raising. When EXE_Mode is false, errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        ' Col always holds the index of the last column that received a header, not the next free
        ' one. Every case increments it before selecting and writing, so Col + 1 at the end is the
        ' number of used columns. j serves only as the insulation-layer counter inside code 70.
        Dim j, Col As Integer
        ' BasicTitle is only assigned inside code 70, where it holds the shared first line of each
        ' insulation group's titles.
        Dim BasicTitle As String
        Dim i As Integer
		With LocalGrid
			' Column 0 is reserved for the pipe title and is written before any parameter code is
			' read, so it exists even when the code list is empty.
			Col = 0
			' .Row is only ever set to 0 in this method, so every .Text assignment below lands in
			' the header row. The current cell moves only by changing .Col.
			.Row = 0
			.Col = Col
			.Text = "Pipe"
			' Every alignment call passes the column just written, the literal 1 and
			' TextAlignEnum.CenterTop; only the second argument varies. Across the cases, value
			' columns mostly use RightBottom and unit and text columns mostly use LeftBottom.
			' Columns such as this one, Pipe Defined or the Applied columns use CenterBottom.
			SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
            ' Codes are read from mvarMDParameters at indexes 1 through mvarNumMDParameters, so
            ' the array is used as 1-based and must hold at least that many entries. Header
            ' columns appear in list order, not in the order of the Case labels. If
            ' mvarNumMDParameters is 0 or negative the loop body never runs, and the grid ends
            ' with only column 0.
            For i = 1 To mvarNumMDParameters
                ' The grid grows in steps of 35 instead of sizing up front, because the final
                ' width depends on which codes appear and on the two mode flags. Growth starts
                ' once three or fewer columns remain to the right of Col. For example, with Cols =
                ' 40 it triggers when Col reaches 36, and Cols becomes 75.
                If Col >= .Cols - 4 Then
                    ' The check runs once per code, before that code's columns are written, so the
                    ' free room must already cover the whole block. For example, with Cols = 40
                    ' and Col = 35 no growth happens, and a four-column block still fits in
                    ' columns 36 to 39.
                    .Cols = .Cols + 35
                    ' Re-selects row 0 after the resize, so the following .Text writes stay in the
                    ' header row wherever the resize leaves the current row.
                    .Row = 0
                End If

                ' Each code matches at most one Case. A code with no matching Case writes nothing
                ' and leaves Col unchanged, so it adds no column. A code listed twice writes its
                ' titles twice, into two separate blocks.
                Select Case (mvarMDParameters(i))

                    ' Every column follows the same steps: advance Col, select it, write the
                    ' title, then set the alignment. The order matters because .Text writes into
                    ' whichever column is current, and the alignment call is given the same Col.
                    Case 1
                        Col = Col + 1
                        .Col = Col
                        .Text = "Name"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 10
                        Col = Col + 1
                        .Col = Col
                        .Text = "Pipe" & vbCrLf & "Defined"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 150
                        Col = Col + 1
                        .Col = Col
                        .Text = "Zero-Length" & vbCrLf & "Connector"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 7 is the first of many value-and-units pairs. The right-aligned value
                    ' column comes first and the left-aligned units column follows immediately, so
                    ' the pair always occupies two adjacent columns.
                    Case 7
                        Col = Col + 1
                        .Col = Col
                        .Text = "Length"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Length" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 9 uses the same value-and-units pattern as code 7 and takes two
                    ' columns.
                    Case 9
                        Col = Col + 1
                        .Col = Col
                        .Text = "Hydraulic" & vbCrLf & "Diameter"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Hydraulic" & vbCrLf & "Diam. Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 11 takes three columns: a centred data-set column, then a roughness
                    ' value and roughness units pair.
                    Case 11
                        Col = Col + 1
                        .Col = Col
                        .Text = "Friction" & vbCrLf & "Data Set"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Roughness"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Roughness" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 13
                        ' The column count of code 13 depends on ShowEquivalentLengths: two
                        ' columns when it is True, one otherwise. Every column written for later
                        ' codes therefore sits one position further right in equivalent-length
                        ' mode. For example, if code 13 follows Name at column 1, a following
                        ' Length column lands at 4 when the flag is True and at 3 when it is
                        ' False.
                        If (ShowEquivalentLengths = True) Then
                            Col = Col + 1
                            .Col = Col
                            .Text = "Added Equivalent" & vbCrLf & "Length"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Equivalent" & vbCrLf & "Length Units"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                        Else
                            ' Only the single Losses (K) column is written in this branch; no
                            ' units column accompanies it.
                            Col = Col + 1
                            .Col = Col
                            .Text = "Losses (K)"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        End If

                    ' Codes 53, 54 and 51 each add one right-aligned factor column with no units
                    ' partner.
                    Case 53
                        Col = Col + 1
                        .Col = Col
                        .Text = "Design" & vbCrLf & "Factor"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 54
                        Col = Col + 1
                        .Col = Col
                        .Text = "Design Factor" & vbCrLf & "For Losses"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 51
                        Col = Col + 1
                        .Col = Col
                        .Text = "Design Factor" & vbCrLf & "Heat Transfer"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 104 is a single percentage column, while code 105 below adds a
                    ' scaled-diameter value and its units as a pair.
                    Case 104
                        Col = Col + 1
                        .Col = Col
                        .Text = "Scaling" & vbCrLf & "Factor (%)"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 105
                        Col = Col + 1
                        .Col = Col
                        .Text = "Scaled" & vbCrLf & "Hyd. Diam."
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Scaled Hyd." & vbCrLf & "Diam. Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 12 adds a single right-aligned count column with no units.
                    Case 12
                        Col = Col + 1
                        .Col = Col
                        .Text = "Number" & vbCrLf & "Parallel Pipes"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Codes 121 and 136 add one column each. Code 135 then adds the wavespeed
                    ' value and units as a pair, and code 137 does the same for impedance.
                    Case 121
                        Col = Col + 1
                        .Col = Col
                        .Text = "Partially Full" & vbCrLf & "Initially"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 136
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wavespeed Source"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 135
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wavespeed"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wavespeed" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 137
                        Col = Col + 1
                        .Col = Col
                        .Text = "Impedance"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Impedance" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 28 is another value-and-units pair, taking two columns.
                    Case 28
                        Col = Col + 1
                        .Col = Col
                        .Text = "Initial Flow"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Initial Flow" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 40 uses a single column whose title names both the up and down
                    ' junctions, rather than one column for each.
                    Case 40
                        Col = Col + 1
                        .Col = Col
                        .Text = "Junctions" & vbCrLf & "(Up,Down)"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Codes 8, 4, 5 and 6 each add one right-aligned column with no units partner.
                    Case 8
                        Col = Col + 1
                        .Col = Col
                        .Text = "Geometry"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 4
                        Col = Col + 1
                        .Col = Col
                        .Text = "Material"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 5
                        Col = Col + 1
                        .Col = Col
                        .Text = "Size"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 6
                        Col = Col + 1
                        .Col = Col
                        .Text = "Type"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Thermal boundary is one column. Code 26 below adds ambient temperature as a
                    ' value-and-units pair.
                    Case 25
                        Col = Col + 1
                        .Col = Col
                        .Text = "Thermal" & vbCrLf & "Boundary"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 26
                        Col = Col + 1
                        .Col = Col
                        .Text = "Ambient Temp."
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Ambient Temp." & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 142 is a single left-aligned column, whereas code 141 adds a velocity
                    ' pair. They are separate cases, so either can appear in the list without the
                    ' other.
                    Case 142
                        Col = Col + 1
                        .Col = Col
                        .Text = "Ambient Fluid"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 141
                        Col = Col + 1
                        .Col = Col
                        .Text = "Ambient Fluid" & vbCrLf & "Velocity"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Ambient Fluid" & vbCrLf & "Velocity Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 27 adds a heat flux or rate value followed by its units column.
                    Case 27
                        Col = Col + 1
                        .Col = Col
                        .Text = "Heat Flux/Rate"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Heat Flux/" & vbCrLf & "Rate Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 146 adds one left-aligned type column. Codes 144, 147 and 148 below
                    ' each add a value-and-units pair, so a list containing all four codes adds
                    ' seven columns.
                    Case 146
                        Col = Col + 1
                        .Col = Col
                        .Text = "Heat Trace Type"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 144
                        Col = Col + 1
                        .Col = Col
                        .Text = "Heat Trace Flux"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Heat Trace" & vbCrLf & "Flux Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 147
                        Col = Col + 1
                        .Col = Col
                        .Text = "Trace Power" & vbCrLf & "per Length"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Trace Power" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 148
                        Col = Col + 1
                        .Col = Col
                        .Text = "Trace Turns" & vbCrLf & "per Length"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Trace Turns" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 70
                        ' Code 70 can add up to 28 columns, more than the four-column margin of
                        ' the general check, so it makes its own check and grows by 36. The
                        ' general check has already run, so Col is below Cols - 4 here. For
                        ' example, with Cols = 40 and Col = 10, the test 10 >= 4 holds, Cols
                        ' becomes 76, and the 28 heat-transfer columns land in 11 through 38.
                        If (Col >= .Cols - 36) Then
                            .Cols = .Cols + 36
                            .Row = 0
                        End If
                        ' IsHeatTransferModeled sets the block size: 28 columns when True and 5
                        ' when False. Every later column therefore shifts by 23 positions between
                        ' the two settings. The growth check above runs in both cases.
                        If (IsHeatTransferModeled = True) Then
                            ' The modelled block opens with four columns: a centred geometry
                            ' column, then left-aligned convection, conductivity and thickness
                            ' units columns.
                            Col = Col + 1
                            .Col = Col
                            .Text = "Heat Transfer" & vbCrLf & "Geometry"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Convection" & vbCrLf & "Units"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Conductivity" & vbCrLf & "Units"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Thickness" & vbCrLf & "Units"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                            ' The rest of the block is a series of groups, each led by a centred
                            ' Applied column: internal, pipe wall, three insulation layers, then
                            ' external. The internal group takes three columns.
                            Col = Col + 1
                            .Col = Col
                            .Text = "Internal" & vbCrLf & "Applied"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Internal" & vbCrLf & "Area Ratio"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Internal" & vbCrLf & "Convection Coef."
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                            ' The pipe wall group also takes three columns. It has no units column
                            ' of its own; the only conductivity units column in this block is the
                            ' one written near its start.
                            Col = Col + 1
                            .Col = Col
                            .Text = "Pipe Wall" & vbCrLf & "Applied"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Pipe Wall" & vbCrLf & "Area Ratio"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "Pipe Wall" & vbCrLf & "Conductivity"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                            ' j runs from 3 to 5 only to produce layer numbers: j - 2 gives 1, 2
                            ' and 3, which ToSTR turns into the title prefix. Each pass writes
                            ' five columns, so the loop adds 15 in all. Changing the bounds
                            ' changes both the number of insulation groups and the position of
                            ' every later column.
                            For j = 3 To 5
                                BasicTitle = "Insulation #" & ToSTR(j - 2)
                                Col = Col + 1
                                .Col = Col
                                .Text = BasicTitle & vbCrLf & "Applied"
                                SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
                                Col = Col + 1
                                .Col = Col
                                .Text = BasicTitle & vbCrLf & "Insulation Type"
                                SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                                Col = Col + 1
                                .Col = Col
                                .Text = BasicTitle & vbCrLf & "Area Ratio"
                                SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                                Col = Col + 1
                                .Col = Col
                                .Text = BasicTitle & vbCrLf & "Thickness"
                                SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                                Col = Col + 1
                                .Col = Col
                                .Text = BasicTitle & vbCrLf & "Conductivity"
                                SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                            Next j

                            ' The external group closes the block. Counting 4 opening columns, 3
                            ' internal, 3 pipe wall, 15 insulation and these 3 gives the 28
                            ' columns that the 36-column growth above must cover.
                            Col = Col + 1
                            .Col = Col
                            .Text = "External" & vbCrLf & "Applied"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "External" & vbCrLf & "Area Ratio"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = "External" & vbCrLf & "Convection"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Else
                            ' Without heat transfer the block is five columns: a thickness units
                            ' column followed by a single, fixed Insulation #1 group. Unlike the
                            ' modelled branch, this group has a Data Source column and no Area
                            ' Ratio or Conductivity column, so column positions inside the two
                            ' versions of the block do not line up.
                            Col = Col + 1
                            .Col = Col
                            .Text = "Thickness" & vbCrLf & "Units"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                            BasicTitle = "Insulation #1"
                            Col = Col + 1
                            .Col = Col
                            .Text = BasicTitle & vbCrLf & "Applied"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = BasicTitle & vbCrLf & "Insulation Type"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = BasicTitle & vbCrLf & "Thickness"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                            Col = Col + 1
                            .Col = Col
                            .Text = BasicTitle & vbCrLf & "Data Source"
                            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        End If

                    ' Code 143 writes four columns, the widest fixed block of any code except 70,
                    ' so it is the block the general four-column margin must cover. With Cols =
                    ' 40, Col = 35 passes the check unchanged and the four columns land in 36
                    ' through 39, the last index. Col = 36 would trigger growth first.
                    Case 143
                        Col = Col + 1
                        .Col = Col
                        .Text = "Soil" & vbCrLf & "Conductivity"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Soil" & vbCrLf & "Conductivity Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Buried Pipe" & vbCrLf & "Depth"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Buried Pipe" & vbCrLf & "Depth Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 60 is one left-aligned column, while code 62 below is one right-aligned
                    ' column; neither has a units partner.
                    Case 60
                        Col = Col + 1
                        .Col = Col
                        .Text = "Viscosity" & vbCrLf & "Model"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 62
                        Col = Col + 1
                        .Col = Col
                        .Text = "Viscosity" & vbCrLf & "Data"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 14 adds one fluid column, and codes 15 to 20 below each add a property
                    ' value and its units column. Code 20 appears before 19 in this Select, which
                    ' has no effect on the output, since column order comes only from the code
                    ' list.
                    Case 14
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fluid"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 15
                        Col = Col + 1
                        .Col = Col
                        .Text = "Pressure"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Pressure" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 16
                        Col = Col + 1
                        .Col = Col
                        .Text = "Temperature"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Temperature" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 17
                        Col = Col + 1
                        .Col = Col
                        .Text = "Density"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Density" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 18
                        Col = Col + 1
                        .Col = Col
                        .Text = "Viscosity"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Viscosity" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 20
                        Col = Col + 1
                        .Col = Col
                        .Text = "Bulk Modulus"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Bulk Modulus" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 19
                        Col = Col + 1
                        .Col = Col
                        .Text = "Vapor Pressure"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Vapor Pressure" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Codes 130 and 131 are value-and-units pairs, while codes 132, 134 and 133
                    ' that follow are single right-aligned columns with no units.
                    Case 130
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wall Thickness"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wall Thickness" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 131
                        Col = Col + 1
                        .Col = Col
                        .Text = "Mod. of Elasticity"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Mod. of Elasticity" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                    Case 132
                        Col = Col + 1
                        .Col = Col
                        .Text = "Poisson Ratio"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 134
                        Col = Col + 1
                        .Col = Col
                        .Text = "Restraint" & vbCrLf & "Constant"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                    Case 133
                        Col = Col + 1
                        .Col = Col
                        .Text = "Restraint" & vbCrLf & "Type"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 145 is a value-and-units pair, and code 156 below is a single
                    ' right-aligned column.
                    Case 145
                        Col = Col + 1
                        .Col = Col
                        .Text = "Mod. of Rock/Soil Rigidity"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Mod. of Rock/Soil Rigidity" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 156
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wavespeed" & vbCrLf & "Increase"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Codes 55, 56, 66, 67, 57, 58 and 59 are all value-and-units pairs, so each
                    ' adds exactly two columns.
                    Case 55
                        Col = Col + 1
                        .Col = Col
                        .Text = "Outer Pipe ID"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Outer Pipe ID" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 56
                        Col = Col + 1
                        .Col = Col
                        .Text = "Inner Pipe OD"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Inner Pipe OD" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)


                    Case 66
                        Col = Col + 1
                        .Col = Col
                        .Text = "Duct Width"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Duct Width" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                    Case 67
                        Col = Col + 1
                        .Col = Col
                        .Text = "Duct Height"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Duct Height" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 57
                        Col = Col + 1
                        .Col = Col
                        .Text = "Flow Area"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Flow Area" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 58
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wetted Perim."
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Wetted Perim." & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 59
                        Col = Col + 1
                        .Col = Col
                        .Text = "Coil Diameter"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Coil Diameter" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 3 adds one centred column, aligned like the other flag-style columns.
                    Case 3
                        Col = Col + 1
                        .Col = Col
                        .Text = "Special" & vbCrLf & "Condition"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 139 adds three columns: the pressure value, its units, and a centred
                    ' location column.
                    Case 139
                        Col = Col + 1
                        .Col = Col
                        .Text = "Stagnant Pressure"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Stagnant Pressure" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Stagnant Pressure" & vbCrLf & "Location"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Code 52 is one right-aligned column; codes 2, 41 and 42 below are single
                    ' centred columns.
                    Case 52
                        Col = Col + 1
                        .Col = Col
                        .Text = "Design" & vbCrLf & "Alerts"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 2
                        Col = Col + 1
                        .Col = Col
                        .Text = "Show" & vbCrLf & "Number/Name/Size/Schedule"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 41
                        Col = Col + 1
                        .Col = Col
                        .Text = "Show On" & vbCrLf & "Workspace"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 42
                        Col = Col + 1
                        .Col = Col
                        .Text = "Show In" & vbCrLf & "Output"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Codes 30 to 38 and 110 each add one column. Codes 30, 110 and 34 are
                    ' centred, and the rest are left-aligned.
                    Case 30
                        Col = Col + 1
                        .Col = Col
                        .Text = "Sizing" & vbCrLf & "Level"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 33
                        Col = Col + 1
                        .Col = Col
                        .Text = "Common Size Group"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                    Case 31
                        Col = Col + 1
                        .Col = Col
                        .Text = "Candidate Set"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 32
                        Col = Col + 1
                        .Col = Col
                        .Text = "Design" & vbCrLf & "Requirements"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 110
                        Col = Col + 1
                        .Col = Col
                        .Text = "Zero Cost" & vbCrLf & "If Initial"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 34
                        Col = Col + 1
                        .Col = Col
                        .Text = "Cost Libraries" & vbCrLf & "Used"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 35
                        Col = Col + 1
                        .Col = Col
                        .Text = "Material" & vbCrLf & "Cost Multiplier"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 37
                        Col = Col + 1
                        .Col = Col
                        .Text = "Installation" & vbCrLf & "Cost Multiplier"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 38
                        Col = Col + 1
                        .Col = Col
                        .Text = "Maintenance" & vbCrLf & "Cost Multiplier"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 36
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fittings & Losses" & vbCrLf & "Cost Multiplier"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    ' Codes 101, 102 and 152 each add one left-aligned column.
                    Case 101
                        Col = Col + 1
                        .Col = Col
                        .Text = "Service" & vbCrLf & "Start"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 102
                        Col = Col + 1
                        .Col = Col
                        .Text = "Service" & vbCrLf & "End"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                    Case 152
                        Col = Col + 1
                        .Col = Col
                        .Text = "Number of" & vbCrLf & "Int. Elevations"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)


                    ' Codes 154 and 155 are separate single-column cases, so the units column can
                    ' be present in the list without the show column, and the reverse.
                    Case 154
                        Col = Col + 1
                        .Col = Col
                        .Text = "Show Equiv." & vbCrLf & "Lengths"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                    Case 155
                        Col = Col + 1
                        .Col = Col
                        .Text = "Equiv. Length" & vbCrLf & "Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                    ' Code 157 adds one column. Codes 158, 159 and 160 below each add a
                    ' value-and-units pair in which both columns are left-aligned, unlike most
                    ' other pairs, whose value column is right-aligned.
                    Case 157
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fill/Drain" & vbCrLf & "Initial State"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 158
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fill/Drain Initial" & vbCrLf & "Interface Value"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fill/Drain Initial" & vbCrLf & "Interface Value Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 159
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fill/Drain Initial" & vbCrLf & "Gas Pressure"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fill/Drain Initial" & vbCrLf & "Gas Pressure Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)

                    Case 160
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fill/Drain Initial" & vbCrLf & "Gas Temperature"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                        Col = Col + 1
                        .Col = Col
                        .Text = "Fill/Drain Initial" & vbCrLf & "Gas Temperature Units"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, Col, 1, TextAlignEnum.CenterTop)
                End Select
            Next i

            ' Sets the column count to exactly the columns used. This drops the spare columns left
            ' by growth and also any columns the grid had beyond Col before the call. For example,
            ' if growth took Cols to 75 but the last header went to column 41, Cols becomes 42;
            ' with an empty code list it becomes 1.
            .Cols = Col + 1
            ' Leaves the current cell on the Pipe header at row 0, column 0.
            .Row = 0
            .Col = 0
            ' TopRow and LeftCol scroll the view to the top-left corner, so the header is shown
            ' from its first row and first column.
            .TopRow = 0
            .LeftCol = 0
        End With
    End Sub
End Class
