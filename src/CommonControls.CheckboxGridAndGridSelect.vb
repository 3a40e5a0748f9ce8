Imports System.Text
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid.Classic
Imports Northwoods.Go
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Report
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports System.ComponentModel
Imports DevExpress.XtraCharts.Designer
Imports System.ServiceModel.Channels
Imports DevExpress.XtraBars
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.Spreadsheet
Imports System.Drawing.Printing
Imports RENVEVIAApp.Arrow
Imports DevExpress.Spreadsheet.Tables
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Partial Module CommonControls

#Region " CheckboxGridControls "

    Friend Sub CheckboxGrid_SelectInvert(ByVal GRD As RENVEVIAGrid, Optional ByVal RowHeaderValue As Integer = 0)
        GRD.Visible = False
        Dim HeaderLast As Integer = -1

        For GridLoop As Integer = 0 To GRD.Rows - 1
            If Not GRD.RowData(GridLoop) = RowHeaderValue Then
                If GRD.GetCellCheck(GridLoop, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    GRD.SetCellCheck(GridLoop, 0, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                Else
                    GRD.SetCellCheck(GridLoop, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
                End If
            Else
                ' A header is rebuilt only on reaching the next header, once all of its children
                ' have been inverted. Rows above the first header belong to no header.
                If HeaderLast > -1 Then
                    CheckboxGrid_SetHeaderCheckState(GRD, HeaderLast, RowHeaderValue)
                End If
                HeaderLast = GridLoop
            End If
        Next
        ' The last group has no following header, so it is rebuilt here after the loop.
        If HeaderLast > -1 Then
            CheckboxGrid_SetHeaderCheckState(GRD, HeaderLast, RowHeaderValue)
        End If
        GRD.Visible = True
    End Sub

    Friend Sub CheckboxGrid_CollapseAll(ByVal GRD As RENVEVIAGrid, Optional ByVal RowHeaderValue As Integer = 0)
        '   This collapses all header rows and unhides all child rows in a CheckBoxGrid

        GRD.Visible = False

        For I As Integer = 0 To GRD.Rows - 1
            If GRD.RowData(I) = RowHeaderValue Then
                GRD.IsCollapsed(I) = True
            Else
                GRD.RowHidden(I) = False
            End If
        Next

        GRD.Visible = True

    End Sub

    Friend Sub CheckboxGrid_ExpandAll(ByVal GRD As RENVEVIAGrid, Optional ByVal RowHeaderValue As Integer = 0)
        '   This expands all header rows and unhides all child rows in a CheckBoxGrid

        GRD.Visible = True

        For I As Integer = 0 To GRD.Rows - 1
            If GRD.RowData(I) = RowHeaderValue Then
                GRD.IsCollapsed(I) = False
            Else
                GRD.RowHidden(I) = False
            End If
        Next

        GRD.Visible = True

    End Sub

    Friend Sub CheckboxGrid_ExpandSelected(ByVal GRD As RENVEVIAGrid, Optional ByVal RowHeaderValue As Integer = 0)
        '   This expands all header rows and unhides the selected child rows in a CheckBoxGrid

        GRD.Visible = False

        CheckboxGrid_ExpandAll(GRD, RowHeaderValue)

        For I As Integer = 0 To GRD.Rows - 1
            If Not GRD.RowData(I) = RowHeaderValue Then
                ' Only rows that are exactly Unchecked are hidden; grayed rows and rows with no
                ' check box stay visible.
                If GRD.GetCellCheck(I, 0) = C1.Win.C1FlexGrid.CheckEnum.Unchecked Then
                    GRD.RowHidden(I) = True
                End If
            End If
        Next

        GRD.Visible = True
    End Sub

    ''' <summary>
    ''' Walks upward from the row above iChildRow to the nearest header row. A header must exist
    ''' above iChildRow because the loop has no lower bound. If iChildRow is itself a header, the
    ''' header before it is returned.
    ''' </summary>
    Friend Function CheckboxGrid_GetGridHeaderRowFromChildRow(ByVal GRD As RENVEVIAGrid, ByVal iChildRow As Integer, Optional ByVal RowHeaderValue As Integer = 0)
        'Returns the header row index where iChildRow is a child of

        GRD.Visible = False
        Dim GridHeaderRow As Integer = iChildRow - 1
        While Not GRD.RowData(GridHeaderRow) = RowHeaderValue
            GridHeaderRow = GridHeaderRow - 1
        End While

        GRD.Visible = True
        Return GridHeaderRow

    End Function

    Friend Sub CheckboxGrid_SetHeaderCheckState(ByVal GRD As RENVEVIAGrid, ByVal iHeaderRow As Integer, Optional ByVal RowHeaderValue As Integer = 0)
        '   This sets the header row check state from the check states of its children
        '       If all children are checked, set the header row to checked
        '       If all children are unchecked, set the header row to unchecked
        '       If there are mixed values in the children, set the header row to mixed

        Dim iStartLookingAt As Integer

        GRD.Visible = False

        ' Only an Unchecked child clears AllChecked, so children in any other state, such as
        ' grayed, do not stop the header from showing checked.
        Dim AllChecked As Boolean = True
        Dim atleastOneChecked As Boolean = False

        If GRD.Rows < 2 Then GRD.Visible = True : Exit Sub
        ' A header on the last row has no children and keeps its current state.
        If iHeaderRow = GRD.Rows - 1 Then GRD.Visible = True : Exit Sub

        iStartLookingAt = iHeaderRow + 1

        Dim QuitLoop As Boolean
        ' Children run from the row after the header up to, but not including, the next header or
        ' the end of the grid.
        Do
            If GRD.GetCellCheck(iStartLookingAt, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                atleastOneChecked = True
            ElseIf GRD.GetCellCheck(iStartLookingAt, 0) = C1.Win.C1FlexGrid.CheckEnum.Unchecked Then
                AllChecked = False
            End If
            iStartLookingAt = iStartLookingAt + 1
            QuitLoop = iStartLookingAt > GRD.Rows - 1 OrElse GRD.RowData(iStartLookingAt) = RowHeaderValue
        Loop Until QuitLoop

        ' Example: children Checked, Checked give TSChecked; Checked, Unchecked give TSGrayed;
        ' Unchecked, Unchecked give TSUnchecked.
        If AllChecked Then
            '   Set the Header Row to Checked
            GRD.SetCellCheck(iHeaderRow, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
        ElseIf atleastOneChecked Then
            '   Set the Header Row to Mixed
            GRD.SetCellCheck(iHeaderRow, 0, C1.Win.C1FlexGrid.CheckEnum.TSGrayed)
        Else
            '   Set the Header Row to Unchecked
            GRD.SetCellCheck(iHeaderRow, 0, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
        End If

        GRD.Visible = True

    End Sub


#End Region

    ''' <summary>
    ''' Settings -1, 0 and 1 cover every row and column, including row and column 0; settings 2 and
    ''' 3 start at 1. Every case also expands each collapsed row. Any other Setting changes no cells
    ''' apart from the refresh.
    ''' </summary>
    Friend Sub GridSelect(ByVal Setting As Integer, ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByRef ItemDataIsObjIndex As Boolean = True)
        'This selects items from various grids
        'Setting: -1 selects all
        '          0 selects none
        '          1 inverts selection
        '          2 selects the rows of the selected pipes
        '          3 selects the rows of the selected junctions

        Dim LoopCol As Integer
        Dim LoopRow As Integer
        Dim idx As Integer

        With Grid1
            .Visible = False
            Select Case Setting
                Case -1
                    'Select
                    For LoopCol = 0 To .Cols - 1
                        For LoopRow = 0 To .Rows - 1
                            If .IsCollapsed(LoopRow) Then
                                .IsCollapsed(LoopRow) = False
                            End If
                            If .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) <> CellCheckedSettings.flexNoCheckbox Then
                                If .IsSubtotal(LoopRow) Then
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexChecked
                                Else
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexChecked
                                End If
                            End If
                        Next LoopRow
                    Next LoopCol

                Case 0
                    'NO Select
                    For LoopCol = 0 To .Cols - 1
                        For LoopRow = 0 To .Rows - 1
                            If .IsCollapsed(LoopRow) Then
                                .IsCollapsed(LoopRow) = False
                            End If
                            If .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) <> CellCheckedSettings.flexNoCheckbox Then
                                If .IsSubtotal(LoopRow) Then
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexUnchecked
                                Else
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexUnchecked
                                End If
                            End If
                        Next LoopRow
                    Next LoopCol

                Case 1
                    'INVERT
                    For LoopCol = 0 To .Cols - 1
                        For LoopRow = 0 To .Rows - 1
                            If .IsCollapsed(LoopRow) Then
                                .IsCollapsed(LoopRow) = False
                            End If
                            If .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexUnchecked Then
                                .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexChecked
                            ElseIf .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexChecked Then
                                .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexUnchecked
                            ' Tri-state cells follow their own rule: TSChecked is left unchanged,
                            ' while TSUnchecked and TSGrayed swap.
                            ElseIf .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexTSChecked Then
                                .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexTSChecked
                            ElseIf .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexTSUnchecked Then
                                .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexTSGrayed
                            ElseIf .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexTSGrayed Then
                                .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexTSUnchecked
                            End If
                        Next LoopRow
                    Next LoopCol

                Case 2
                    'Print Pipes Select All
                    For LoopCol = 1 To .Cols - 1
                        For LoopRow = 1 To .Rows - 1
                            If .IsCollapsed(LoopRow) Then
                                .IsCollapsed(LoopRow) = False
                            End If
                            If .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) <> CellCheckedSettings.flexNoCheckbox Then
                                ' RowData must hold a valid PipeObj index for every row with a
                                ' check box; the cell copies that pipe's Selected flag.
                                idx = .RowData(LoopRow)
                                If PipeObj(idx).Selected Then
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexChecked
                                Else
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexUnchecked
                                End If
                            End If
                        Next LoopRow
                    Next LoopCol

                Case 3
                    'Print Junctions Select All
                    For LoopCol = 1 To .Cols - 1
                        For LoopRow = 1 To .Rows - 1
                            If .IsCollapsed(LoopRow) Then
                                .IsCollapsed(LoopRow) = False
                            End If
                            If .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) <> CellCheckedSettings.flexNoCheckbox Then
                                ' RowData must hold a valid JctObj index for every row with a
                                ' check box; the cell copies that junction's Selected flag.
                                idx = .RowData(LoopRow)
                                If JctObj(idx).Selected Then
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexChecked
                                Else
                                    .Cell(CellPropertySettings.flexcpChecked, LoopRow, LoopCol) = CellCheckedSettings.flexUnchecked
                                End If
                            End If
                        Next LoopRow
                    Next LoopCol

            End Select
            .Refresh()
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Changed cells are shown in the style set by MDPref.DataChangeType: 1 background colour, 2
    ''' box, 3 both.
    ''' </summary>
    Friend Sub ShowDataChangesOnGrid(ByRef LocalGrid As RENVEVIAGrid, Optional ByRef CheckOnlyRow As Integer = 0, Optional ByRef NormalRowColor As Color = Nothing)
        'Checks values in each cell vs. the cell above. If they are different, color the cell.

        If NormalRowColor = Nothing Then
            ' An empty colour counts as Nothing here. Because the parameter is ByRef, a variable
            ' passed by the caller is also set to White.
            NormalRowColor = Color.White
        End If

        Dim FirstTimeThrough As Boolean
        Dim PrevCellValue As String
        Dim CellValue As String
        Dim iStartRow As Integer
        Dim iEndRow As Integer
        Dim NormalColor As Color = color.white   'Default Normal Row Color
        Dim HalfColorTone As Integer

        ' CheckOnlyRow 0 checks the whole grid from row 1. Any other value compares only that row
        ' with the row above, and does nothing if the row above is row 0 or a data row (RowData >
        ' 0).
        If CheckOnlyRow = 0 Then
            'Check every data element
            iStartRow = 1
            iEndRow = LocalGrid.Rows - 1
        ElseIf CheckOnlyRow = 1 Then
            'Do not compare against a header row
            Exit Sub
        ElseIf LocalGrid.RowData(CheckOnlyRow - 1) > 0 Then
            'Do not compare against a data row
            Exit Sub
        Else
            'Check only the specified row and compare against the row above
            iStartRow = CheckOnlyRow - 1
            iEndRow = CheckOnlyRow
            NormalColor = NormalRowColor
        End If

        With LocalGrid
            For I As Integer = 1 To .Cols - 1
                PrevCellValue = ""
                FirstTimeThrough = True
                For K As Integer = iStartRow To iEndRow
                    CellValue = .TextMatrix(K, I)
                    ' The first row of each column, and the first row after a data row, is only a
                    ' baseline and is never marked. Example: rows 1 to 3 with RowData 0, 0, 5 and
                    ' texts A, B, B mark row 2 only, and row 4 starts a new baseline because row 3
                    ' is a data row.
                    If CellValue <> PrevCellValue And FirstTimeThrough = False Then
                        '   Set colors for data changes if the cell value changed from the value in the prev row.
                        Select Case MDPref.DataChangeType
                            Case 1
                                '   Background color only
                                SetGridCellColor(LocalGrid, MDPref.DataChangeColor, K, I)
                            Case 2
                                '   Boxed
                                .Row = K
                                .Col = I
                                If .RowData(K) > 0 And K < .Rows - 1 Then
                                    HalfColorTone = 1
                                Else
                                    HalfColorTone = 1
                                End If
                                .DrawOutlineBorder(.Row, .Col, 1)
                                .DrawBottomBorder(.Row, .Col, HalfColorTone)
                            Case 3
                                '   Both: Boxed and Background color
                                SetGridCellColor(LocalGrid, MDPref.DataChangeColor, K, I)
                                .Row = K
                                .Col = I
                                If .RowData(K) > 0 And K < .Rows - 1 Then
                                    HalfColorTone = 1
                                Else
                                    HalfColorTone = 1
                                End If
                                .DrawOutlineBorder(.Row, .Col, 1)
                                .DrawBottomBorder(.Row, .Col, HalfColorTone)
                        End Select
                    ElseIf CheckOnlyRow = K Then
                        '   Reset to the normal background color
                        Select Case MDPref.DataChangeType
                            ' Reached only in single-row mode, because in full-grid mode
                            ' CheckOnlyRow is 0 and K starts at 1. The unchanged row gets the
                            ' normal look back, with a bottom border of 0 on the last row or a
                            ' non-data row.
                            Case 1
                                '   Background color only
                                SetGridCellColor(LocalGrid, NormalColor, K, I)
                            Case 2
                                '   Boxed
                                .Row = K
                                .Col = I
                                If .RowData(K) > 0 And K < .Rows - 1 Then
                                    HalfColorTone = 1
                                Else
                                    HalfColorTone = 0
                                End If
                                .DrawOutlineBorder(.Row, .Col, 1)
                                .DrawBottomBorder(.Row, .Col, HalfColorTone)
                            Case 3
                                '   Both: Boxed and Background color
                                SetGridCellColor(LocalGrid, NormalColor, K, I)
                                .Row = K
                                .Col = I
                                If .RowData(K) > 0 And K < .Rows - 1 Then
                                    HalfColorTone = 1
                                Else
                                    HalfColorTone = 0
                                End If
                                .DrawOutlineBorder(.Row, .Col, 1)
                                .DrawBottomBorder(.Row, .Col, HalfColorTone)
                        End Select
                    End If
                    PrevCellValue = CellValue
                    FirstTimeThrough = False
                    If .RowData(K) > 0 Then
                        '   It's a data row. Don't compare against this row value to the next value.
                        PrevCellValue = ""
                        FirstTimeThrough = True
                    End If
                Next K
            Next I

            '   Clear the current cell
            .Row = -1
            .Col = -1
        End With
    End Sub

    Friend Sub ShowFormCenterOwner(ByRef OwnerForm As System.Windows.Forms.Form, ByRef ThisForm As System.Windows.Forms.Form)

        Dim X As Single
        Dim Y As Single
        With OwnerForm
            X = .Left + (.Width / 2)      'Form1 center (screen coords.)
            Y = .Top + (.Height / 2)
        End With
        With ThisForm
            ' Width and height of 0 are ignored because only X and Y are specified, so the form
            ' keeps its size. Example: owner Left 100 and Width 800 give a centre of 500, so a
            ' form 300 wide gets Left 350.
            .SetBounds(X - (.Width / 2),        'Centers Form2 over Form1.
                        Y - (.Height / 2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End With

    End Sub

    Friend Sub SetGridOutlineLevel(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Row As Integer, _
                              ByRef Col As Integer, ByRef lvl As Integer)
        With LocalGrid
            .IsSubtotal(Row) = True
            .RowOutlineLevel(Row) = lvl
        End With
    End Sub

    Private Sub FillBranch(ByRef LocalTreeNode As TreeNode, ByRef LocalListBox As RENVEVIAListBox, ByVal TreeLevel As Integer, ByVal NumLeadingSpaces As Integer, ByVal ShowFullPath As Boolean)
        'RECURSIVE - This adds the child nodes of LocalTreeNode to LocalListBox,
        '  indented by NumLeadingSpaces per tree level

        Dim NewTreeNode As New TreeNode
        Dim I As Integer
        Dim ItemText As String
        ' Errors are skipped only in EXE_Mode; otherwise they reach the caller.
        If EXE_Mode Then On Error Resume Next

        ' TreeLevel comes in as the parent's level, so children sit one level deeper. Example:
        ' NumLeadingSpaces 3 and TreeLevel 1 give children 6 leading spaces and grandchildren 9.
        ' Each node is listed before its own children.
        TreeLevel = TreeLevel + 1

        ItemText = "".PadLeft(NumLeadingSpaces * TreeLevel)
        With LocalTreeNode
            If .Nodes.Count > 0 Then
                For I = 0 To LocalTreeNode.Nodes.Count - 1
                    NewTreeNode = .Nodes.Item(I)
                    ' FullPath joins the node's ancestors using the TreeView's PathSeparator.
                    If ShowFullPath Then
                        LocalListBox.RENVEVIAListAdd(ItemText & LocalTreeNode.Nodes.Item(I).FullPath, -1)
                    Else
                        LocalListBox.RENVEVIAListAdd(ItemText & LocalTreeNode.Nodes.Item(I).Text, -1)
                    End If
                    'Call recursively
                    FillBranch(NewTreeNode, LocalListBox, TreeLevel, NumLeadingSpaces, ShowFullPath)


                Next I
            End If
        End With
    End Sub

    ''' <summary>
    ''' Flattens the tree into indented lines, one per node, and writes them to the name held in
    ''' FORMMDI.CMDialogSave. Cancel returns before anything is written.
    ''' </summary>
    Friend Sub SaveTreeToFile(ByRef LocalTVW As TreeView, ByVal NumLeadingSpaces As Integer, ByVal ShowFullPath As Boolean, ByVal SaveTitle As String)
        'Saves the filter criteria
        Dim ListBoxIDX As Integer
        Dim FileIndex As Integer
        Dim iResult As DialogResult
        Dim LocalListBox As RENVEVIAListBox
        Dim SaveTitleLocal As String = SaveTitle
        Dim SaveFilter As String = "Text (*.txt)|*.txt|Data (*.dat)|*.dat"
        Dim Description As String = ".txt"
        Dim Template As String = "*.txt"
        iResult = DisplaySaveFileDialog(SaveTitleLocal, SaveFilter, Description, Template, Nothing, Nothing, True)
        If iResult = DialogResult.Cancel Then Exit Sub
        ' A nonzero Err.Number is reported through CMDialogErrorCheck, and no file is written.
        If Err.Number <> 0 Then
            Dim msg As New System.Text.StringBuilder
            msg.AppendLine("The following error occurred while saving to file:")
            msg.AppendLine()
            msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(msg.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        Else
            'Changes Mouse Pointer to display Hourglass
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            LocalListBox = New RENVEVIAListBox
            TransferTreeViewToListBox(LocalTVW, LocalListBox, NumLeadingSpaces, ShowFullPath)

            FileIndex = FreeFile()

            ' OpenMode.Output creates the file or overwrites an existing one.
            FileOpen(FileIndex, FORMMDI.CMDialogSave.FileName, OpenMode.Output)

            With LocalListBox
                For ListBoxIDX = 0 To .RENVEVIAList.Count - 1
                    PrintLine(FileIndex, LocalListBox.RENVEVIAList.Item(ListBoxIDX).Name)
                Next ListBoxIDX
            End With

            FileClose(FileIndex)

            System.Windows.Forms.Cursor.Current = Cursors.Default 'Changes Mouse Pointer back to normal
        End If
    End Sub

    Public Sub CenterForm(ByRef ThisForm As System.Windows.Forms.Form)
    End Sub
    Public Sub CenterFormMDI(ByRef ThisForm As System.Windows.Forms.Form)
        'Centers a form over the Main MDI form, keeping it within the primary screen

        With ThisForm
            .SetBounds((FORMMDI.Left + (FORMMDI.Width - .Width) / 2), (FORMMDI.Top + (FORMMDI.Height - .Height) / 2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
            ' Bounds of the primary screen are used, not its working area. Left and Top are
            ' clamped before the right and bottom edges, so a form larger than the screen ends
            ' with a negative Left or Top. Example: screen width 1920, form width 600, centred
            ' Left 1500; 1500 + 600 > 1920, so Left becomes 1320.
            If .Left < 0 Then .Left = 0
            If .Top < 0 Then .Top = 0
            If .Left + .Width > Screen.PrimaryScreen.Bounds.Width Then .Left = Screen.PrimaryScreen.Bounds.Width - .Width
            If .Top + .Height > Screen.PrimaryScreen.Bounds.Height Then .Top = Screen.PrimaryScreen.Bounds.Height - .Height
        End With
    End Sub

    ''' <summary>
    ''' Aligns the chosen form either to the left or right of the GroupObj object in the Go library.
    ''' </summary>
    ''' <param name="frm">The form that will be aligned.</param>
    ''' <param name="obj">The GoObject that the form will be aligned to.  Usually the selected object.</param>
    ''' <remarks>The Go library must be added as a reference to your transaction.</remarks>
    Public Sub AlignForm(ByVal frm As Form, ByVal obj As GoObject, ByVal vw As GoView)

        ' Places frm beside obj, vertically centred on obj's top edge: to the left of obj when obj
        ' is in the right half of the primary screen, to the right otherwise. Example: screen 1920
        ' x 1080, obj at (1500, 800), form 400 x 300, DistMargin 32 is lower right; 800 - 150 +
        ' 300 = 950 fits, so Location is (1068, 650). StartPosition only has effect when a form is
        ' first shown, so call this before showing frm.
        Dim rectGoPoint1 As Point                              'Screen location point
        Dim ScreenMarginTop As Integer = 64                     'Pixels at the top of the screen that the aligned form will not extend above.  
        Dim DistMargin As Integer = 32                          'Margin between form and reference object.

        'Get the Go object's location as a point
        rectGoPoint1 = vw.PointToScreen(New Point(obj.Left, obj.Top))

        ' Only the primary screen is tested, so an object shown on another monitor counts as off
        ' screen and the form is centred.
        If (rectGoPoint1.X < 0) Or (rectGoPoint1.X > Screen.PrimaryScreen.Bounds.Width) Or _
            (rectGoPoint1.Y < 0) Or (rectGoPoint1.Y > Screen.PrimaryScreen.Bounds.Height) Then
            'The go object is not visible on the screen. Place the form in the screen center.
            frm.StartPosition = FormStartPosition.CenterScreen
        Else
            frm.StartPosition = FormStartPosition.Manual    'Necessary to ensure frm.Location coords are respected.
            'See if the Go object is in the left or right side of the screen
            If rectGoPoint1.X > Screen.PrimaryScreen.Bounds.Width / 2 Then
                'Right side of screen.
                If (rectGoPoint1.Y > Screen.PrimaryScreen.Bounds.Height / 2) And (rectGoPoint1.X > frm.Width + DistMargin) Then
                    'Lower Right quadrant
                    If rectGoPoint1.Y - (frm.Height / 2) + frm.Height > Screen.PrimaryScreen.Bounds.Height Then
                        'Form too tall to fit below go object; place form at bottom of screen
                        frm.Location = New Point(rectGoPoint1.X - frm.Width - DistMargin, _
                                                 Screen.PrimaryScreen.Bounds.Height - frm.Height - ScreenMarginTop)
                    Else    'Form will fit fully below the Go object
                        ' In both too-tall cases the form is kept ScreenMarginTop pixels inside
                        ' the screen, at the bottom edge as well as the top.
                        frm.Location() = New Point(rectGoPoint1.X - frm.Width - DistMargin,
                                                  rectGoPoint1.Y - (frm.Height / 2))
                    End If
                ElseIf (rectGoPoint1.Y < Screen.PrimaryScreen.Bounds.Height / 2) And (rectGoPoint1.X > frm.Width + DistMargin) Then
                    'Upper Right quadrant
                    If rectGoPoint1.Y - (frm.Height / 2) < 0 Then
                        'Form too tall to fit above the go object; place top of form at top of screen
                        frm.Location = New Point(rectGoPoint1.X - frm.Width - DistMargin, ScreenMarginTop)
                    Else    'Form will fit fully above the Go object
                        frm.Location() = New Point(rectGoPoint1.X - frm.Width - DistMargin,
                                                  rectGoPoint1.Y - (frm.Height / 2))
                    End If
                Else    'There is not enough room to the left of the object.  Stick it in the center
                    frm.StartPosition = FormStartPosition.CenterScreen
                End If
            Else 'Left side of screen

                ' The left-side room test and position add a fixed 32 to DistMargin, so the form
                ' starts 64 pixels right of obj's left edge. As on the right side, the Y tests are
                ' strict, so obj exactly at half the screen height matches neither quadrant and
                ' the form is centred.
                If (rectGoPoint1.Y > Screen.PrimaryScreen.Bounds.Height / 2) And (Screen.PrimaryScreen.Bounds.Width - rectGoPoint1.X > frm.Width + 32 + DistMargin) Then
                    'Lower Left quadrant
                    If rectGoPoint1.Y - (frm.Height / 2) + frm.Height > Screen.PrimaryScreen.Bounds.Height Then
                        'Form too tall to fit below go object; place the bottom of the form at the bottom of the screen.
                        frm.Location = New Point(rectGoPoint1.X + 32 + DistMargin, _
                                                 Screen.PrimaryScreen.Bounds.Height - frm.Height - ScreenMarginTop)
                    Else    'Form will fit fully below the Go object
                        frm.Location() = New Point(rectGoPoint1.X + 32 + DistMargin,
                                                  rectGoPoint1.Y - (frm.Height / 2))
                    End If
                ElseIf (rectGoPoint1.Y < Screen.PrimaryScreen.Bounds.Height / 2) And (Screen.PrimaryScreen.Bounds.Width - rectGoPoint1.X > frm.Width + 32 + DistMargin) Then
                    'Upper Left quadrant
                    If rectGoPoint1.Y - (frm.Height / 2) < 0 Then
                        'Form too tall to fit above the go object; place top of form at top of screen
                        frm.Location = New Point(rectGoPoint1.X + 32 + DistMargin, ScreenMarginTop)
                    Else    'Form will fit fully above the Go object
                        frm.Location() = New Point(rectGoPoint1.X + 32 + DistMargin,
                                                  rectGoPoint1.Y - (frm.Height / 2))
                    End If
                Else    'There is not enough room to the right of the object.  Stick it in the center
                    frm.StartPosition = FormStartPosition.CenterScreen
                End If 'Lower left quadrant
            End If 'Left quadrant
        End If 'Go object is in view
    End Sub

    ''' <summary>
    ''' Only direct children of opts are visited; radio buttons in nested containers are not
    ''' cleared.
    ''' </summary>
    Friend Sub ClearOptions(ByRef opts As System.Windows.Forms.Control)
        'Sets all radio buttons on the passed Control (opts) to False.
        'Reference ClearOptions(Me.MyGroupBoxOnForm)

        For Each ctl As Control In opts.Controls
            If TypeOf ctl Is RadioButton Then
                CType(ctl, Object).Checked = False
            End If
        Next ctl
    End Sub

    Friend Sub ClearOptionsOnForm(ByRef SourceForm As Form)
        'Sets all radio buttons on the passed Form to False.
        'Reference ClearOptionsOnForm(Me)

        Dim FieldIdx As Integer

        With SourceForm
            ' Only the form's own Controls collection is walked, so radio buttons inside group
            ' boxes or panels keep their state; use ClearOptions on those containers.
            For FieldIdx = 0 To .Controls.Count - 1
                Err.Clear()
                If TypeOf .Controls(FieldIdx) Is System.Windows.Forms.RadioButton Then
                    CType(.Controls(FieldIdx), Object).Checked = False
                End If
            Next FieldIdx
        End With
        ' Leaves Err.Number at zero for the caller.
        Err.Clear()
    End Sub


End Module
