' Builds a searchable list of the model's pipes and junctions and takes the user to the one
' picked. Init creates a seven-column table once and fills it through RefreshData from PipeObj and
' JctObj. FilterList then copies the matching rows into a new DataView bound to GRD_Search, so
' Init must run before FilterList. A click runs SelectItem, which reads the row's kind and array
' index and, depending on the active primary window, scrolls the input or output grids or selects
' and centers the object in the workspace diagram, then hides the control. Hover and wheel moves
' change the current row and show an HTML tooltip with the object's data.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports Northwoods.Go

Friend Class SearchWkspcObjects_UC
    Inherits UserControl

    ''' <summary>
    ''' Created only on the first Init call; once it is set, later calls reuse the existing table
    ''' schema.
    ''' </summary>
    Private SearchDataset As DataSet
    Private SearchTable As DataTable
    ''' <summary>
    ''' Shared tooltip, hidden when an item is selected and whenever the control's visibility
    ''' changes.
    ''' </summary>
    Private tooltip As New AFTTooltipHTML2
    ''' <summary>
    ''' Raised after every scroll of GRD_Search.
    ''' </summary>
    Friend Event gridScrolled()
    ''' <summary>
    ''' Replaced on each FilterList call with a view over a fresh copy of the matching rows.
    ''' </summary>
    Private SearchView As DataView
    ''' <summary>
    ''' Last tooltip text shown; GetTooltip redisplays only when the new text differs.
    ''' </summary>
    Dim prevttext As String
    ''' <summary>
    ''' Set when the pointer enters the grid and cleared by the wheel, so after a wheel move the
    ''' hover tracking in MouseMove stays off until the pointer enters again.
    ''' </summary>
    Dim MouseEntered As Boolean
    ''' <summary>
    ''' True only while the pointer is inside the grid.
    ''' </summary>
    Friend Property MouseOver As Boolean = False

    ''' <summary>
    ''' Clears and rebuilds every row, so SearchTable must already exist. An exception is reported
    ''' and stops the fill, leaving only the rows added before it.
    ''' </summary>
    Public Sub RefreshData()
        SearchTable.Rows.Clear()

        'Fill search data for Supply Pipes
        Try
            For Each Supply In PipeObj
                If Supply Is Nothing Then Continue For
                ' Entries whose index is 0 are left out of the list.
                If Supply.PipeIndex = 0 Then
                    Continue For
                Else
                    Dim dRow1 As DataRow = SearchTable.NewRow()
                    ' Icon value 0 marks a pipe; SelectItem and OwnerDrawCell both test for the
                    ' text "0".
                    dRow1.Item(0) = 0 ' for Icon Type Value, show Pipe or Junctions in the list
                    dRow1.Item(1) = Supply.PipeIndex ' Unique Index - Of Grid Row Index
                    dRow1.Item(2) = "P" & Supply.Number.ToString
                    dRow1.Item(3) = Supply.Name
                    ' Number 12 named Main gives "P12", six padding spaces, one separator space,
                    ' then "Main", so names line up after numbers of up to eight characters.
                    dRow1.Item(4) = "P" & Supply.Number.ToString.PadRight(8) & " " & Supply.Name 'ListName
                    dRow1.Item(5) = (Supply.Notes & "").ToUpper 'Notes Text to Upper, Nothing as empty
                    ' GetTooltip splits this on the space into a kind ("0" pipe, "1" junction) and
                    ' the zero-padded number, e.g. "0 00000012".
                    dRow1.Item(6) = "0 " & Format(Supply.Number, "00000000")  'Icon text
                    SearchTable.Rows.Add(dRow1)
                End If
            Next Supply

            'Fill search data for Junctions
            For Each Junction In JctObj
                If Junction Is Nothing Then Continue For
                If Junction.JctIndex = 0 Then
                    Continue For
                Else
                    Dim dRow1 As DataRow = SearchTable.NewRow()
                    ' The junction type goes into Icon; any value other than "0" is handled as a
                    ' junction when selecting and drawing.
                    dRow1.Item(0) = Junction.JctType
                    dRow1.Item(1) = Junction.JctIndex
                    dRow1.Item(2) = "J" & Junction.Number.ToString
                    dRow1.Item(3) = Junction.Name
                    dRow1.Item(4) = "J" & Junction.Number.ToString.PadRight(8) & " " & Junction.Name 'ListName
                    dRow1.Item(5) = (Junction.Notes & "").ToUpper  'Notes, Nothing as empty
                    dRow1.Item(6) = "1 " & Format(Junction.Number, "00000000")  'Icon text
                    SearchTable.Rows.Add(dRow1)
                End If
            Next Junction
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' True only when the whole string is one or more ASCII letters or digits; an empty string
    ''' gives False.
    ''' </summary>
    Private Function IsAlphaNum(strInputText As String) As Boolean
        Dim IsValid = False
        If System.Text.RegularExpressions.Regex.IsMatch(strInputText, "^[a-zA-Z0-9]+$") Then
            IsValid = True
        Else
            IsValid = False
        End If
        Return IsValid
    End Function

    ''' <summary>
    ''' Builds the schema only once and refills the rows on every call. The grid is unbound here and
    ''' is bound again only by FilterList.
    ''' </summary>
    Friend Sub Init(ByRef SavedText As String)
        If SearchDataset Is Nothing Then
            SearchDataset = New DataSet()

            'Creating columns for search data table
            SearchTable = New DataTable("Search")
            ' Every column is a String, which FilterList's Field(Of String) reads depend on.
            Dim clmnIcon As DataColumn = New DataColumn("Icon", GetType(String))
            Dim clmnIndex As DataColumn = New DataColumn("Index", GetType(String))
            Dim clmnNumber As DataColumn = New DataColumn("Number", GetType(String))
            Dim clmnName As DataColumn = New DataColumn("Name", GetType(String))
            Dim clmnNumberName As DataColumn = New DataColumn("NumberName", GetType(String))
            Dim clmnText As DataColumn = New DataColumn("Text", GetType(String))
            Dim clmnTypeIndex As DataColumn = New DataColumn("TypeIndex", GetType(String))

            SearchTable.Columns.Add(clmnIcon)
            SearchTable.Columns.Add(clmnIndex)
            SearchTable.Columns.Add(clmnNumber)
            SearchTable.Columns.Add(clmnName)
            SearchTable.Columns.Add(clmnNumberName)
            SearchTable.Columns.Add(clmnText)
            SearchTable.Columns.Add(clmnTypeIndex)

            SearchDataset.Tables.Add(SearchTable)
        End If

        Dim userInput As String = SavedText

        GRD_Search.DataSource = Nothing
        Cursor = Cursors.WaitCursor
        RefreshData()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists the rows whose NumberName or Notes text contains the given text, ignoring case.
    ''' </summary>
    Friend Sub FilterList(ByVal txt As String)
        Try
            Dim curText As String = txt
            ' Nothing becomes "", and Contains("") is true for every row, so empty text lists all
            ' objects.
            If curText Is Nothing Then curText = ""
            Dim LQuery = From dataRows As DataRow In SearchTable Where dataRows.Field(Of String)("NumberName").ToUpper.Contains(curText.ToUpper) OrElse
                dataRows.Field(Of String)("Text").ToUpper.Contains(curText.ToUpper)

            Dim dataTable As DataTable
            ' CopyToDataTable throws when there are no rows, so an empty clone keeps the grid's
            ' column layout instead.
            If LQuery.Any Then
                dataTable = LQuery.CopyToDataTable()
            Else
                dataTable = SearchTable.Clone
            End If

            ' The view wraps a copy, so sorting or changes in the grid never touch SearchTable.
            SearchView = New DataView(dataTable)

            GRD_Search.DataSource = SearchView

            GRD_Search.Editable = EditableSettings.flexEDNone
            GRD_Search.SelectionMode = SelModeSettings.flexSelectionListBox
            GRD_Search.ExtendLastCol = True
            GRD_Search.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            Try
                ' Grid column numbers run one above the table's columns (grid column 7 holds
                ' TypeIndex, as GetTooltip reads it), so only Number and Name stay visible. Layout
                ' errors are ignored so the list still shows.
                GRD_Search.ColumnCollection.Item(0).Visible = False
                GRD_Search.ColumnCollection.Item(1).Visible = False
                GRD_Search.ColumnCollection.Item(2).Visible = False
                GRD_Search.ColumnCollection.Item(3).Width = 40
                GRD_Search.ColumnCollection.Item(4).Width = 40
                GRD_Search.ColumnCollection.Item(5).Visible = False
                GRD_Search.ColumnCollection.Item(6).Visible = False
                GRD_Search.ColumnCollection.Item(7).Visible = False
                ' Hides the header row, leaving only data rows from row 1 down.
                GRD_Search.RowHidden(0) = True
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
        ' The width is set back to its fixed size after every filter.
        Width = 140
    End Sub

    Private Sub GRD_Search_AfterScroll(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles GRD_Search.AfterScroll
        RaiseEvent gridScrolled()
    End Sub

    Friend Sub GRD_Search_MouseClick(sender As Object, e As MouseEventArgs) Handles GRD_Search.MouseClick
        SelectItem()
    End Sub

    ''' <summary>
    ''' Row 0 is the hidden header, so any row below 1 means nothing is chosen.
    ''' </summary>
    Friend Sub SelectItem()
        tooltip.Hide(Me)
        Dim Rowx As Integer = GRD_Search.Row
        If Rowx < 1 Then Exit Sub
        ' Grid column 1 holds the Icon kind and column 2 the position in PipeObj or JctObj.
        Dim Tagx As Integer = GRD_Search.Cell(CellPropertySettings.flexcpText, GRD_Search.Row, 1)
        Dim PJPx As Integer = GRD_Search.Cell(CellPropertySettings.flexcpText, GRD_Search.Row, 2)

        Dim tag2text As String = GRD_Search.Cell(CellPropertySettings.flexcpText, GRD_Search.Row, 3) & " " & GRD_Search.Cell(CellPropertySettings.flexcpText, GRD_Search.Row, 4)
        ' The graph results and visual report windows take no action, but the control is still
        ' hidden below.
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW

            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                If Tagx = 0 Then
                    FindGridObject(PrimaryWindowEnum.MODEL_DATA_WINDOW, ComponentData.objtypesEnum.objtypePipe, PipeObj(PJPx).Number)
                Else
                    FindGridObject(PrimaryWindowEnum.MODEL_DATA_WINDOW, ComponentData.objtypesEnum.objtypeJct, JctObj(PJPx).Number)
                End If

            Case PrimaryWindowEnum.OUTPUT_WINDOW
                If Tagx = 0 Then
                    FindGridObject(PrimaryWindowEnum.OUTPUT_WINDOW, ComponentData.objtypesEnum.objtypePipe, PipeObj(PJPx).Number)
                Else
                    FindGridObject(PrimaryWindowEnum.OUTPUT_WINDOW, ComponentData.objtypesEnum.objtypeJct, JctObj(PJPx).Number)
                End If

            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW

            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                If Tagx = 0 Then
                    FindWorkspaceObject(PipeObj(PJPx))
                Else
                    FindWorkspaceObject(JctObj(PJPx))
                End If
        End Select
        Hide()
    End Sub

    ''' <summary>
    ''' Receives the object's Number rather than its array index, because the grids are searched by
    ''' number.
    ''' </summary>
    Private Sub FindGridObject(window As PrimaryWindowEnum, obj As ComponentData.objtypesEnum, Tag As Integer)
        Select Case window
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                Select Case obj
                    Case ComponentData.objtypesEnum.objtypePipe
                        For Each tab1 As RENVEVIATabPage In FORMOutput.TAB_PipeOutput.TabPages
                            FindInGrid(tab1, Tag)
                        Next
                    Case ComponentData.objtypesEnum.objtypeJct
                        For Each tab2 As RENVEVIATabPage In FORMOutput.TAB_JunctionOutput.TabPages
                            FindInGrid(tab2, Tag)
                        Next
                End Select
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                Select Case obj
                    Case ComponentData.objtypesEnum.objtypePipe
                        For Each tab1 As RENVEVIATabPage In FORMInput.TAB_MDPipes.TabPages
                            FindInGrid(tab1, Tag)
                        Next
                    Case ComponentData.objtypesEnum.objtypeJct
                        For Each tab2 As RENVEVIATabPage In FORMInput.TAB_MDJunctions.TabPages
                            FindInGrid(tab2, Tag)
                        Next
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Searches every classic flex grid on the tab page, and each grid that has a match scrolls to
    ''' it.
    ''' </summary>
    Sub FindInGrid(tab As RENVEVIATabPage, findInt As Integer)
        For Each ctrl1 As Control In tab.Controls
            If TypeOf ctrl1 Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
                Dim grid2 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = ctrl1
                ' Searches column 0 from row 0 for the whole cell, not case-sensitive; a row index
                ' of -1 means no match, and the "X" retry below follows the same rule.
                Dim Idx As Integer = grid2.FindRow(findInt.ToString, 0, 0, False, True)
                If Idx = -1 Then
                    'search for Tank or pump with Tower
                    Idx = grid2.FindRow("X" & findInt.ToString, 0, 0, False, True)
                End If
                ' Ancestor scenario rows read "12 - Base", so they match on the number and dash.
                If Idx = -1 Then Idx = grid2.FindRow(findInt.ToString & " - ", 0, 0, False, False)
                ' Putting the row at the top and then selecting all of its columns brings the
                ' whole row into view.
                If Idx > -1 Then
                    grid2.TopRow = Idx
                    grid2.Select(Idx, 0, Idx, grid2.Cols - 1, True) 'ReSelect row so grid scrolls into view
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clearing first leaves the chosen junction as the only selected diagram object before
    ''' centering.
    ''' </summary>
    Private Sub FindWorkspaceObject(obj As JunctionCommon)
        FORMWorkspace.DiagramWS.Selection.Clear()
        FORMWorkspace.DiagramWS.Selection.Add(obj.GoJunction)
        obj.Selected = True
        obj.GoJunction.InvalidateViews()
        FindWorkspaceObject()
    End Sub

    ''' <summary>
    ''' Same steps as the junction overload, applied to the pipe's diagram link.
    ''' </summary>
    Private Sub FindWorkspaceObject(obj As Pipe_Cls)
        FORMWorkspace.DiagramWS.Selection.Clear()
        FORMWorkspace.DiagramWS.Selection.Add(obj.GoPipe)
        obj.Selected = True
        obj.GoPipe.InvalidateViews()
        FindWorkspaceObject()
    End Sub

    ''' <summary>
    ''' With one selected object the view centers on its location; otherwise it centers on the
    ''' selection without rescaling. The status bar and diagram are then refreshed.
    ''' </summary>
    Private Sub FindWorkspaceObject()
        If FORMWorkspace.DiagramWS.Selection.Count = 1 Then
            Dim selectListIterator As GoCollectionEnumerator = FORMWorkspace.DiagramWS.Selection.GetEnumerator()
            selectListIterator.MoveNext()
            FORMWorkspace.DiagramWS.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.Point, selectListIterator.Current.Location)
        Else
            FORMWorkspace.DiagramWS.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.SelectionNoRescale, New Point(0, 0))
        End If
        FORMMDI.UpdateStatusBarObjectInfo(False, False)
        FORMWorkspace.DiagramWS.Invalidate()
    End Sub

    Private Sub GRD_Search_MouseEnter(sender As Object, e As EventArgs) Handles GRD_Search.MouseEnter
        MouseEntered = True
        MouseOver = True
    End Sub

    Private Sub GRD_Search_MouseLeave(sender As Object, e As EventArgs) Handles GRD_Search.MouseLeave
        MouseOver = False
    End Sub

    ''' <summary>
    ''' While hover tracking is on, the row under the pointer becomes the current row and its
    ''' tooltip is shown; middle-button drags are ignored.
    ''' </summary>
    Private Sub GRD_Search_MouseMove(sender As Object, e As MouseEventArgs) Handles GRD_Search.MouseMove
        If MouseEntered = True Then
            If e.Button = MouseButtons.Middle Then
                Exit Sub
            End If
            Try
                Dim ht As C1.Win.C1FlexGrid.HitTestInfo = GRD_Search.HitTest(e.Location)
                ' Errors from hit-testing or setting the row are ignored, so hovering never raises
                ' an error.
                GRD_Search.Row = ht.Row
                GetTooltip()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the tooltip for the current row from the object's full data and shows it beside the
    ''' grid.
    ''' </summary>
    Public Sub GetTooltip()
        tooltip.BackColor = Color.AliceBlue
        If GRD_Search.Row > 0 Then
            If GRD_Search.Rows > 0 And GRD_Search.Cols > 6 Then
                Dim textstring As String
                ' For "0 00000012" this gives "0" and "00000012"; CInt makes 12, which goes to
                ' PipeIndexFromTag to find the pipe.
                Dim Tagx As String() = GRD_Search.Cell(CellPropertySettings.flexcpText, GRD_Search.Row, 7).Split(" ")
                If Tagx(0) = "0" Then
                    textstring = globalToolTipText(PipeObj(PipeIndexFromTag(CInt(Tagx(1)))), PopUpConstants.popupAllData, True)
                Else
                    textstring = globalToolTipText(JctObj(JctIndexFromTag(CInt(Tagx(1)))), PopUpConstants.popupAllData, True)
                End If
                Dim ttiptime As Integer = 300
                ' Text that includes output data gets twice the display time, 600 instead of 300.
                If textstring.Contains("OUTPUT") Then ttiptime = 600
                If prevttext <> textstring Then
                    ' Placed at the grid's right edge, level with the top of the current row.
                    tooltip.ShowToolTipHTML(textstring, Me, New Point(GRD_Search.Width, GRD_Search.GetCellRect(GRD_Search.Row, 0).Y), ttiptime)
                    prevttext = textstring
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the Enter key as handled so it produces no keypress.
    ''' </summary>
    Private Sub C1Combo1_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Steps the current row down or up one row per wheel event, held between row 1 and the last
    ''' row, and turns hover tracking off.
    ''' </summary>
    Private Sub GRD_Search_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Search.MouseWheel
        MouseEntered = False
        If e.Delta < 0 Then
            If GRD_Search.Row < GRD_Search.Rows - 1 Then GRD_Search.Row += 1
        Else
            If GRD_Search.Row > 1 Then GRD_Search.Row -= 1
        End If
        GetTooltip()
    End Sub

    Private Sub GRD_Search_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Search.OwnerDrawCell
        ' Rows in the grid's selection are left to the grid's own drawing.
        If GRD_Search.Selection.ContainsRow(e.Row) Then Exit Sub
        ' The current cell is painted with the grid's selection colors.
        If GRD_Search.Row = e.Row And GRD_Search.Col = e.Col Then
            ' Draw a selected row
            e.Graphics.FillRectangle(New SolidBrush(GRD_Search.BackColorSel), e.Bounds)
            e.Graphics.DrawString(e.Text, GRD_Search.Font, New SolidBrush(GRD_Search.ForeColorSel), e.Bounds.Location)
        Else
            ' Rows with kind "0" (pipes) get a light blue background and junction rows a light
            ' yellow one.
            If GRD_Search.Cell(CellPropertySettings.flexcpText, e.Row, 1).ToString = "0" Then
                e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
            Else
                e.Graphics.FillRectangle(Brushes.LightYellow, e.Bounds)
            End If
            e.DrawCell(DrawCellFlags.Content)
        End If
    End Sub

    ''' <summary>
    ''' Hides any open tooltip both when the control is shown and when it is hidden.
    ''' </summary>
    Private Sub SearchUserControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        tooltip.Hide(Me)
    End Sub
End Class
