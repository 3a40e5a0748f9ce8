' Rebuilds the design requirements application grid (GRD_DesignReqApplication) for one kind of
' object: pipes, pumps, CVs or junctions. Each kind gets a name column, then one column per
' constraint set. For pipes, each common-size group becomes a collapsible header row with its
' member pipes below it in tag order. A "Not in Group" header then collects every pipe no such
' group placed. For pumps, CVs and junctions, each object returned by FillJctArray is listed in
' turn, and the first dependent design case object in each section gets a merged italic label row
' above it. RowData and the cell data strings "DDC" and "No Pipe" mark which rows are objects,
' headers or placeholders, and the later collapse, checkbox and line-drawing steps read that
' marking back.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraSpreadsheet
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports C1.C1Excel
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars.Docking2010.Customization
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Card.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraPrinting
Imports System.Text.RegularExpressions
Imports DevExpress.Utils
Imports DevExpress.XtraCharts.ViewInfo
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.Office.History
Imports DevExpress.XtraSpreadsheet.Utils
Imports DevExpress.Spreadsheet
Imports DevExpress.Office.Services
Imports DevExpress.Export
Imports DevExpress.XtraPrinting.Native
Imports System.Math
Imports DevExpress.XtraGrid
Imports DevExpress.Office

Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

