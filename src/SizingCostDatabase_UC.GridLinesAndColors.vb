' Styles the two database grids on this control, the assignments grid and the modify grid, by
' drawing cell borders, painting backgrounds, setting text alignment and bolding header cells. The
' layout differs for pipes, pumps, dbCVs and dbJcts. Row kinds come from each row's RowData tag,
' and some column positions are computed from CostDBs.Count, EnergyDBs.Count and
' GetModifyGridObjectColFromGeneralCol. Every loop is bounded by the grid's Rows and Cols at call
' time, so these routines only give the right result once the grids are filled, sized and tagged.
' Most routines take the object type as an argument, but AlignGrids and one step of DrawGridLines
' read the selectedTab field instead.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports Arrow.GlobalDeclarations
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

#Region "Initialization"
#End Region
#Region "Grid Database UserControl Form Implementation"
#Region "Grid Lines and Color"
    ''' <summary>
    ''' Draws borders on both grids in several passes. Later calls can overlay borders drawn by
    ''' earlier ones on the same cells, so the order of the steps decides the final look.
    ''' </summary>
    Private Sub DrawGridLines(ByVal objectType As dbObjectTypeEnum)
        With GRD_DBAssignments
            .DrawTopBorder(0, 0, 0, .Cols - 1)
            .DrawLeftBorder(0, 0, .Rows - 1, 0)
            .DrawRightBorder(0, .Cols - 1, .Rows - 1, .Cols - 1)
            .DrawRightBorder(0, 2)
            .DrawBottomBorder(0, 2, 0, .Cols - 1)
            ' Row 1 is the second header row: every column in it gets both side borders, so each
            ' of its header cells is boxed on its own.
            For j As Integer = 0 To .Cols - 1
                .DrawRightBorder(1, j, 1)
                .DrawLeftBorder(1, j, 1)
            Next
            ' For pipes, rows tagged as not in a group are outlined up to column 3 +
            ' CostDBs.Count. With two cost databases that is column 5.
            If objectType = dbObjectTypeEnum.dbPipes Then
                For i As Integer = 2 To .Rows - 1
                    If .RowData(i) = dbGRDAssignPipeRowTypeEnum.rowNotInGroup Then
                        .DrawTopBorder(i, 1, i, 3 + CostDBs.Count)
                        .DrawBottomBorder(i, 0, i, 3 + CostDBs.Count)
                    End If
                Next
            End If
            ' Chosen from the selectedTab field rather than the objectType argument, so it follows
            ' whichever tab is currently selected.
            If selectedTab = dbObjectTypeEnum.dbPipes Then
                .DrawBottomBorder(0, 0, -2)
            Else
                .DrawBottomBorder(0, 0)
            End If

            .DrawBottomBorder(1, 2, 1, .Cols - 1, -2)
            ' Column 2 gets a left border on every row, including the two header rows.
            For i As Integer = 0 To .Rows - 1
                .DrawLeftBorder(i, 2, 2)
            Next
            ' For pumps, the left border at column 4 + CostDBs.Count is the first column the
            ' energy colouring in DrawGridColors starts at. With two cost databases both are
            ' column 6.
            If objectType = dbObjectTypeEnum.dbPumps Then
                For i As Integer = 0 To .Rows - 1
                    .DrawLeftBorder(i, 4 + CostDBs.Count, 2)
                Next
            End If
            ' Pumps get a second vertical divider at column 3 + CostDBs.Count, which is column 5
            ' with two cost databases. Every other type gets only the divider after column 3.
            If objectType = dbObjectTypeEnum.dbPumps Then
                .DrawRightBorder(2, 3, .Rows - 1, 3)
                .DrawRightBorder(2, 3 + CostDBs.Count, .Rows - 1, 3 + CostDBs.Count)
            Else
                .DrawRightBorder(2, 3, .Rows - 1, 3)
            End If
            ' Pumps and dbCVs get a bottom border under column 0 on every row, header rows
            ' included. dbJcts get it under columns 0 and 1 together with a right border on column
            ' 0.
            If objectType = dbObjectTypeEnum.dbPumps Or objectType = dbObjectTypeEnum.dbCVs Then
                For i As Integer = 0 To .Rows - 1
                    .DrawBottomBorder(i, 0)
                Next
            ElseIf objectType = dbObjectTypeEnum.dbJcts Then
                For i As Integer = 0 To .Rows - 1
                    .DrawBottomBorder(i, 0, i, 1)
                    .DrawRightBorder(i, 0)
                Next
            End If

            ' Applies to every object type: each data row from row 2 down gets a bottom border
            ' under its first cell.
            For i As Integer = 2 To GRD_DBAssignments.Rows - 1
                .DrawBottomBorder(i, 0)
            Next
        End With
        ' The modify grid has two layouts. Pipes and pumps share one, and dbCVs and dbJcts share
        ' the other. Any other object type gets no modify-grid borders here apart from the final
        ' pass below.
        With GRD_DBModify
            Select Case objectType
                Case dbObjectTypeEnum.dbPipes, dbObjectTypeEnum.dbPumps
                    .DrawTopBorder(0, 0, 0, .Cols - 1)
                    .DrawLeftBorder(0, 0, .Rows - 1, 0)
                    .DrawRightBorder(0, .Cols - 1, .Rows - 1, .Cols - 1)
                    ' The duration start column is looked up through
                    ' GetModifyGridObjectColFromGeneralCol rather than fixed, because its position
                    ' depends on the object type.
                    .DrawRightBorder(0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationStartCol))
                    .DrawBottomBorder(0, 2, 0, .Cols - 1)
                    .DrawBottomBorder(1, 2, 1, .Cols - 1, -2)
                    ' Only pipes get these three bottom borders in row 0, at columns 0, 1 and 6,
                    ' the same columns whose group checkboxes DrawGridColors reads.
                    If objectType = dbObjectTypeEnum.dbPipes Then
                        .DrawBottomBorder(0, 0, -2)
                        .DrawBottomBorder(0, 1, -2)
                        .DrawBottomBorder(0, 6, -2)
                    End If
                    .DrawBottomBorder(2, 2, 2, .Cols - 1, -2)
                    If objectType = dbObjectTypeEnum.dbPumps Then
                        .DrawBottomBorder(0, 1)
                    End If
                    ' From column 2 onward, each column gets a left border spanning header rows 1
                    ' and 2.
                    For i As Integer = 2 To .Cols - 1
                        .DrawLeftBorder(1, i, 2, i)
                    Next
                    .DrawRightBorder(0, 0)
                    .DrawRightBorder(0, 2)
                    .DrawLeftBorder(0, 2)
                    ' Pumps get a bottom border under column 0 on every row. Pipes instead get
                    ' full-height dividers after columns 1 and 6.
                    If objectType = dbObjectTypeEnum.dbPumps Then
                        For i As Integer = 0 To .Rows - 1
                            .DrawBottomBorder(i, 0)
                        Next
                    Else
                        .DrawRightBorder(0, 1, .Rows - 1, 1)
                        .DrawRightBorder(0, 6, .Rows - 1, 6)
                    End If
                    .DrawRightBorder(1, 5, .Rows - 1, 5, 2)
                    .DrawRightBorder(0, 5, 2)
                    .DrawRightBorder(0, 2, 2)
                    .DrawRightBorder(0, 0, .Rows - 1, 0, 2)
                    For i As Integer = 2 To GRD_DBModify.Rows - 1
                        .DrawBottomBorder(i, 0)
                    Next
                ' The dbCVs and dbJcts layout. For dbJcts, column 1 is treated like a second name
                ' column and is bordered and underlined on every row.
                Case dbObjectTypeEnum.dbCVs, dbObjectTypeEnum.dbJcts
                    .DrawTopBorder(0, 0, 0, .Cols - 1)
                    .DrawLeftBorder(0, 0, .Rows - 1, 0)
                    .DrawRightBorder(0, 6, .Rows - 1, .Cols - 1)
                    .DrawRightBorder(0, 5)
                    .DrawRightBorder(0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationStartCol))
                    .DrawBottomBorder(0, 2, 0, .Cols - 1)
                    .DrawBottomBorder(1, 2, 1, .Cols - 1, -2)
                    .DrawBottomBorder(2, 2, 2, .Cols - 1, -2)
                    For i As Integer = 2 To .Cols - 1
                        .DrawLeftBorder(1, i, 2, i)
                    Next
                    .DrawRightBorder(0, 0)
                    .DrawRightBorder(0, 2)
                    If objectType = dbObjectTypeEnum.dbJcts Then
                        .DrawLeftBorder(0, 1, .Rows - 1, 1)
                    End If
                    For i As Integer = 0 To .Rows - 1
                        .DrawBottomBorder(i, 0)
                    Next
                    If objectType = dbObjectTypeEnum.dbJcts Then
                        For i As Integer = 0 To .Rows - 1
                            .DrawBottomBorder(i, 1)
                        Next
                    End If
                    .DrawRightBorder(0, 4, .Rows - 1, 4, 2)
                    .DrawRightBorder(0, 2, 2)
                    If objectType = dbObjectTypeEnum.dbJcts Then
                        .DrawRightBorder(0, 1, .Rows - 1, 1, 2)
                    Else
                        .DrawRightBorder(0, 0, .Rows - 1, 0, 2)
                    End If
            End Select

        End With
        ' Runs for every object type, after both With blocks, and draws a right border on the
        ' partial-duration column of every modify-grid row.
        For i As Integer = 0 To GRD_DBModify.Rows - 1
            GRD_DBModify.DrawRightBorder(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurPartial))
        Next
    End Sub
    ''' <summary>
    ''' Paints cell backgrounds, and for pipe child rows also text colour and italics. It reads
    ''' RowData tags and checkbox and radio states, so it must run after those are set.
    ''' </summary>
    Private Sub DrawGridColors(ByVal objectType As dbObjectTypeEnum)
        With GRD_DBAssignments
            Select Case objectType
                Case dbObjectTypeEnum.dbPipes
                    ' Pipe group rows use the common-size-group colour from SizingPrefs and
                    ' not-in-group rows the system control colour. Any other row keeps its colour.
                    For j As Integer = 2 To .Rows - 1
                        If .RowData(j) = dbGRDAssignPipeRowTypeEnum.rowCommonSizeGroups Then
                            SetGridCellColor(GRD_DBAssignments, SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), j, 0, j, .Cols - 1)
                        ElseIf .RowData(j) = dbGRDAssignPipeRowTypeEnum.rowNotInGroup Then
                            SetGridCellColor(GRD_DBAssignments, SystemColors.Control, j, 0, j, .Cols - 1)
                        End If
                    Next
                Case dbObjectTypeEnum.dbPumps
                    ' If a pump row's radio cell at column 2 + CostDBs.Count is checked, that
                    ' row's energy columns are shaded. With two cost databases and three energy
                    ' databases, the radio cell is column 4 and the shaded columns run from 6 to
                    ' 8.
                    For i As Integer = 2 To .Rows - 1
                        If GetGridRadioButtonState(GRD_DBAssignments, i, 2 + CostDBs.Count) = CellCheckedSettings.flexChecked Then
                            SetGridCellColor(GRD_DBAssignments, SystemColors.ControlLight, i, 3 + CostDBs.Count + 1, i, 3 + CostDBs.Count + EnergyDBs.Count)
                        End If
                    Next
                Case dbObjectTypeEnum.dbJcts
                    ' Starts at row 1, so the second header row is shaded too, in columns 0 and 1.
                    For j As Integer = 1 To .Rows - 1
                        SetGridCellColor(GRD_DBAssignments, SystemColors.Control, j, 0, j, 1)
                    Next
            End Select
        End With
        With GRD_DBModify
            Select Case objectType
                ' Row 2 of the modify grid is painted beige from column 2 to the last column for
                ' all four object types.
                Case dbObjectTypeEnum.dbPipes, dbObjectTypeEnum.dbPumps, dbObjectTypeEnum.dbCVs, dbObjectTypeEnum.dbJcts
                    SetGridCellColor(GRD_DBModify, Color.Beige, 2, 2, 2, .Cols - 1)
                    If objectType = dbObjectTypeEnum.dbPipes Then
                        For i As Integer = 2 To .Rows - 1
                            If .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                                SetGridCellColor(GRD_DBModify, SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), i, 0, i, .Cols - 1)
                            ElseIf .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Then
                                SetGridCellColor(GRD_DBModify, SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), i, 0, i, .Cols - 1)
                            Else
                                ' A child row takes its flags from its group row. When the group's
                                ' checkbox in column 1 is checked, the child's columns 2 to 5 are
                                ' greyed and italicised. The checkbox in column 6 does the same
                                ' for columns 9 and 10.
                                If GRD_DBModify.GetCellCheck(GetModifyGridParentGroupRowIndexFromChildRowIndex(i), 1) = CheckEnum.Checked Then
                                    SetGridTextColor(GRD_DBModify, System.Drawing.SystemColors.ControlDarkDark, i, 2, i, 5)
                                    SetGridCellItalic(GRD_DBModify, True, i, 2, i, 5)
                                End If
                                If GRD_DBModify.GetCellCheck(GetModifyGridParentGroupRowIndexFromChildRowIndex(i), 6) = CheckEnum.Checked Then
                                    SetGridTextColor(GRD_DBModify, System.Drawing.SystemColors.ControlDarkDark, i, 9, i, 10)
                                    SetGridCellItalic(GRD_DBModify, True, i, 9, i, 10)
                                End If
                                ' Child rows get a plain first cell and a lighter shade on columns
                                ' 1 and 6, where their group row holds the checkboxes.
                                SetGridCellColor(GRD_DBModify, SystemColors.Control, i, 0)
                                SetGridCellColor(GRD_DBModify, SystemColors.ControlLight, i, 1)
                                SetGridCellColor(GRD_DBModify, SystemColors.ControlLight, i, 6)
                            End If
                        Next
                    End If
                    ' For dbJcts, column 1 of every data row gets the control colour, which
                    ' matches the shaded name columns of the assignments grid.
                    If objectType = dbObjectTypeEnum.dbJcts Then
                        For r As Integer = 2 To .Rows - 1
                            SetGridCellColor(GRD_DBModify, SystemColors.Control, r, 1)
                        Next
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Finds the group row a modify-grid pipe row belongs to. It walks upward from childRow,
    ''' including childRow itself, to the nearest row tagged as a cost group or a no-cost group. If
    ''' the groups are at rows 3 and 7, child row 5 gives 3 and row 7 gives 7. If no group row is
    ''' found, the result stays 0.
    ''' </summary>
    Private Function GetModifyGridParentGroupRowIndexFromChildRowIndex(ByVal childRow As Integer) As Integer
        GetModifyGridParentGroupRowIndexFromChildRowIndex = 0
        With GRD_DBModify
            For i As Integer = childRow To 0 Step -1
                If .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                    GetModifyGridParentGroupRowIndexFromChildRowIndex = i
                    Exit For
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' First centres every cell and its picture in both grids, then overrides the first columns of
    ''' the data rows. Both grids check the selectedTab field, not an argument.
    ''' </summary>
    Private Sub AlignGrids()
        With GRD_DBAssignments
            For c As Integer = 0 To .Cols - 1
                For r As Integer = 0 To .Rows - 1
                    SetGridCellAlignment(GRD_DBAssignments, TextAlignEnum.CenterCenter, r, c)
                    GRD_DBAssignments.Cell(CellPropertySettings.flexcpPictureAlignment, r, c) = PictureAlignmentSettings.flexPicAlignCenterCenter
                Next
            Next
            ' In the pipes assignments grid, group rows keep a centred, bold first cell, while
            ' member rows are left-aligned. The picture in column 0 stays centred on every row.
            If selectedTab = dbObjectTypeEnum.dbPipes Then
                For i As Integer = 2 To .Rows - 1
                    If .RowData(i) = dbGRDAssignPipeRowTypeEnum.rowCommonSizeGroups Or .RowData(i) = dbGRDAssignPipeRowTypeEnum.rowNotInGroup Then
                        SetGridCellAlignment(GRD_DBAssignments, TextAlignEnum.CenterCenter, i, 0)
                        SetGridCellBold(GRD_DBAssignments, True, i, 0)
                    Else
                        SetGridCellAlignment(GRD_DBAssignments, TextAlignEnum.LeftCenter, i, 0)
                    End If
                    GRD_DBAssignments.Cell(CellPropertySettings.flexcpPictureAlignment, i, 0) = PictureAlignmentSettings.flexPicAlignCenterCenter
                Next
            Else
                For i As Integer = 2 To .Rows - 1 'rows
                    SetGridCellAlignment(GRD_DBAssignments, TextAlignEnum.LeftCenter, i, 0)
                    If selectedTab = dbObjectTypeEnum.dbJcts Then
                        SetGridCellAlignment(GRD_DBAssignments, TextAlignEnum.LeftCenter, i, 1)
                    End If
                Next
            End If
        End With
        ' In the modify grid, cell (0,0) is centred on its own because the column loop starts at
        ' 1. Columns 1 onward also get a centred column alignment.
        With GRD_DBModify
            SetGridCellAlignment(GRD_DBModify, TextAlignEnum.CenterCenter, 0, 0)
            For c As Integer = 1 To .Cols - 1
                .ColAlignment(c) = AlignmentSettings.flexAlignCenterCenter
                For r As Integer = 0 To .Rows - 1
                    SetGridCellAlignment(GRD_DBModify, TextAlignEnum.CenterCenter, r, c)
                    GRD_DBModify.Cell(CellPropertySettings.flexcpPictureAlignment, r, c) = PictureAlignmentSettings.flexPicAlignCenterCenter
                Next
            Next
            ' Data rows start at 3 here because row 2 of the modify grid is the extra header row
            ' that DrawGridColors paints beige.
            For i As Integer = 3 To .Rows - 1
                SetGridCellAlignment(GRD_DBModify, TextAlignEnum.LeftCenter, i, 0)
                If selectedTab = dbObjectTypeEnum.dbPipes Then
                    If .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                        SetGridCellBold(GRD_DBModify, True, i, 0)
                    End If
                End If
                If selectedTab = dbObjectTypeEnum.dbJcts Then
                    SetGridCellAlignment(GRD_DBModify, TextAlignEnum.LeftCenter, i, 1)
                End If
            Next
            ' If every object uses the full duration, the same caption is written into every
            ' header cell from the duration start column to the end column. Otherwise only the
            ' start column's header is centred.
            If AllModifyObjectsUsingFullDuration() Then
                Dim PartialDurationCellRange As CellRange = .GetCellRange(0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationStartCol), 0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationEndCol))
                PartialDurationCellRange.Data = "Service Duration"
            Else
                SetGridCellAlignment(GRD_DBModify, TextAlignEnum.CenterCenter, 0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationStartCol))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Bolds header rows 0 and 1 across all columns. dbJcts also get columns 0 and 1 bold on every
    ''' row, and dbCVs and pumps get column 0. Pipes get only the header rows.
    ''' </summary>
    Private Sub BoldAssignmentGridHeader(ByVal objectType As dbObjectTypeEnum)
        For i As Integer = 0 To GRD_DBAssignments.Cols - 1
            SetGridCellBold(GRD_DBAssignments, True, 0, i)
            SetGridCellBold(GRD_DBAssignments, True, 1, i)
        Next
        If objectType = dbObjectTypeEnum.dbJcts Then
            For i As Integer = 0 To GRD_DBAssignments.Rows - 1
                SetGridCellBold(GRD_DBAssignments, True, i, 0)
                SetGridCellBold(GRD_DBAssignments, True, i, 1)
            Next
        ElseIf objectType = dbObjectTypeEnum.dbCVs Or objectType = dbObjectTypeEnum.dbPumps Then
            For i As Integer = 0 To GRD_DBAssignments.Rows - 1
                SetGridCellBold(GRD_DBAssignments, True, i, 0)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Uses the same header rule as BoldAssignmentGridHeader, but for the modify grid. Besides the
    ''' helper call, it also sets the cell's flexcpFontBold property directly for the name columns.
    ''' </summary>
    Private Sub BoldModifyGridHeader(ByVal objectType As dbObjectTypeEnum)
        For i As Integer = 0 To GRD_DBModify.Cols - 1
            SetGridCellBold(GRD_DBModify, True, 0, i)
            SetGridCellBold(GRD_DBModify, True, 1, i)
        Next
        If objectType = dbObjectTypeEnum.dbJcts Then
            For i As Integer = 0 To GRD_DBModify.Rows - 1
                SetGridCellBold(GRD_DBModify, True, i, 0)
                GRD_DBModify.Cell(CellPropertySettings.flexcpFontBold, i, 0) = True
                SetGridCellBold(GRD_DBModify, True, i, 1)
                GRD_DBModify.Cell(CellPropertySettings.flexcpFontBold, i, 1) = True
            Next
        ElseIf objectType = dbObjectTypeEnum.dbCVs Or objectType = dbObjectTypeEnum.dbPumps Then
            For i As Integer = 0 To GRD_DBModify.Rows - 1
                SetGridCellBold(GRD_DBModify, True, i, 0)
                GRD_DBModify.Cell(CellPropertySettings.flexcpFontBold, i, 0) = True
            Next
        End If
    End Sub
#End Region
#End Region
End Class