#Region "OBJECT SELECTION PANEL (LHS) CODE"

    ''' <summary>
    ''' Loads the objects into the Design Requirements Application Grid
    ''' </summary>
    Private Sub LoadObjectsIntoDRApplicationGridAndSelect(ByRef LocalObjectType As constraintTypeEnum)

        ' TotalOfRowIndices and TotalOfPipeTags form a matched pair: one holds tags and the other
        ' pipe indices. They are reloaded and sorted together for each group, so position j in
        ' both arrays always refers to the same pipe.
        Dim TotalOfRowIndices() As Integer
        Dim TotalOfPipeTags() As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Count As Integer
        Dim NumJctsInArray As Integer
        Dim JctIndices() As Integer
        Dim DDCRowIndex As Integer
        Dim PipeTableFlag As Boolean
        Dim AFT_Grid As RENVEVIAGrid
        Dim FirstRow As Integer
        Dim LastRow As Integer
        Dim NotAddedIndex As Integer
        Dim LocPipeIndex As Integer
        Dim NumCenterGroups As Integer
        Dim IsFirstRow As Boolean
        Dim AddedTabs As Boolean
        Dim ctr As Integer
        Dim PipeAdded() As Boolean
        Dim NotInGroupRowIndex As Integer
        Dim RowIndex As Integer
        ' TagArray and IndexArray are sized from MaxPipeIndex when declared. Slot 0 is never
        ' filled, because every loop over them starts at 1.
        Dim TagArray(MaxPipeIndex) As Integer
        Dim IndexArray(MaxPipeIndex) As Integer
        Dim CollapseText As String
        Dim Pump_RENVEVIAGrid As RENVEVIAGrid
        Dim JctInGroup_RENVEVIAGrid As RENVEVIAGrid
        Dim CV_RENVEVIAGrid As RENVEVIAGrid


        ' Every branch clears the same grid, hides it, fills its rows and shows it again. Only the
        ' pipe branch builds outline groups and collapses them.
        Select Case LocalObjectType

            Case constraintTypeEnum.constraintPipes

                'need to sort by tags so the pipes will be in incremental order
                If MaxPipeIndex > 0 Then

                    For i = 1 To MaxPipeIndex

                        ' Pipes are keyed by their displayed number (tag), not by their array
                        ' index. Sorting on the tag lets the "Not in Group" section list pipes the
                        ' way the user numbers them.
                        TagArray(i) = PipeObj(i).Number

                        'also, initializes the pipe index array so the other functions (Sort_Integer_Array) will work
                        IndexArray(i) = i

                    Next i

                    ' IndexArray is passed in alongside TagArray. After the sort, IndexArray(k)
                    ' holds the pipe index whose tag is at sorted position k. For example, pipes 1
                    ' to 3 numbered 30, 10 and 20 sorted ascending give IndexArray 2, 3, 1.
                    CommonSort.Sort_Integer_Array_With_IntegerData(TagArray, IndexArray, MaxPipeIndex, False)

                End If

                ' PipeAdded is indexed by pipe index. It records every pipe already placed under a
                ' common-size group, and the "Not in Group" pass skips any pipe marked here.
                ReDim PipeAdded(MaxPipeIndex)
                ReDim TotalOfPipeTags(MaxPipeIndex)
                ReDim TotalOfRowIndices(MaxPipeIndex)

                'Clear and initialize the grid
                AFT_Grid = GRD_DesignReqApplication

                ' The grid stays hidden while its rows are rebuilt and is only shown again after
                ' sizing, so a partly built grid is never displayed.
                AFT_Grid.Visible = False

                ' Cols and Rows are reset to 1, leaving only the fixed header row 0. Every later
                ' row is appended with AddItem, so DDCRowIndex always equals Rows - 1 after each
                ' append.
                AFT_Grid.Clear()
                AFT_Grid.Cols = 1
                AFT_Grid.Rows = 1

                AFT_Grid.FixedCols = 0
                AFT_Grid.FixedRows = 1
                AFT_Grid.AllowDragging = AllowDraggingEnum.None
                AFT_Grid.MergeCells = MergeSettings.flexMergeFree
                AFT_Grid.AllowSorting = AllowSortingEnum.None
                ' InitRENVEVIAGrid is called after the structural settings above, with the
                ' control's name.
                AFT_Grid.InitRENVEVIAGrid(Me.Name, True)

                'Initiate the Grid as Objects
                FirstRow = 1
                LastRow = MaxPipeIndex
                ReDim JctIndices(MaxPipeIndex)
                FillPipeArray(ObjSelectEnum.ObjSelectAll, JctIndices, NumJctsInArray, True, -1)

                'Load the current Number of rows into the new grid
                DDCRowIndex = 0

                'clear out the "-1" column
                AFT_Grid.Cols = PipeConstraints.NumConstraintSets + 1
                ' Cols was just set to one name column plus one column per constraint set. With 3
                ' sets, Cols is 4 and header cells 0 to 3 are made bold.
                AFT_Grid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, AFT_Grid.Cols - 1) = True

                'start by adding the Sizing Groups
                Dim CGNumGroups As Integer
                ' Only groups of type grouptypeCommonSize produce rows. Pipes that belong only to
                ' other group types are never marked in PipeAdded, so they appear under "Not in
                ' Group".
                CGNumGroups = WkspGroups.NumGroups
                Dim GrpCntr As Integer
                Dim HasLoadedDependentDesignCase As Boolean


                For GrpCntr = 1 To CGNumGroups

                    'this will be used to skip over any subsequent rows that contain a dependent design case pipe
                    HasLoadedDependentDesignCase = True

                    If WkspGroups(GrpCntr).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                        'Add a row for the name of the group
                        AFT_Grid.AddItem("")
                        AFT_Grid.InitCellDataStructForRow(AFT_Grid.Rows - 1)


                        DDCRowIndex = DDCRowIndex + 1
                        ' Records the row of the group header just added.
                        NumCenterGroups = DDCRowIndex

                        ' Group headers are subtotal rows at outline level -1, and their pipe rows
                        ' sit at level 1. This lets the outline bar in column 0 expand and
                        ' collapse a group.
                        AFT_Grid.IsSubtotal(DDCRowIndex) = True
                        AFT_Grid.RowOutlineLevel(DDCRowIndex) = -1

                        AFT_Grid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = "        " & WkspGroups(GrpCntr).GroupName

                        ' A RowData of 0 marks a row that is not a pipe. Pipe rows store their
                        ' pipe index, which starts at 1, so 0 cannot clash with a real pipe. The
                        ' collapse loop below selects rows by this 0.
                        AFT_Grid.RowData(DDCRowIndex) = 0

                        ' Rows - 1 is the header row just appended, the same row as DDCRowIndex.
                        CommonControls.SetGridCellBold(GRD_DesignReqApplication, True, AFT_Grid.Rows - 1, 0)
                        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)

                        AFT_Grid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, AFT_Grid.Cols - 1) = True
                        'Get the pipes in this group
                        If WkspGroups(GrpCntr).NumPipes <> 0 Then
                            'reset the arrays
                            ReDim TotalOfPipeTags(WkspGroups(GrpCntr).NumPipes)
                            ' The arrays are resized to this group's pipe count plus the unused
                            ' slot 0. This discards the previous group's contents before
                            ' reloading.
                            ReDim TotalOfRowIndices(WkspGroups(GrpCntr).NumPipes)

                            'going to reload in the RowIndex and the PipeTag arrays for each group, then sort them (per group only) and resolve them.
                            'this will sort in ascending order
                            For j = 1 To WkspGroups(GrpCntr).NumPipes
                                TotalOfPipeTags(j) = WkspGroups(GrpCntr).PipeTag(j)
                                TotalOfRowIndices(j) = WkspGroups(GrpCntr).PipeIndex(j)

                            Next j

                            ' The group's tags are sorted with the pipe indices carried along.
                            ' Afterwards, TotalOfRowIndices(j) is the pipe at tag position j. For
                            ' example, tags 12, 3, 7 with indices 5, 1, 2 come out as indices 1,
                            ' 2, 5 when sorted ascending.
                            Sort_Integer_Array_With_IntegerData(TotalOfPipeTags, TotalOfRowIndices, WkspGroups(GrpCntr).NumPipes, False)


                            For j = 1 To WkspGroups(GrpCntr).NumPipes

                                RowIndex = TotalOfRowIndices(j)
                                ' The pipe is marked as placed before its row is written, which
                                ' excludes it from the "Not in Group" pass.
                                PipeAdded(RowIndex) = True

                                AFT_Grid.AddItem("")
                                AFT_Grid.InitCellDataStructForRow(AFT_Grid.Rows - 1)

                                DDCRowIndex += 1

                                ' Outline settings are applied before the dependent design case
                                ' test. Whichever branch runs, this row sits under the group
                                ' header.
                                AFT_Grid.IsSubtotal(DDCRowIndex) = False
                                AFT_Grid.RowOutlineLevel(DDCRowIndex) = 1

                                ' Only the first dependent design case pipe in this group, in tag
                                ' order, triggers the label row. Later ones in the same group get
                                ' plain rows because the flag is now False.
                                If (PipeObj(RowIndex).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase) And HasLoadedDependentDesignCase Then
                                    HasLoadedDependentDesignCase = False

                                    'need to merge the cells here
                                    'the Dependent Design Case PIPE - the first pipe should have a type label of "Dependent Design Case"
                                    AFT_Grid.MergeRow(DDCRowIndex) = True



                                    AFT_Grid.TextMatrix(DDCRowIndex, 0) = "         *Dependent Design Case"

                                    'declare a cellrange
                                    Dim cr As C1.Win.C1FlexGrid.CellRange = New C1.Win.C1FlexGrid.CellRange()

                                    ' The constraint cells are blanked only when constraint
                                    ' columns exist. Without them, the range 1 to Cols - 1 would
                                    ' be empty.
                                    If AFT_Grid.Cols > 1 Then
                                        cr = GRD_DesignReqApplication.GetCellRange(DDCRowIndex, 1, DDCRowIndex, AFT_Grid.Cols - 1)

                                        'clear the text in this row
                                        cr.Data = ""
                                    End If


                                    ' The common-size group colour from the sizing preferences is
                                    ' lightened twice through ControlPaint and applied across the
                                    ' whole label row.
                                    CommonControls.SetGridCellColor(GRD_DesignReqApplication, System.Windows.Forms.ControlPaint.LightLight(System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorCSG))), DDCRowIndex, 0, DDCRowIndex, AFT_Grid.Cols - 1)
                                    ' The "DDC" tag, together with RowData 0, makes the collapse
                                    ' loop below collapse this label row as well.
                                    CommonControls.SetGridCellDataString(GRD_DesignReqApplication, "DDC", DDCRowIndex, 0)
                                    AFT_Grid.RowData(DDCRowIndex) = 0
                                    CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)
                                    CommonControls.SetGridCellItalic(GRD_DesignReqApplication, True, DDCRowIndex, 0)

                                    'make a row underneith it that can expand and contract
                                    AFT_Grid.AddItem("")
                                    AFT_Grid.InitCellDataStructForRow(AFT_Grid.Rows - 1)
                                    DDCRowIndex = DDCRowIndex + 1
                                    AFT_Grid.IsSubtotal(DDCRowIndex) = False
                                    AFT_Grid.RowOutlineLevel(DDCRowIndex) = 1


                                    AFT_Grid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = "        " & PipeObj(RowIndex).NumberAndName(True, 1, True)
                                    ' RowData keeps the PipeObj index, which maps this grid row
                                    ' back to its pipe.
                                    AFT_Grid.RowData(DDCRowIndex) = RowIndex
                                    CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)

                                Else
                                    AFT_Grid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = "        " & PipeObj(RowIndex).NumberAndName(True, 1, True)
                                    AFT_Grid.RowData(DDCRowIndex) = RowIndex
                                    CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)
                                End If
                            Next j
                        Else
                            'NO PIPES IN GROUP
                            AFT_Grid.AddItem("")
                            AFT_Grid.InitCellDataStructForRow(AFT_Grid.Rows - 1)

                            DDCRowIndex += 1
                            AFT_Grid.IsSubtotal(DDCRowIndex) = False


                            AFT_Grid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = "        No pipes in group"
                            AFT_Grid.RowData(DDCRowIndex) = -1
                            ' The placeholder row is hidden, so an empty group shows only its
                            ' header line.
                            AFT_Grid.RowHidden(DDCRowIndex) = True

                            'give it the appropriate "cell ID" for error detection
                            CommonControls.SetGridCellDataString(GRD_DesignReqApplication, "No Pipe", DDCRowIndex - 1, 0)

                            'give it a hatch color and set pattern
                            For ctr = 1 To AFT_Grid.Cols - 1
                                ' The hatch is drawn on the header's constraint cells, columns 1
                                ' to Cols - 1, of the empty group.
                                CommonControls.SetGridHatchForeColor(GRD_DesignReqApplication, Color.Black, DDCRowIndex - 1, ctr)

                                're-set the hatch style
                                CommonControls.SetGridHatchStyle(GRD_DesignReqApplication, Drawing2D.HatchStyle.LightDownwardDiagonal, DDCRowIndex - 1, ctr)

                            Next ctr

                            ' Here Rows - 1 is the hidden placeholder row, so its text is set
                            ' non-bold and left aligned.
                            CommonControls.SetGridCellBold(GRD_DesignReqApplication, False, AFT_Grid.Rows - 1, 0)
                            CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)

                        End If

                    End If 'this is the end of grouptypeCommonSize

                Next 'GrpCntr


                'Now add the pipes that weren't in a group (these are the not in a group pipes)
                'cycle thru the pipes to add a row for ones not in groups
                PipeTableFlag = False

                'check that there is at least one created constrained pipe that is not yet on the grid
                For j = 1 To MaxPipeIndex
                    If PipeAdded(j) = False Then
                        PipeTableFlag = True
                        Exit For
                    End If

                Next j

                If PipeTableFlag Then

                    AFT_Grid.AddItem("")
                    AFT_Grid.InitCellDataStructForRow(AFT_Grid.Rows - 1)

                    DDCRowIndex = DDCRowIndex + 1

                    'adjust the NotInGroupRowIndex
                    NotInGroupRowIndex = DDCRowIndex

                    AFT_Grid.IsSubtotal(DDCRowIndex) = True
                    AFT_Grid.RowOutlineLevel(DDCRowIndex) = -1
                    ' The header text is indented with spaces like the group names, so it lines up
                    ' with them in the outline column.
                    AFT_Grid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = "        Not in Group"

                    AFT_Grid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, AFT_Grid.Cols - 1) = True

                    ' RowData 0 puts this header in the collapse loop, just like a group header.
                    AFT_Grid.RowData(DDCRowIndex) = 0

                    CommonControls.SetGridCellBold(GRD_DesignReqApplication, True, AFT_Grid.Rows - 1, 0)
                    CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)

                    'THIS FILLS IN THE NOT IN GROUP PIPES
                    AddedTabs = True

                    'make sure to load them in order
                    For NotAddedIndex = 1 To MaxPipeIndex

                        ' IndexArray from the earlier tag sort supplies pipe indices in tag order.
                        ' Walking positions 1 to MaxPipeIndex therefore lists the ungrouped pipes
                        ' by number rather than by index.
                        LocPipeIndex = IndexArray(NotAddedIndex)

                        If PipeAdded(LocPipeIndex) = False Then
                            PipeAdded(LocPipeIndex) = True
                            AFT_Grid.AddItem("")
                            AFT_Grid.InitCellDataStructForRow(AFT_Grid.Rows - 1)

                            DDCRowIndex = DDCRowIndex + 1

                            ' Only the first ungrouped dependent design case pipe, in tag order,
                            ' gets the merged label row above it.
                            If (PipeObj(LocPipeIndex).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase) And AddedTabs Then
                                AddedTabs = False 'only add the two tabs once

                                'need to merge the cells here
                                'the Dependent Design Case PIPE - the first pipe should have a type label of "Dependent Design Case"
                                AFT_Grid.MergeRow(DDCRowIndex) = True



                                AFT_Grid.TextMatrix(DDCRowIndex, 0) = "         *Dependent Design Case"

                                'declare a cellrange
                                Dim cr As C1.Win.C1FlexGrid.CellRange = New C1.Win.C1FlexGrid.CellRange()

                                If AFT_Grid.Cols > 1 Then
                                    cr = GRD_DesignReqApplication.GetCellRange(DDCRowIndex, 1, DDCRowIndex, AFT_Grid.Cols - 1)

                                    'clear the text in this row
                                    cr.Data = ""
                                End If


                                ' The label row here uses the "not in group" preference colour
                                ' instead of the common-size group colour used inside groups.
                                CommonControls.SetGridCellColor(GRD_DesignReqApplication, System.Windows.Forms.ControlPaint.LightLight(System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotInGroup))), DDCRowIndex, 0, DDCRowIndex, AFT_Grid.Cols - 1)
                                CommonControls.SetGridCellDataString(GRD_DesignReqApplication, "DDC", DDCRowIndex, 0)
                                AFT_Grid.RowData(DDCRowIndex) = 0
                                CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)
                                CommonControls.SetGridCellItalic(GRD_DesignReqApplication, True, DDCRowIndex, 0)

                                'make a row underneith it that can expand and contract
                                AFT_Grid.AddItem("")
                                AFT_Grid.InitCellDataStructForRow(AFT_Grid.Rows - 1)
                                DDCRowIndex = DDCRowIndex + 1
                                AFT_Grid.IsSubtotal(DDCRowIndex) = False
                                AFT_Grid.RowOutlineLevel(DDCRowIndex) = 1


                                ' The pipe row is appended below the label and keeps its own pipe
                                ' index in RowData.
                                AFT_Grid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = "        " & PipeObj(LocPipeIndex).NumberAndName(True, 1, True)
                                AFT_Grid.RowData(DDCRowIndex) = LocPipeIndex
                                CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)
                            Else
                                ' Unlike the group loop, this loop sets subtotal and outline level
                                ' inside each branch, because nothing set them before the test.
                                AFT_Grid.IsSubtotal(DDCRowIndex) = False
                                AFT_Grid.RowOutlineLevel(DDCRowIndex) = 1

                                AFT_Grid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = "        " & PipeObj(LocPipeIndex).NumberAndName(True, 1, True)

                                AFT_Grid.RowData(DDCRowIndex) = LocPipeIndex

                                CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, AFT_Grid.Rows - 1, 0)


                            End If


                        End If
                    Next NotAddedIndex

                End If

                ' SetDRApplicationGridColors is called only once all pipe rows exist, and before
                ' the collapse pass.
                SetDRApplicationGridColors()


                'Collapse rows with expandable rows
                For RowIndex = 1 To AFT_Grid.Rows - 1
                    ' RowData 0 selects group headers, the "Not in Group" header and the dependent
                    ' design case label rows. Placeholder rows (-1) and pipe rows (index of 1 or
                    ' more) are skipped.
                    If AFT_Grid.RowData(RowIndex) = 0 And AFT_Grid.TextMatrix(RowIndex, 0) <> "Pipes Sized Independently" Then
                        CollapseText = CommonControls.GetGridCellDataString(GRD_DesignReqApplication, RowIndex, 0)
                        ' Headers of empty groups carry "No Pipe" and are left expanded. Every
                        ' other selected row starts collapsed.
                        If CollapseText <> "No Pipe" Then AFT_Grid.IsCollapsed(RowIndex) = True
                    End If

                Next RowIndex

                AFT_Grid.GridLines = GridStyleSettings.flexGridFlatHorz
                ' The outline tree is drawn in column 0, the name column, with expand and collapse
                ' symbols.
                AFT_Grid.OutlineCol = 0

                AFT_Grid.OutlineBar = OutlineBarSettings.flexOutlineBarSymbols

                'align the columns left
                For i = 0 To AFT_Grid.Cols - 1
                    AFT_Grid.FixedAlignment(i) = AlignmentSettings.flexAlignCenterCenter
                    AFT_Grid.ColAlignment(i) = AlignmentSettings.flexAlignLeftBottom

                Next i

                ' The grid is sized before it is shown again, so its column widths match the new
                ' contents.
                CommonControls.SizeGridGeneric(GRD_DesignReqApplication, 10, 0, False, False)


                AFT_Grid.Visible = True
                ' The local reference is released. The grid itself remains reachable through
                ' GRD_DesignReqApplication.
                AFT_Grid = Nothing

            Case constraintTypeEnum.constraintPumps

                ' Pumps use the same grid through a different local variable. No outline groups
                ' are built, so all pumps are listed flat.
                Pump_RENVEVIAGrid = GRD_DesignReqApplication

                Pump_RENVEVIAGrid.Visible = False

                Pump_RENVEVIAGrid.Clear()
                Pump_RENVEVIAGrid.FixedCols = 0
                Pump_RENVEVIAGrid.FixedRows = 1

                Pump_RENVEVIAGrid.Cols = 1
                Pump_RENVEVIAGrid.Rows = 1

                Pump_RENVEVIAGrid.AllowDragging = AllowDraggingEnum.None
                Pump_RENVEVIAGrid.MergeCells = MergeSettings.flexMergeFree
                Pump_RENVEVIAGrid.AllowSorting = AllowSortingEnum.None
                Pump_RENVEVIAGrid.InitRENVEVIAGrid(Me.Name, True)

                'Initiate the Grid as Objects
                FirstRow = 1

                ReDim JctIndices(MaxJctIndex)

                ' FillJctArray fills JctIndices with junction indices and reports their number in
                ' NumJctsInArray, which bounds the loop below.
                FillJctArray(ObjSelectEnum.ObjSelectAll, JctIndices, NumJctsInArray, True, -1, 17)
                LastRow = NumJctsInArray

                'Load the current Number of rows into the new grid
                DDCRowIndex = 0

                'clear out the "-1" column
                Pump_RENVEVIAGrid.Cols = PumpConstraints.NumConstraintSets + 1

                Pump_RENVEVIAGrid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, Pump_RENVEVIAGrid.Cols - 1) = True
                ' IsFirstRow limits the dependent design case label row to the first qualifying
                ' pump in the list.
                IsFirstRow = True

                For i = FirstRow To LastRow
                    ' Count holds a junction index taken from JctIndices, not a running count.
                    Count = JctIndices(i)

                    Pump_RENVEVIAGrid.AddItem("")
                    Pump_RENVEVIAGrid.InitCellDataStructForRow(Pump_RENVEVIAGrid.Rows - 1)

                    'Load the Jct Number for the row
                    DDCRowIndex = DDCRowIndex + 1

                    If JctObj(Count).SpecificJunctionType.optimizeflag = optlevelEnum.optlevelDependentDesignCase And IsFirstRow Then
                        IsFirstRow = False

                        ' The current row becomes the merged label row, and the pump itself goes
                        ' on the row appended after it.
                        Pump_RENVEVIAGrid.MergeRow(DDCRowIndex) = True

                        Pump_RENVEVIAGrid.TextMatrix(DDCRowIndex, 0) = "  *Dependent Design Case"

                        Dim cr As C1.Win.C1FlexGrid.CellRange = New C1.Win.C1FlexGrid.CellRange()

                        ' The constraint cells of the label row are blanked only when constraint
                        ' columns exist.
                        If Pump_RENVEVIAGrid.Cols > 1 Then
                            cr = GRD_DesignReqApplication.GetCellRange(DDCRowIndex, 1, DDCRowIndex, Pump_RENVEVIAGrid.Cols - 1)

                            'clear the text in this row
                            cr.Data = ""

                        End If

                        ' The label colour comes from the "not in group" preference, lightened
                        ' twice, across the whole label row.
                        CommonControls.SetGridCellColor(GRD_DesignReqApplication, System.Windows.Forms.ControlPaint.LightLight(System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotInGroup))), DDCRowIndex, 0, DDCRowIndex, Pump_RENVEVIAGrid.Cols - 1)
                        CommonControls.SetGridCellDataString(GRD_DesignReqApplication, "DDC", DDCRowIndex, 0)
                        Pump_RENVEVIAGrid.RowData(DDCRowIndex) = 0
                        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, Pump_RENVEVIAGrid.Rows - 1, 0)
                        CommonControls.SetGridCellItalic(GRD_DesignReqApplication, True, DDCRowIndex, 0)

                        Pump_RENVEVIAGrid.AddItem("")
                        Pump_RENVEVIAGrid.InitCellDataStructForRow(Pump_RENVEVIAGrid.Rows - 1)
                        DDCRowIndex += 1
                        Pump_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = JctObj(Count).NumberAndName(True, 1, True)
                        ' RowData maps this row back to the JctObj index.
                        Pump_RENVEVIAGrid.RowData(DDCRowIndex) = Count
                        ' Pump rows are bold across every column, and their name cell gets the
                        ' system control colour.
                        Pump_RENVEVIAGrid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, Pump_RENVEVIAGrid.Cols - 1) = True

                        CommonControls.SetGridCellColor(GRD_DesignReqApplication, SystemColors.Control, DDCRowIndex, 0)

                        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, Pump_RENVEVIAGrid.Rows - 1, 0)

                    Else
                        ' Plain pump rows get the same text, RowData, bold font and colour as the
                        ' pump row placed under a label.
                        Pump_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = JctObj(Count).NumberAndName(True, 1, True)
                        Pump_RENVEVIAGrid.RowData(DDCRowIndex) = Count
                        Pump_RENVEVIAGrid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, Pump_RENVEVIAGrid.Cols - 1) = True

                        CommonControls.SetGridCellColor(GRD_DesignReqApplication, SystemColors.Control, DDCRowIndex, 0)

                        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, Pump_RENVEVIAGrid.Rows - 1, 0)

                    End If

                Next i
                For i = 0 To Pump_RENVEVIAGrid.Cols - 1
                    Pump_RENVEVIAGrid.FixedAlignment(i) = AlignmentSettings.flexAlignCenterCenter
                    Pump_RENVEVIAGrid.ColAlignment(i) = AlignmentSettings.flexAlignLeftBottom

                Next i

                ' Sizing happens before the grid is made visible again.
                CommonControls.SizeGridGeneric(GRD_DesignReqApplication, 10, 0, False, False)

                Pump_RENVEVIAGrid.Visible = True
                Pump_RENVEVIAGrid = Nothing


            Case constraintTypeEnum.constraintCVs

                ' CVs follow the pump layout on the same grid. The one difference is that CV rows
                ' are not set bold.
                CV_RENVEVIAGrid = GRD_DesignReqApplication

                CV_RENVEVIAGrid.Visible = False

                CV_RENVEVIAGrid.FixedCols = 0

                CV_RENVEVIAGrid.MergeCells = MergeSettings.flexMergeFree

                CV_RENVEVIAGrid.FixedRows = 1

                CV_RENVEVIAGrid.Clear()
                CV_RENVEVIAGrid.Cols = 1
                CV_RENVEVIAGrid.Rows = 1

                CV_RENVEVIAGrid.AllowDragging = AllowDraggingEnum.None

                CV_RENVEVIAGrid.InitRENVEVIAGrid(Me.Name, True)

                'Initiate the Grid as Objects
                FirstRow = 1

                ReDim JctIndices(MaxJctIndex)

                ' The FillJctArray call differs from the pump call only in its last argument.
                ' LastRow is still bounded by the count it returns.
                FillJctArray(ObjSelectEnum.ObjSelectAll, JctIndices, NumJctsInArray, True, -1, 9)
                LastRow = NumJctsInArray

                'Load the current Number of rows into the new grid
                DDCRowIndex = 0

                'clear out the "-1" column
                CV_RENVEVIAGrid.Cols = CVConstraints.NumConstraintSets + 1

                CV_RENVEVIAGrid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, CV_RENVEVIAGrid.Cols - 1) = True
                IsFirstRow = True
                For i = FirstRow To LastRow
                    Count = JctIndices(i)

                    CV_RENVEVIAGrid.AddItem("")
                    CV_RENVEVIAGrid.InitCellDataStructForRow(CV_RENVEVIAGrid.Rows - 1)

                    'Load the Jct Number for the row
                    DDCRowIndex = DDCRowIndex + 1

                    ' The same single label row rule as for pumps. Cells 1 onward are blanked
                    ' only when constraint columns exist.
                    If JctObj(Count).SpecificJunctionType.optimizeflag = optlevelEnum.optlevelDependentDesignCase And IsFirstRow Then
                        IsFirstRow = False

                        CV_RENVEVIAGrid.MergeRow(DDCRowIndex) = True

                        CV_RENVEVIAGrid.TextMatrix(DDCRowIndex, 0) = "  *Dependent Design Case"

                        Dim cr As C1.Win.C1FlexGrid.CellRange = New C1.Win.C1FlexGrid.CellRange()

                        If CV_RENVEVIAGrid.Cols > 1 Then
                            cr = GRD_DesignReqApplication.GetCellRange(DDCRowIndex, 1, DDCRowIndex, CV_RENVEVIAGrid.Cols - 1)

                            'clear the text in this row
                            cr.Data = ""
                        End If

                        ' The CV label row is coloured like the pump label row.
                        CommonControls.SetGridCellColor(GRD_DesignReqApplication, System.Windows.Forms.ControlPaint.LightLight(System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotInGroup))), DDCRowIndex, 0, DDCRowIndex, CV_RENVEVIAGrid.Cols - 1)
                        CommonControls.SetGridCellDataString(GRD_DesignReqApplication, "DDC", DDCRowIndex, 0)
                        CV_RENVEVIAGrid.RowData(DDCRowIndex) = 0
                        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, CV_RENVEVIAGrid.Rows - 1, 0)
                        CommonControls.SetGridCellItalic(GRD_DesignReqApplication, True, DDCRowIndex, 0)

                        CV_RENVEVIAGrid.AddItem("")
                        CV_RENVEVIAGrid.InitCellDataStructForRow(CV_RENVEVIAGrid.Rows - 1)

                        DDCRowIndex = DDCRowIndex + 1

                        ' The CV appears on the row appended below its label, and its index goes
                        ' in RowData.
                        CV_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = JctObj(Count).NumberAndName(True, 1, True)
                        CV_RENVEVIAGrid.RowData(DDCRowIndex) = Count
                        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, CV_RENVEVIAGrid.Rows - 1, 0)
                        CommonControls.SetGridCellColor(GRD_DesignReqApplication, SystemColors.Control, DDCRowIndex, 0)

                    Else
                        ' A plain CV row stores its junction index in RowData and colours only the
                        ' name cell.
                        CV_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = JctObj(Count).NumberAndName(True, 1, True)
                        CV_RENVEVIAGrid.RowData(DDCRowIndex) = Count
                        CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, CV_RENVEVIAGrid.Rows - 1, 0)
                        CommonControls.SetGridCellColor(GRD_DesignReqApplication, SystemColors.Control, DDCRowIndex, 0)

                    End If
                Next i

                For i = 0 To CV_RENVEVIAGrid.Cols - 1
                    CV_RENVEVIAGrid.FixedAlignment(i) = AlignmentSettings.flexAlignCenterCenter
                    CV_RENVEVIAGrid.ColAlignment(i) = AlignmentSettings.flexAlignLeftBottom

                Next i

                ' The grid is sized to its new contents before being shown.
                CommonControls.SizeGridGeneric(GRD_DesignReqApplication, 10, 0, False, False)


                CV_RENVEVIAGrid.Visible = True

                CV_RENVEVIAGrid = Nothing

            Case constraintTypeEnum.constraintJcts

                ' The junction layout adds a second fixed column for the junction type. Constraint
                ' columns therefore start at column 2 instead of 1.
                JctInGroup_RENVEVIAGrid = GRD_DesignReqApplication

                JctInGroup_RENVEVIAGrid.Visible = False

                JctInGroup_RENVEVIAGrid.FixedCols = 0

                JctInGroup_RENVEVIAGrid.MergeCells = MergeSettings.flexMergeFree

                JctInGroup_RENVEVIAGrid.FixedRows = 1

                JctInGroup_RENVEVIAGrid.Clear()

                ' Two columns are set before clearing the rest: column 0 for the name and column 1
                ' for the type text.
                JctInGroup_RENVEVIAGrid.Cols = 2

                JctInGroup_RENVEVIAGrid.Rows = 1

                JctInGroup_RENVEVIAGrid.AllowDragging = AllowDraggingEnum.None

                JctInGroup_RENVEVIAGrid.InitRENVEVIAGrid(Me.Name, True)

                'Initiate the Grid as Objects
                FirstRow = 1
                LastRow = MaxJctIndex
                ReDim JctIndices(MaxJctIndex)
                ' FillJctArray is called with 0 as its last argument here, and the loop below runs
                ' up to LastRow, which is MaxJctIndex.
                FillJctArray(ObjSelectEnum.ObjSelectAll, JctIndices, NumJctsInArray, True, -1, 0)

                'Load the current Number of rows into the new grid
                DDCRowIndex = 0

                'clear out the "-1" column
                JctInGroup_RENVEVIAGrid.Cols = JctConstraints.NumConstraintSets + 2
                JctInGroup_RENVEVIAGrid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0, DDCRowIndex, JctInGroup_RENVEVIAGrid.Cols - 1) = True
                IsFirstRow = True
                For i = FirstRow To LastRow
                    Count = JctIndices(i)
                    ' Only junctions that use general constraints get a row. Others are skipped
                    ' without using up a row, because AddItem sits inside this test.
                    If JctObj(Count).JctUsesGeneralConstraints Then

                        JctInGroup_RENVEVIAGrid.AddItem("")
                        JctInGroup_RENVEVIAGrid.InitCellDataStructForRow(JctInGroup_RENVEVIAGrid.Rows - 1)

                        'Load the Jct Number for the row
                        DDCRowIndex = DDCRowIndex + 1

                        ' The single label row rule here matches the pump and CV branches, limited
                        ' by IsFirstRow.
                        If JctObj(Count).SpecificJunctionType.optimizeflag = optlevelEnum.optlevelDependentDesignCase And IsFirstRow Then
                            IsFirstRow = False

                            JctInGroup_RENVEVIAGrid.MergeRow(DDCRowIndex) = True

                            Dim cr2 As C1.Win.C1FlexGrid.CellRange = New C1.Win.C1FlexGrid.CellRange()

                            ' The label text is written across columns 0 and 1, so the merged row
                            ' spans both the name and type columns.
                            cr2 = GRD_DesignReqApplication.GetCellRange(DDCRowIndex, 0, DDCRowIndex, 1)
                            cr2.Data = "  *Dependent Design Case"

                            ' The constraint cells from column 2 onward are blanked only when
                            ' constraint columns exist.
                            If JctInGroup_RENVEVIAGrid.Cols > 2 Then
                                cr2 = GRD_DesignReqApplication.GetCellRange(DDCRowIndex, 2, DDCRowIndex, JctInGroup_RENVEVIAGrid.Cols - 1)
                                cr2.Data = ""
                            End If


                            CommonControls.SetGridCellColor(GRD_DesignReqApplication, System.Windows.Forms.ControlPaint.LightLight(System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotInGroup))), DDCRowIndex, 0, DDCRowIndex, JctInGroup_RENVEVIAGrid.Cols - 1)
                            CommonControls.SetGridCellDataString(GRD_DesignReqApplication, "DDC", DDCRowIndex, 0)

                            ' RowData 0 marks the label row as not a junction.
                            JctInGroup_RENVEVIAGrid.RowData(DDCRowIndex) = 0

                            CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, JctInGroup_RENVEVIAGrid.Rows - 1, 0)
                            CommonControls.SetGridCellItalic(GRD_DesignReqApplication, True, DDCRowIndex, 0)

                            'make a row underneith it that can expand and contract
                            JctInGroup_RENVEVIAGrid.AddItem("")
                            JctInGroup_RENVEVIAGrid.InitCellDataStructForRow(JctInGroup_RENVEVIAGrid.Rows - 1)
                            DDCRowIndex = DDCRowIndex + 1

                            JctInGroup_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = JctObj(Count).NumberAndName(True, 1, True)
                            ' Column 1 shows the junction type text looked up from the junction's
                            ' JctType.
                            JctInGroup_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 1) = "" & ComponentData.JunctionTypeText(JctObj(Count).JctType) & ""

                            JctInGroup_RENVEVIAGrid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0) = True
                            ' RowData maps this row back to the JctObj index.
                            JctInGroup_RENVEVIAGrid.RowData(DDCRowIndex) = Count

                            CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, JctInGroup_RENVEVIAGrid.Rows - 1, 0)
                            CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, JctInGroup_RENVEVIAGrid.Rows - 1, 1)
                            ' Both leading columns, 0 and 1, get the system control colour.
                            CommonControls.SetGridCellColor(GRD_DesignReqApplication, SystemColors.Control, DDCRowIndex, 0, DDCRowIndex, 1)

                        Else
                            ' Plain junction rows fill the same two leading columns as a junction
                            ' placed under a label.
                            JctInGroup_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 0) = JctObj(Count).NumberAndName(True, 1, True)

                            JctInGroup_RENVEVIAGrid.Cell(CellPropertySettings.flexcpText, DDCRowIndex, 1) = "" & ComponentData.JunctionTypeText(JctObj(Count).JctType) & ""

                            JctInGroup_RENVEVIAGrid.Cell(CellPropertySettings.flexcpFontBold, DDCRowIndex, 0) = True

                            JctInGroup_RENVEVIAGrid.RowData(DDCRowIndex) = Count
                            CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, JctInGroup_RENVEVIAGrid.Rows - 1, 0)
                            CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, JctInGroup_RENVEVIAGrid.Rows - 1, 1)
                            CommonControls.SetGridCellColor(GRD_DesignReqApplication, SystemColors.Control, DDCRowIndex, 0, DDCRowIndex, 1)

                        End If
                    End If
                Next i

                For i = 0 To JctInGroup_RENVEVIAGrid.Cols - 1
                    JctInGroup_RENVEVIAGrid.FixedAlignment(i) = AlignmentSettings.flexAlignCenterCenter
                    JctInGroup_RENVEVIAGrid.ColAlignment(i) = AlignmentSettings.flexAlignLeftBottom

                Next i

                ' The grid is sized before being made visible again.
                CommonControls.SizeGridGeneric(GRD_DesignReqApplication, 10, 0, False, False)

                JctInGroup_RENVEVIAGrid.Visible = True

                JctInGroup_RENVEVIAGrid = Nothing

        End Select

        ' Headers are updated after the Select, once the final column count for the chosen object
        ' type is in place.
        UpdateDRApplicationGridHeaders()

        ' Checkboxes are shown only in constraint columns. For junctions these start at column 2
        ' because column 1 holds the type text, and for the other kinds they start at 1. With Cols
        ' of 5, junctions get columns 2 to 4.
        If LocalObjectType = constraintTypeEnum.constraintJcts Then
            With GRD_DesignReqApplication
                For i = 2 To .Cols - 1

                    ShowHideCheckboxes(i, True)

                Next i
            End With
        Else
            'shows all the checkboxes in the columns again
            With GRD_DesignReqApplication
                For i = 1 To .Cols - 1
                    ShowHideCheckboxes(i, True)

                Next i
            End With

        End If


        ' Header row 0 is centred and made bold in every column. This runs after the header update
        ' and checkbox steps.
        For i = 0 To GRD_DesignReqApplication.Cols - 1
            CommonControls.SetGridCellAlignment(GRD_DesignReqApplication, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, 0, i)
            CommonControls.SetGridCellBold(GRD_DesignReqApplication, True, 0, i)
        Next i

        ' Grid lines are drawn last, for the object type the grid was just rebuilt for.
        DrawDRApplicationGridLines(LocalObjectType)

    End Sub
#End Region

End Class
