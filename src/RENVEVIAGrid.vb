' Extends the classic-API FlexGrid with owner-drawn cells and its own multi-cell selection. Each
' cell's Data property holds a RENVEVIACellDataStruct whose colors, font style, alignment,
' hatching, border thicknesses, radio state and note id drive OnOwnerDrawCell. InitRENVEVIAGrid
' must run first: it turns on owner drawing, chooses header colors by parent form name and puts a
' default struct in every cell, which the Draw*Border methods then read and write back. Mouse-down
' and mouse-move build a set of (row, column) pairs, separate from the grid's own Selection, that
' mouse-up commits. CalculateFromSelection, CopySelection, RowSelected and painting all read that
' set, and DeleteCol acts on MouseDownCol.
Imports DevExpress.Utils.Drawing

''' <summary>
''' Cell properties are reached through the classic Cell(CellPropertySettings, row, col), TextMatrix
''' and Item accessors, and the selection code starts its loops at row 1 and column 1, treating row
''' 0 and column 0 as headers.
''' </summary>
Public Class RENVEVIAGrid
    Inherits C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public HaveRENVEVIADrawGrid As Boolean = False  'to allow quick switch to disable drawing for debug, must set to TRUE to enable it
    Public SupressDrawing As Boolean = False 'to allow quick switch to disable drawing on owner draw
    ''' <summary>
    ''' Set only by InitRENVEVIAGrid, which uses it to choose which saved preference set supplies
    ''' the header colors.
    ''' </summary>
    Dim ParentFormName As String
    ''' <summary>
    ''' Set by a Ctrl-click that removes a cell and cleared on mouse-up; while it is set,
    ''' OnMouseMove returns at once, so neither drag selection nor the note pop-up runs for the rest
    ''' of that press.
    ''' </summary>
    Private DisableDragSelect As Boolean = False
    ''' <summary>
    ''' Committed selection as (row, column) tuples. Tuple compares by value, so Contains and Remove
    ''' match any equal pair created later. It is independent of the grid's own Selection and is
    ''' what painting, statistics, copying and RowSelected read.
    ''' </summary>
    Private SelectedCells As New HashSet(Of Tuple(Of Integer, Integer))
    ''' <summary>
    ''' Cells covered by a drag or Shift-click still in progress; painted as selected alongside
    ''' SelectedCells and merged into it by OnMouseUp. Each mouse move rebuilds it, so shrinking a
    ''' drag drops cells without touching the committed set.
    ''' </summary>
    Private selectedCellsWhileDragging As New HashSet(Of Tuple(Of Integer, Integer))
    ''' <summary>
    ''' Anchor cell for drag and Shift-click ranges, set by a plain, Ctrl or outside click; a header
    ''' click resets it to Nothing, after which Shift-click on a cell does nothing until a cell is
    ''' clicked again.
    ''' </summary>
    Private startCell As Tuple(Of Integer, Integer) = Nothing
    ''' <summary>
    ''' Anchor row for Shift-click on row headers; -1 until the first row-header click, and a
    ''' Shift-click on a row header while it is -1 is ignored.
    ''' </summary>
    Private startRowHeader As Integer = -1
    ''' <summary>
    ''' Anchor column for Shift-click on column headers, with the same -1 rule as startRowHeader.
    ''' </summary>
    Private startColHeader As Integer = -1
    ''' <summary>
    ''' Background for fixed-row cells whose struct has no FixedBackColor; InitRENVEVIAGrid sets
    ''' this and GridFixedColColor from the parent form's preferences.
    ''' </summary>
    Public GridFixedRowColor As New Color
    Public GridFixedColColor As New Color
    ''' <summary>
    ''' When True, every unselected cell is painted on white with black text from IdealTextColor,
    ''' ignoring per-cell, inverted and header colors; a TextColorSet color and hatching still
    ''' apply.
    ''' </summary>
    Public ShowBlackAndWhite As Boolean

    ''' <summary>
    ''' BorderWidth multiplies each thickness stored in a cell struct to give the pixel size of a
    ''' border band, and BorderBrush fills those bands; SetGridBorderColor changes the brush color
    ''' together with BorderPen.
    ''' </summary>
    Private BorderPen As New Pen(Color.Black)
    Private BorderBrush As New SolidBrush(Color.Black)
    Private BorderWidth As Integer = 1
    ''' <summary>
    ''' Backing field for MouseDownCol, which DeleteCol reads as the column to delete.
    ''' </summary>
    Private mvarMouseDownCol As Integer '9/13/20
    Private mvarMouseDownRow As Integer '9/13/20
    Private mvarGridCollapsed As Boolean = True

    Property GridCollapsed() As Boolean
        Get
            GridCollapsed = mvarGridCollapsed
        End Get
        Set(ByVal vNewValue As Boolean)
            mvarGridCollapsed = vNewValue
        End Set
    End Property

    ''' <summary>
    ''' Set by callers outside this class; DeleteCol uses the value both as the grid column to
    ''' remove and as the index into the matching output display-order array.
    ''' </summary>
    Property MouseDownCol() As Integer
        Get
            MouseDownCol = mvarMouseDownCol
        End Get
        Set(ByVal vNewValue As Integer)
            mvarMouseDownCol = vNewValue
        End Set
    End Property

    Property MouseDownRow() As Integer
        Get
            MouseDownRow = mvarMouseDownRow
        End Get
        Set(ByVal vNewValue As Integer)
            mvarMouseDownRow = vNewValue
        End Set
    End Property

    ''' <summary>
    ''' Invalidates the whole control before the base processes the key, so every owner-drawn cell
    ''' is repainted after keyboard navigation or edits.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Invalidate()
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Does three jobs in order: repaints when the pointer is over any row but 0, extends a
    ''' left-button drag from startCell into selectedCellsWhileDragging, and shows or hides NoteForm
    ''' for the cell under the pointer. The drag part works only after OnMouseDown has set
    ''' startCell. The note part is skipped while DisableDragSelect is set or NoteForm is being
    ''' edited, so an open editor is neither moved nor hidden.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)

        If MouseRow <> 0 Then
            Invalidate()
        End If

        'Drag To Select While Mouse Down 
        If DisableDragSelect Then Exit Sub
        ' Control.MouseButtons reads the live button state rather than e.Button, so the range
        ' keeps growing for as long as the left button is held down.
        If (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left Then
            If startCell IsNot Nothing Then
                Dim cellInfo As C1.Win.C1FlexGrid.HitTestInfo = HitTest(e.Location)
                ' Only moves over data cells change the range; moving over headers or empty space
                ' leaves the last rectangle in place.
                If cellInfo.Type = C1.Win.C1FlexGrid.HitTestTypeEnum.Cell Then
                    Dim currentRow As Integer = Convert.ToInt32(cellInfo.Row)
                    Dim currentCol As Integer = Convert.ToInt32(cellInfo.Column)
                    Dim currentCell As Tuple(Of Integer, Integer) = Tuple.Create(currentRow, currentCol)

                    ' The range is the rectangle between anchor and pointer in either direction:
                    ' anchor (5,3) and pointer (2,4) give rows 2 to 5 and columns 3 to 4.
                    Dim minRow As Integer = Math.Min(startCell.Item1, currentRow)
                    Dim maxRow As Integer = Math.Max(startCell.Item1, currentRow)
                    Dim minCol As Integer = Math.Min(startCell.Item2, currentCol)
                    Dim maxCol As Integer = Math.Max(startCell.Item2, currentCol)

                    selectedCellsWhileDragging.Clear()

                    Dim iRow = minRow
                    Do While iRow <= maxRow
                        For iCol = minCol To maxCol
                            selectedCellsWhileDragging.Add(Tuple.Create(iRow, iCol))
                        Next

                        ' A collapsed node row is itself selected, then the walk jumps to the next
                        ' visible node's row, so its hidden child rows are left out: node row 3
                        ' collapsed over rows 4 and 5, with the next visible node at row 6, goes 3
                        ' then 6. Without a next visible node the walk moves on by one row.
                        Dim cNode As C1.Win.C1FlexGrid.Node = GetNode(iRow)
                        If IsCollapsed(iRow) AndAlso cNode IsNot Nothing Then
                            If cNode.NextVisibleNode IsNot Nothing Then
                                iRow = GetNode(iRow).NextVisibleNode.Row.Index
                            Else
                                iRow = iRow + 1
                            End If
                        Else
                            iRow = iRow + 1
                        End If
                    Loop

                    Invalidate()
                End If

            End If
        End If


        'Note Display

        If NoteForm.Editing Then Exit Sub

        ' Only a data cell (row and column above 0) whose data is a struct with NoteId above 0
        ' shows NoteForm; every other position hides it, so moving off a noted cell closes the
        ' note.
        Dim cel As C1.Win.C1FlexGrid.HitTestInfo = HitTest(e.Location)

        If cel.Column > 0 And cel.Row > 0 Then
            ' Cells whose data is not a struct, for example before InitCellDataStructForGrid has
            ' run, fall through to Hide.
            If (TypeOf Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, cel.Row, cel.Column) Is RENVEVIACellDataStruct) Then
                Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, cel.Row, cel.Column), RENVEVIACellDataStruct)
                If localCData.NoteId > 0 Then
                    Dim L As Single = Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, cel.Row, cel.Column)
                    Dim T As Single = Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpTop, cel.Row, cel.Column)
                    Dim W As Single = Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, cel.Row, cel.Column)
                    NoteForm.LoadNote(localCData.NoteId)
                    ' Places the note at the cell's top-right corner: L + W and T are
                    ' grid-relative, so PointToScreen converts them to the screen coordinates a
                    ' form location needs.
                    NoteForm.Location = PointToScreen(New Point(L + W, T))
                    If NoteForm.Note.NoteWidth > 0 And NoteForm.Note.NoteHeight > 0 Then 'If a size was saved, use it
                        NoteForm.Size = New Size(NoteForm.Note.NoteWidth, NoteForm.Note.NoteHeight)
                    Else
                        NoteForm.Size = New Size(200, 200)
                    End If
                    ' If the note's bottom would pass the primary screen's height, it is moved up
                    ' by its own height; for example, a note anchored at Y 900 with height 200 on
                    ' a 1000-pixel screen moves to Y 700. Only the bottom edge is checked.
                    If NoteForm.Location.Y + NoteForm.Height > My.Computer.Screen.Bounds.Height Then
                        NoteForm.Location = New Point(NoteForm.Location.X, NoteForm.Location.Y - NoteForm.Height)
                    End If

                    ' Keeps keyboard focus on the grid while the note is shown; any failure, such
                    ' as FindForm returning Nothing, is swallowed so the note still appears.
                    Try
                        If FindForm.ActiveControl Is Me Then
                        Else
                            FindForm.ActiveControl = Me
                        End If
                    Catch ex As Exception
                    End Try
                    NoteForm.Show()
                Else
                    NoteForm.Hide()
                End If
            Else
                NoteForm.Hide()
            End If
        Else
            NoteForm.Hide()
        End If

    End Sub


    ''' <summary>
    ''' Replaces the base sizing with a measurement of every row's text, header row included, in the
    ''' grid font using TextRenderer. The SortedList is keyed by width, so duplicates are skipped
    ''' and widths are sorted ascending, and its last value is the widest text plus 10 pixels;
    ''' widths 40, 75 and 60 give 85. Hidden columns and a grid with no rows keep their width.
    ''' </summary>
    Public Overrides Sub AutoSizeCol(ByVal col As Integer)

        If ColHidden(col) Then Exit Sub

        Dim len As Integer
        Dim sl As New SortedList(Of Integer, Integer)
        For i = 0 To Rows - 1
            len = TextRenderer.MeasureText(TextMatrix(i, col), Me.Font).Width
            If Not sl.ContainsKey(len) Then
                sl.Add(len, len + 10)
            End If
        Next
        If sl.Count > 0 Then
            ColWidth(col) = sl.Values(sl.Count - 1)
        End If

    End Sub

    ''' <summary>
    ''' Same measurement as the single-argument overload, then adds ExtraWidth: widths 40 and 75
    ''' with ExtraWidth 20 give 105. With no rows it still grows the current width by ExtraWidth, so
    ''' each call widens the column again.
    ''' </summary>
    Public Overrides Sub AutoSizeCol(ByVal col As Integer, ByVal ExtraWidth As Integer)
        If ColHidden(col) Then Exit Sub

        Dim Len As Integer
        Dim sl As New SortedList(Of Integer, Integer)
        For i = 0 To Rows - 1
            Len = TextRenderer.MeasureText(TextMatrix(i, col), Me.Font).Width
            If Not sl.ContainsKey(Len) Then
                sl.Add(Len, Len + 10)
            End If
        Next
        If sl.Count > 0 Then
            ColWidth(col) = sl.Values(sl.Count - 1) + ExtraWidth
        Else
            ColWidth(col) = ColWidth(col) + ExtraWidth
        End If

    End Sub

    ''' <summary>
    ''' Repaints after every scroll so all owner-drawn cells, borders and note markers are drawn at
    ''' their new positions.
    ''' </summary>
    Protected Overrides Sub OnScroll(ByVal sb As System.Windows.Forms.ScrollBars)
        MyBase.OnScroll(sb)

        Invalidate()
    End Sub

#Region "Cell DataStruct Initialization"


    ''' <summary>
    ''' Per-cell formatting kept in each cell's Data property. Because it is a Structure, each read
    ''' through Cell(flexcpData, ...) yields a copy, and a change only takes effect once the copy is
    ''' written back to the cell, as the border methods do. Border thicknesses count BorderWidth
    ''' units; -2 on the top or bottom means a double line, and zero or any other negative value
    ''' draws nothing.
    ''' </summary>
    Friend Structure RENVEVIACellDataStruct
        Dim TopBorderThk As Integer
        Dim BottomBorderThk As Integer
        Dim LeftBorderThk As Integer
        Dim RightBorderThk As Integer
        ''' <summary>
        ''' TextColor is used only while TextColorSet is True; it then overrides every other
        ''' text-color choice, including the selected and black-and-white ones.
        ''' </summary>
        Dim TextColorSet As Boolean
        Dim TextColor As Color
        Dim BackColor As Color
        ''' <summary>
        ''' Takes effect only when the cell is neither selected nor in black-and-white mode:
        ''' BackColor becomes the text color, and IdealTextColor of it becomes the background.
        ''' </summary>
        Dim InvertColor As Boolean
        ''' <summary>
        ''' Used only for fixed rows or columns; left as Color.Empty, it falls back to
        ''' GridFixedRowColor or GridFixedColColor.
        ''' </summary>
        Dim FixedBackColor As Color
        Dim Alignment As C1.Win.C1FlexGrid.TextAlignEnum
        Dim FontBold As Boolean
        Dim FontItalic As Boolean
        Dim FontUnderline As Boolean
        Dim FontStrikeout As Boolean
        ''' <summary>
        ''' When set, the background is a HatchBrush of HatchStyle drawn in HatchForeColor over the
        ''' background color chosen for the cell.
        ''' </summary>
        Dim UseHatchStyle As Boolean
        Dim HatchStyle As Drawing2D.HatchStyle
        Dim HatchForeColor As Color
        ''' <summary>
        ''' Carried with the cell for callers; OnOwnerDrawCell paints e.Text, not these data fields.
        ''' </summary>
        Dim CellDataString As String
        Dim CellDataInteger As Integer
        Dim CellDataSingle As Single
        ''' <summary>
        ''' Only the Checked and Unchecked values draw a radio image; any other value draws none.
        ''' </summary>
        Dim RadioButtonState As C1.Win.C1FlexGrid.Classic.CellCheckedSettings
        ''' <summary>
        ''' A value of 1 or more draws a red corner marker and lets OnMouseMove load that note; 0
        ''' means the cell has no note.
        ''' </summary>
        Dim NoteId As Integer
    End Structure


    ''' <summary>
    ''' Overwrites every column of the row with a fresh default struct, discarding any borders,
    ''' colors or note id already stored there; AddGridRowAt calls it for the row it has just added.
    ''' </summary>
    Friend Sub InitCellDataStructForRow(ByRef irow As Integer)

        Dim icol As Integer
        For icol = 0 To Me.Cols - 1
            Dim localCellDataStruct As New RENVEVIACellDataStruct
            SetCellDataStructDefaults(localCellDataStruct)
            Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, irow, icol) = localCellDataStruct
        Next
    End Sub


    ''' <summary>
    ''' Gives every cell of the current grid, headers included, a default struct. Rows added later
    ''' through other means get no struct from this method.
    ''' </summary>
    Friend Sub InitCellDataStructForGrid()
        Dim irow As Integer
        For irow = 0 To Me.Rows - 1
            InitCellDataStructForRow(irow)
        Next
    End Sub

    ''' <summary>
    ''' Copies each column's struct from FromRow to ToRow. Because the struct is a value type, the
    ''' target gets an independent copy that later changes to the source do not affect. A column
    ''' that fails is skipped, and the rest still copy.
    ''' </summary>
    Friend Sub CopyCellDataStructToRow(ByRef FromRow As Integer, ByRef ToRow As Integer)
        Dim icol As Integer
        For icol = 0 To Me.Cols - 1
            Try
                Dim localstruct As New RENVEVIACellDataStruct
                localstruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, FromRow, icol), RENVEVIACellDataStruct)
                Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, ToRow, icol) = localstruct
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Copies the second-to-last row's formatting into the last row; with 6 rows, row 4 is copied
    ''' into row 5. With 2 rows or fewer it does nothing, so row 0 is never used as the source.
    ''' </summary>
    Friend Sub CopyCellDataStructToLastRow()
        If Me.Rows <= 2 Then Exit Sub
        CopyCellDataStructToRow(Me.Rows - 2, Me.Rows - 1)
    End Sub

    ''' <summary>
    ''' Assigning Nothing gives 0 to the Integer fields, False to the Boolean fields and Color.Empty
    ''' to FixedBackColor, which OnOwnerDrawCell reads as no fixed color. A default cell therefore
    ''' has no borders, no note, a white background, text color picked automatically (black on
    ''' white) and right-bottom alignment.
    ''' </summary>
    Private Sub SetCellDataStructDefaults(ByRef LocalCellDataStruct As RENVEVIACellDataStruct)
        ' a common way to intialize the new cell data udts to a standard value
        LocalCellDataStruct.TopBorderThk = Nothing
        LocalCellDataStruct.BottomBorderThk = Nothing
        LocalCellDataStruct.LeftBorderThk = Nothing
        LocalCellDataStruct.RightBorderThk = Nothing
        LocalCellDataStruct.TextColorSet = Nothing
        LocalCellDataStruct.TextColor = Color.Black
        LocalCellDataStruct.BackColor = Color.White
        LocalCellDataStruct.InvertColor = Nothing
        LocalCellDataStruct.FixedBackColor = Nothing
        LocalCellDataStruct.Alignment = C1.Win.C1FlexGrid.TextAlignEnum.RightBottom
        LocalCellDataStruct.FontBold = Nothing
        LocalCellDataStruct.FontItalic = Nothing
        LocalCellDataStruct.FontUnderline = Nothing
        LocalCellDataStruct.FontStrikeout = Nothing
        LocalCellDataStruct.UseHatchStyle = Nothing
        LocalCellDataStruct.HatchStyle = Drawing2D.HatchStyle.ForwardDiagonal
        LocalCellDataStruct.HatchForeColor = Color.Black
        ' Data String
        LocalCellDataStruct.CellDataString = ""
        LocalCellDataStruct.CellDataInteger = Nothing
        LocalCellDataStruct.CellDataSingle = Nothing
        LocalCellDataStruct.RadioButtonState = Nothing
        LocalCellDataStruct.NoteId = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Prepares the grid for custom painting. It sets DrawMode to OwnerDraw and sets
    ''' HaveRENVEVIADrawGrid from the optional flag; without that flag OnOwnerDrawCell leaves all
    ''' painting to the base. It then sets the font, picks header colors and gives every existing
    ''' cell a default struct. It always returns True, and failures in the font or color steps are
    ''' swallowed, keeping the current font or falling back to default colors.
    ''' </summary>
    Friend Function InitRENVEVIAGrid(ByVal LocalParentFormName As String, Optional SetRENVEVIADrawOption As Boolean = True) As Boolean

        'Note: Setting the DrawMode=ownerDraw disables the designer...
        BorderPen.Width = BorderWidth
        Me.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw

        'May or may not have RENVEVIA draw grid option
        If SetRENVEVIADrawOption = True Then
            HaveRENVEVIADrawGrid = True
        Else
            HaveRENVEVIADrawGrid = False
        End If

        Try
            ' Uses the workspace form's font family at 8.25 points; if this throws, the grid keeps
            ' its current font.
            Me.Font = New Font(FORMWorkspace.Font.FontFamily, 8.25!)
        Catch ex As Exception
        End Try

        Try

            ' set to MDI preference in case you need it...
            ParentFormName = LocalParentFormName

            ' Only the exact names OutputForm and InputForm read saved preferences. Any other
            ' name, or an exception while reading them, uses BackColorFixed for both header colors
            ' and turns black-and-white off.
            Select Case ParentFormName
                Case "OutputForm"
                    GridFixedRowColor = OutputData.HeaderColor
                    GridFixedColColor = OutputData.FixedColColor
                    ShowBlackAndWhite = ComponentData.OutputData.ShowGridsBW
                Case "InputForm"
                    GridFixedRowColor = ComponentData.MDPref.HeaderColor
                    GridFixedColColor = ComponentData.MDPref.FixedColColor
                    ShowBlackAndWhite = ComponentData.MDPref.ShowGridsBW

                Case Else
                    ' not able to set colors, just make them the default colors
                    GridFixedRowColor = Me.BackColorFixed
                    GridFixedColColor = Me.BackColorFixed
                    ShowBlackAndWhite = False

            End Select
        Catch ex As Exception
            GridFixedRowColor = Me.BackColorFixed
            GridFixedColColor = Me.BackColorFixed
            ShowBlackAndWhite = False
        End Try

        ' Replaces any struct already in the cells, so calling InitRENVEVIAGrid again wipes
        ' existing borders, colors and note ids.
        InitCellDataStructForGrid()

        Return True

    End Function

    ''' <summary>
    ''' Refreshes the selection statistics from SelectedCells before the base handles the event.
    ''' </summary>
    Protected Overrides Sub OnDataBindingComplete(ByVal e As System.EventArgs)

        CalculateFromSelection()

        MyBase.OnDataBindingComplete(e)
    End Sub

    Protected Overrides Sub OnAfterEdit(ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        MyBase.OnAfterEdit(e)
    End Sub

    ''' <summary>
    ''' Appends the row when AddRowAt is -1 and otherwise inserts it at AddRowAt, then gives that
    ''' row default structs so OnOwnerDrawCell has formatting for it. RowText goes to AddItem
    ''' unchanged.
    ''' </summary>
    Friend Function AddGridRowAt(ByRef RowText As String, Optional ByVal AddRowAt As Integer = -1)

        If AddRowAt = -1 Then
            Me.AddItem(RowText)
            InitCellDataStructForRow(Me.Rows - 1)
        Else
            Me.AddItem(RowText, AddRowAt)
            InitCellDataStructForRow(AddRowAt)
        End If
    End Function

    ''' <summary>
    ''' Computes a weighted brightness (0.299 R, 0.587 G, 0.114 B) and picks black text when 255
    ''' minus that brightness is below 105, that is, for brightness of 151 or more; otherwise it
    ''' picks white. White (255,255,255) gives 255, so black text; pure blue (0,0,255) gives 29, so
    ''' white text.
    ''' </summary>
    Friend Shared Function IdealTextColor(ByVal bg As Color) As Color

        Dim nThreshold As Integer = 105

        Dim bgDelta As Integer = Convert.ToInt32((bg.R * 0.299) + (bg.G * 0.587) + (bg.B * 0.114))

        Dim foreColor As Color = If((255 - bgDelta < nThreshold), Color.Black, Color.White)

        Return foreColor

    End Function

    ''' <summary>
    ''' Paints each cell from its struct: background (solid or hatched), text with the struct's
    ''' alignment and font style, the base grid lines, custom border bands, header separators,
    ''' checkbox and radio images and a note marker. If HaveRENVEVIADrawGrid or Visible is False, or
    ''' SupressDrawing is True, it returns before setting e.Handled, so the base paints the cell
    ''' normally. Everything sits in a Try with an empty Catch, so an exception ends painting of
    ''' that cell silently.
    ''' </summary>
    Protected Overrides Sub OnOwnerDrawCell(ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs)

        ' Unit thickness for double lines and header separators, which ignore the cell's own
        ' thickness values.
        Dim iStandardWidth As Integer = 1 'This is a constant used to draw a thin line
        If Not HaveRENVEVIADrawGrid Then Exit Sub 'To debug/ make this quicker to see if it is slow
        If SupressDrawing Then Exit Sub 'To debug/ make this quicker to see if it is slow

        If Me.Visible = False Then Exit Sub

        Dim aFontStyle As FontStyle

        Dim localCData As RENVEVIACellDataStruct
        Dim LocalCColor As Color
        Dim LocalRColor As Color
        Dim locbrush As SolidBrush = Nothing

        Try
            ' If the cell holds Nothing, the cast yields a default struct with empty colors; any
            ' other non-struct data throws into the empty Catch before e.Handled is set.
            localCData = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, e.Row, e.Col), RENVEVIACellDataStruct)

            Dim cRect As Rectangle = e.Bounds 'cell rectangle
            Dim StringGridFont As Font

            If e.Bounds.Width = 0 Then Exit Sub 'Hmmm, hidden COL -- bug in pivot for comps not found

            Dim IsCellSelected As Boolean = False
            Dim i As Tuple(Of Integer, Integer) = Tuple.Create(e.Row, e.Col)
            ' Background precedence: a cell in SelectedCells or the drag set wins when
            ' AllowSelection is on and HighLight is not Never, then ShowBlackAndWhite, then
            ' InvertColor, then the normal fixed-row, fixed-column or cell color.
            If (SelectedCells.Contains(i) OrElse selectedCellsWhileDragging.Contains(i)) And AllowSelection And HighLight <> C1.Win.C1FlexGrid.HighLightEnum.Never Then

                IsCellSelected = True

                'We can choose some shade of the control color, or something better here:
                LocalRColor = SystemColors.ActiveCaption
                LocalCColor = IdealTextColor(LocalRColor)
            ElseIf ShowBlackAndWhite Then
                LocalRColor = Color.White
                LocalCColor = IdealTextColor(LocalRColor)
            ElseIf localCData.InvertColor = True Then
                LocalCColor = localCData.BackColor
                LocalRColor = IdealTextColor(LocalCColor)
            Else 'Normal
                ' Fixed rows are tested before fixed columns, so a corner cell that is in both
                ' takes the row color.
                If e.Row < Me.FixedRows Then
                    If localCData.FixedBackColor.IsEmpty Then
                        LocalRColor = GridFixedRowColor
                    Else
                        LocalRColor = localCData.FixedBackColor
                    End If
                ElseIf e.Col < Me.FixedCols Then
                    If localCData.FixedBackColor.IsEmpty Then
                        LocalRColor = GridFixedColColor
                    Else
                        LocalRColor = localCData.FixedBackColor
                    End If
                Else
                    LocalRColor = localCData.BackColor
                End If
                LocalCColor = IdealTextColor(LocalRColor)
            End If

            ' Applied after every branch above, so a set text color also shows on selected and
            ' black-and-white cells.
            If localCData.TextColorSet = True Then
                LocalCColor = localCData.TextColor
            End If

            Dim locHatchBrush As Drawing2D.HatchBrush

            ' The hatch uses the chosen background color as its back color, so selection and
            ' black-and-white shading still show between the hatch lines.
            If localCData.UseHatchStyle Then
                locHatchBrush = New Drawing2D.HatchBrush(localCData.HatchStyle, localCData.HatchForeColor, LocalRColor)

                e.Graphics.FillRectangle(locHatchBrush, cRect)

                locHatchBrush.Dispose()
                locHatchBrush = Nothing
            Else
                locbrush = New SolidBrush(LocalRColor)
                e.Graphics.FillRectangle(locbrush, cRect)
            End If


            ' new text alignment drawing descriptor
            Dim drawFormat As New StringFormat

            ' Maps the nine named alignments onto horizontal (Alignment) and vertical
            ' (LineAlignment) StringFormat settings; any other value centers the text both ways.
            Select Case localCData.Alignment

                Case C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom
                    drawFormat.Alignment = StringAlignment.Near
                    drawFormat.LineAlignment = StringAlignment.Far
                Case C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom
                    drawFormat.Alignment = StringAlignment.Center
                    drawFormat.LineAlignment = StringAlignment.Far
                Case C1.Win.C1FlexGrid.TextAlignEnum.RightBottom
                    drawFormat.Alignment = StringAlignment.Far
                    drawFormat.LineAlignment = StringAlignment.Far
                Case C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    drawFormat.Alignment = StringAlignment.Near
                    drawFormat.LineAlignment = StringAlignment.Center
                Case C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    drawFormat.Alignment = StringAlignment.Center
                    drawFormat.LineAlignment = StringAlignment.Center
                Case C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    drawFormat.Alignment = StringAlignment.Far
                    drawFormat.LineAlignment = StringAlignment.Center
                Case C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
                    drawFormat.Alignment = StringAlignment.Near
                    drawFormat.LineAlignment = StringAlignment.Near
                Case C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                    drawFormat.Alignment = StringAlignment.Center
                    drawFormat.LineAlignment = StringAlignment.Near
                Case C1.Win.C1FlexGrid.TextAlignEnum.RightTop
                    drawFormat.Alignment = StringAlignment.Far
                    drawFormat.LineAlignment = StringAlignment.Near
                Case Else
                    ' assume center- center
                    drawFormat.LineAlignment = StringAlignment.Center
                    drawFormat.Alignment = StringAlignment.Center
            End Select


            ' new font style drawing descriptor
            aFontStyle = FontStyle.Regular

            ' FontStyle values are separate flags, so adding each one at most once is the same as
            ' Or-ing them: bold plus italic gives Bold Or Italic. A new Font is built only when
            ' some style is set; otherwise the grid's own Font is used.
            Dim FontHasFormat As Boolean = False
            If localCData.FontBold = True Then
                aFontStyle = aFontStyle + FontStyle.Bold
                FontHasFormat = True
            End If

            If localCData.FontItalic = True Then
                aFontStyle = aFontStyle + FontStyle.Italic
                FontHasFormat = True
            End If

            If localCData.FontUnderline = True Then
                aFontStyle = aFontStyle + FontStyle.Underline
                FontHasFormat = True
            End If

            If localCData.FontStrikeout = True Then
                aFontStyle = aFontStyle + FontStyle.Strikeout
                FontHasFormat = True
            End If

            If FontHasFormat = True Then
                StringGridFont = New Font(Font.Name, Font.Size, aFontStyle)
            Else
                StringGridFont = Font
            End If


            cRect.X += 1  'Added to offset Left margin a bit from text
            cRect.Width -= 2  'Added To Display Text Better
            cRect.Y += 1  'Added to offset Left margin a bit from text
            cRect.Height -= 2  'Added To Display Text Better

            If IsCellSelected Then 'Need a new ValueColor for Selected Cell (changes on Whether it is BolD or Not)
                Dim locbrushT = New SolidBrush(LocalCColor)
                e.Graphics.DrawString(e.Text, StringGridFont, locbrushT, cRect, drawFormat)
                locbrushT.Dispose()
                locbrushT = Nothing
            Else
                Dim locbrushT = New SolidBrush(LocalCColor)
                e.Graphics.DrawString(e.Text, StringGridFont, locbrushT, cRect, drawFormat)
                locbrushT.Dispose()
                locbrushT = Nothing
            End If

            ' The base draws its normal grid lines over the custom background before the custom
            ' bands below are added on top.
            If e.Row < Me.FixedRows Or e.Col < Me.FixedCols Then
                e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Border)
            Else
                e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Border)
            End If


            'New Borders Code:
            If localCData.TopBorderThk > 0 Then
                ' Top band: a positive thickness fills BorderWidth times that many pixels down
                ' from the cell top. -2 draws two 1-pixel lines, at the top and 2 pixels below it,
                ' leaving a 1-pixel gap.
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                cell_bounds.X = cell_bounds.Left
                cell_bounds.Width = cell_bounds.Width
                cell_bounds.Y = cell_bounds.Top
                cell_bounds.Height = BorderWidth * localCData.TopBorderThk
                g.FillRectangle(BorderBrush, cell_bounds)
            ElseIf localCData.TopBorderThk = -2 Then
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                cell_bounds.X = cell_bounds.Left
                cell_bounds.Width = cell_bounds.Width
                cell_bounds.Y = cell_bounds.Top
                cell_bounds.Height = BorderWidth * iStandardWidth
                g.FillRectangle(BorderBrush, cell_bounds)
                cell_bounds.Y = cell_bounds.Top + 2
                g.FillRectangle(BorderBrush, cell_bounds)
            End If

            ' The bottom band mirrors the top one, measured up from the cell's bottom edge.
            If localCData.BottomBorderThk > 0 Then
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                cell_bounds.X = cell_bounds.Left
                cell_bounds.Width = cell_bounds.Width
                cell_bounds.Y = cell_bounds.Bottom - BorderWidth * localCData.BottomBorderThk
                cell_bounds.Height = BorderWidth * localCData.BottomBorderThk
                g.FillRectangle(BorderBrush, cell_bounds)
            ElseIf localCData.BottomBorderThk = -2 Then
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                cell_bounds.X = cell_bounds.Left
                cell_bounds.Width = cell_bounds.Width
                ' For -2, take a cell from Y 0 to 20: the first line goes at 17 (20 - 1 - 2). That
                ' rectangle's Bottom is then 18, so the second line goes at 18 - 1 + 2 = 19,
                ' giving lines at 17 and 19.
                cell_bounds.Y = cell_bounds.Bottom - BorderWidth * iStandardWidth - 2
                cell_bounds.Height = BorderWidth * iStandardWidth
                g.FillRectangle(BorderBrush, cell_bounds)
                cell_bounds.Y = cell_bounds.Bottom - BorderWidth * iStandardWidth + 2
                g.FillRectangle(BorderBrush, cell_bounds)
            End If

            If localCData.LeftBorderThk > 0 Then
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                ' The left band starts one pixel left of the cell's bounds, and its width grows
                ' with the thickness.
                cell_bounds.X = cell_bounds.Left - 1
                cell_bounds.Width = BorderWidth * localCData.LeftBorderThk
                cell_bounds.Y = cell_bounds.Top
                cell_bounds.Height = cell_bounds.Height
                g.FillRectangle(BorderBrush, cell_bounds)
            End If

            If localCData.RightBorderThk > 0 Then
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                ' The right band lies inside the cell and ends at its right edge.
                cell_bounds.X = cell_bounds.Right - BorderWidth * localCData.RightBorderThk
                cell_bounds.Width = BorderWidth * localCData.RightBorderThk
                cell_bounds.Y = cell_bounds.Top
                cell_bounds.Height = cell_bounds.Height
                g.FillRectangle(BorderBrush, cell_bounds)
            End If

            ' The last fixed row gets a double line at its bottom unless its cell has its own
            ' bottom thickness. Failing that, a cell in the last fixed column gets a 1-pixel line
            ' on its right. Because of ElseIf, a cell in both that has bottom thickness 0 gets
            ' only the double line.
            If e.Row = Me.FixedRows - 1 And localCData.BottomBorderThk = 0 Then
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                cell_bounds.X = cell_bounds.Left
                cell_bounds.Width = cell_bounds.Width
                cell_bounds.Y = cell_bounds.Bottom - BorderWidth * iStandardWidth - 2
                cell_bounds.Height = BorderWidth * iStandardWidth
                g.FillRectangle(BorderBrush, cell_bounds)

                cell_bounds.Y = cell_bounds.Bottom - BorderWidth * iStandardWidth + 2
                g.FillRectangle(BorderBrush, cell_bounds)

            ElseIf e.Col = Me.FixedCols - 1 Then
                Dim g As System.Drawing.Graphics = e.Graphics
                Dim cell_bounds As Rectangle = e.Bounds
                cell_bounds.X = cell_bounds.Right - BorderWidth * iStandardWidth
                cell_bounds.Width = BorderWidth * iStandardWidth
                cell_bounds.Y = cell_bounds.Top
                cell_bounds.Height = cell_bounds.Height
                g.FillRectangle(BorderBrush, cell_bounds)
            End If

            'Draw Radio Images

            Dim iCheckedCell = Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, e.Row, e.Col)
            ' Cells that have a checkbox have their content drawn by the base so the checkbox
            ' appears.
            If iCheckedCell <> C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox Then
                e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Content)
            End If

            ' Radio states set the image alignment and image on e, then let the base draw the
            ' content with that image.
            Select Case localCData.RadioButtonState


                Case C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                    e.Style.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                    e.Image = My.Resources.aft16_GridImageRadioTrue
                    e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Content) 'Draw Checked Check Image
                Case C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                    e.Style.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                    e.Image = My.Resources.aft16_GridImageRadioFalse
                    e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Content) 'Draw UnChecked Check Image
            End Select



            ' Every branch sets Handled, so once painting gets this far the base does not repaint
            ' the cell itself.
            If Me.Selection.Contains(e.Row, e.Col) Then
                e.Handled = True ' Mark as handled so Windows doesn't color box bkg
            Else
                If e.Row < Me.FixedRows Or e.Col < Me.FixedCols Then
                    e.Handled = True
                Else
                    e.Handled = True
                End If

            End If


            'Dispose of Brushes
            If Not locbrush Is Nothing Then
                locbrush.Dispose()
                locbrush = Nothing
            End If
            If Not drawFormat Is Nothing Then
                drawFormat.Dispose()
                drawFormat = Nothing
            End If
            ' Cells with NoteId below 1 leave here; the brush and format were released just above,
            ' so this early exit does not skip disposing of them.
            If localCData.NoteId < 1 Then
                Exit Sub
            End If

            'Draw Note Indicator
            Dim points(2) As PointF 'this is the definition for the note pointer
            ' The note marker is a red right triangle in the cell's top-right corner, with legs 6
            ' pixels long along the top and right edges.
            points(0) = New PointF(e.Bounds.Right - 6, e.Bounds.Top)
            points(1) = New PointF(e.Bounds.Right, e.Bounds.Top)
            points(2) = New PointF(e.Bounds.Right, e.Bounds.Top + 6)

            Dim myPoints = points
            Dim shp As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Alternate)
            shp.AddLines(myPoints)
            shp.CloseFigure()

            e.Graphics.FillPath(Brushes.Red, shp)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads the component number from column 0 of a row and pairs it with a type chosen from the
    ''' name of the control three parents up: P2 gives pipe, and every other name gives junction.
    ''' Returns Nothing when the grid has no parent or row is below 1, and (-1, -1) when column 0 is
    ''' empty. The number is Val of the text with every X removed, so X12 gives 12 and text not
    ''' starting with a digit gives 0.
    ''' </summary>
    Friend Function GetObjectTypeAndTag(ByVal row As Integer, ByVal col As Integer) As Tuple(Of ComponentData.objtypesEnum, Integer)
        Dim LocalComptype As Tuple(Of objtypesEnum, Integer)

        If Me.Parent Is Nothing Then Exit Function
        If row < 1 Then Exit Function 'no tags on the header row

        If Me.Item(row, 0) Is Nothing Then
            LocalComptype = New Tuple(Of objtypesEnum, Integer)(-1, -1) 'Indicates the component name is not found
            Return LocalComptype
        End If

        Select Case Me.Parent.Parent.Parent.Name
            Case "P2"
                'Pipe DataGrid
                LocalComptype = New Tuple(Of objtypesEnum, Integer)(ComponentData.objtypesEnum.objtypePipe, Val(Me.Item(row, 0).ToString.Replace("X", "")))
            Case "P3"
                'Junction DataGrid
                LocalComptype = New Tuple(Of objtypesEnum, Integer)(ComponentData.objtypesEnum.objtypeJct, Val(Me.Item(row, 0).ToString.Replace("X", "")))
            Case Else
                'Pump, valve, and others?  
                LocalComptype = New Tuple(Of objtypesEnum, Integer)(ComponentData.objtypesEnum.objtypeJct, Val(Me.Item(row, 0).ToString.Replace("X", "")))
        End Select
        Return LocalComptype
    End Function

    Protected Overrides Sub OnMouseEnterCell(ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)

        MyBase.OnMouseEnterCell(e)
    End Sub

    ''' <summary>
    ''' Deletes the column at MouseDownCol after confirmation and removes its parameter from the
    ''' output display-order list chosen by the grid's Tag. Tag must be set, because it is read with
    ''' ToString. Selection is cleared and statistics are refreshed before any list changes.
    ''' </summary>
    Friend Sub DeleteCol()
        Dim i As Integer

        i = MouseDownCol

        ' Line breaks in the header text are turned into spaces so the dialog shows the column
        ' name on one line.
        Dim msg As String = Me.Item(0, i).ToString.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ") + vbCrLf + vbCrLf + "Are you sure you want to delete this column and remove its associated parameter from Output Control?"
        Dim caption As String = "Delete Column"
        Select Case Me.Tag.ToString
            Case "Pipe Output", "Force Output"
                'Do nothing
            Case Else
                ' The extra warning applies to tags ending in the whole word output,
                ' case-insensitively: Junction Output matches, but Outputs does not. Pipe Output
                ' and Force Output are excluded by the case above.
                If System.Text.RegularExpressions.Regex.IsMatch(Me.Tag.ToString, ".*\boutput\b$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    msg += vbCrLf + vbCrLf + "This is a general junction parameter. Deleting this column will result in this parameter being removed from all junctions."
                End If
        End Select
        Dim MsgForm As New General_MessageBox_Form(msg, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, -1)
        ' The OK button is made to return Yes, so the Yes test below is what accepts the dialog;
        ' Cancel or closing the dialog leaves everything unchanged.
        MsgForm.BTN_OK.DialogResult = DialogResult.Yes

        'Do not shift the focus here, causes the grid to return selected cells to previous Output Selected Cell

        Dim dr As DialogResult = MsgForm.ShowDialog
        If dr <> Windows.Forms.DialogResult.Yes Then

            Exit Sub ' didn't click OK when asked if they wanted to delete the column, so exit
        End If


        SelectedCells.Clear()
        selectedCellsWhileDragging.Clear()

        CalculateFromSelection()


        ' Select Case True takes the first true case, so Pipe Output and Force Output are handled
        ' as plain lists before the regex case can match them. Each list case shifts its array
        ' down from MouseDownCol, so grid column c maps to array index c. With entries a0 to a3, 3
        ' in use and column 1 deleted, the array becomes a0, a2, a3 and the count becomes 2.
        Select Case True

            Case Me.Tag.ToString = "Pipe Output"
                'remove column from output control

                For i = MouseDownCol + 1 To OutputData.NumPipeParamsUsed
                    OutputData.DisplayOrderPipe(i - 1) = OutputData.DisplayOrderPipe(i)
                Next
                OutputData.NumPipeParamsUsed = OutputData.NumPipeParamsUsed - 1
                ' ReDim Preserve trims the array so its upper bound equals the new count, dropping
                ' the duplicated last entry left by the shift.
                ReDim Preserve OutputData.DisplayOrderPipe(OutputData.NumPipeParamsUsed)

            Case Me.Tag.ToString = "Pipe Transient"
                For i = MouseDownCol + 1 To OutputData.NumPipeTransParamsUsed
                    OutputData.DisplayOrderPipeTrans(i - 1) = OutputData.DisplayOrderPipeTrans(i)
                Next
                OutputData.NumPipeTransParamsUsed = OutputData.NumPipeTransParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderPipeTrans(OutputData.NumPipeTransParamsUsed)


            Case Me.Tag.ToString = "Pipe Heat Transfer"
                For i = MouseDownCol + 1 To OutputData.NumPipeHTParamsUsed
                    OutputData.DisplayOrderPipeHT(i - 1) = OutputData.DisplayOrderPipeHT(i)
                Next
                OutputData.NumPipeHTParamsUsed = OutputData.NumPipeHTParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderPipeHT(OutputData.NumPipeHTParamsUsed)

            Case Me.Tag.ToString = "Junction Transient"
                For i = MouseDownCol + 1 To OutputData.NumJctTransParamsUsed
                    OutputData.DisplayOrderJctTrans(i - 1) = OutputData.DisplayOrderJctTrans(i)
                Next
                OutputData.NumJctTransParamsUsed = OutputData.NumJctTransParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderJctTrans(OutputData.NumJctTransParamsUsed)


            Case Me.Tag.ToString = "Pump Summary"
                For i = MouseDownCol + 1 To OutputData.NumPumpSumParamsUsed
                    OutputData.DisplayOrderPumpSum(i - 1) = OutputData.DisplayOrderPumpSum(i)
                Next
                OutputData.NumPumpSumParamsUsed = OutputData.NumPumpSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderPumpSum(OutputData.NumPumpSumParamsUsed)

            Case Me.Tag.ToString = "Pump Transient"
                For i = MouseDownCol + 1 To OutputData.NumPumpTransSumParamsUsed
                    OutputData.DisplayOrderPumpTrans(i - 1) = OutputData.DisplayOrderPumpTrans(i)
                Next
                OutputData.NumPumpTransSumParamsUsed = OutputData.NumPumpTransSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderPumpTrans(OutputData.NumPumpTransSumParamsUsed)

            Case Me.Tag.ToString = "Valve Summary"
                For i = MouseDownCol + 1 To OutputData.NumValveSumParamsUsed
                    OutputData.DisplayOrderValveSum(i - 1) = OutputData.DisplayOrderValveSum(i)
                Next
                OutputData.NumValveSumParamsUsed = OutputData.NumValveSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderValveSum(OutputData.NumValveSumParamsUsed)

            Case Me.Tag.ToString = "Valve Transient"
                For i = MouseDownCol + 1 To OutputData.NumValveTransSumParamsUsed
                    OutputData.DisplayOrderValveTrans(i - 1) = OutputData.DisplayOrderValveTrans(i)
                Next
                OutputData.NumValveTransSumParamsUsed = OutputData.NumValveTransSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderValveTrans(OutputData.NumValveTransSumParamsUsed)

            Case Me.Tag.ToString = "Heat Exchanger Summary"
                For i = MouseDownCol + 1 To OutputData.NumHexSumParamsUsed
                    OutputData.DisplayOrderHexSum(i - 1) = OutputData.DisplayOrderHexSum(i)
                Next
                OutputData.NumHexSumParamsUsed = OutputData.NumHexSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderHexSum(OutputData.NumHexSumParamsUsed)


            Case Me.Tag.ToString = "Heat Exchanger Transient"
                For i = MouseDownCol + 1 To OutputData.NumHexTransSumParamsUsed
                    OutputData.DisplayOrderHexTrans(i - 1) = OutputData.DisplayOrderHexTrans(i)
                Next
                OutputData.NumHexTransSumParamsUsed = OutputData.NumHexTransSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderHexTrans(OutputData.NumHexTransSumParamsUsed)

            Case Me.Tag.ToString = "Tank Summary"
                For i = MouseDownCol + 1 To OutputData.NumTankSumParamsUsed
                    OutputData.DisplayOrderTankSum(i - 1) = OutputData.DisplayOrderTankSum(i)
                Next
                OutputData.NumTankSumParamsUsed = OutputData.NumTankSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderTankSum(OutputData.NumTankSumParamsUsed)

            Case Me.Tag.ToString = "Tank Transient"
                For i = MouseDownCol + 1 To OutputData.NumTankTransSumParamsUsed
                    OutputData.DisplayOrderTankTrans(i - 1) = OutputData.DisplayOrderTankTrans(i)
                Next
                OutputData.NumTankTransSumParamsUsed = OutputData.NumTankTransSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderTankTrans(OutputData.NumTankTransSumParamsUsed)


            Case Me.Tag.ToString = "Pipe Sizing"
                For i = MouseDownCol + 1 To OutputData.NumPipeOptParamsUsed
                    OutputData.DisplayOrderPipeOpt(i - 1) = OutputData.DisplayOrderPipeOpt(i)
                Next
                OutputData.NumPipeOptParamsUsed = OutputData.NumPipeOptParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderPipeOpt(OutputData.NumPipeOptParamsUsed)

            Case Me.Tag.ToString = "GRD_CostReport"
                For i = MouseDownCol + 1 To OutputData.NumCostReportParamsUsed
                    OutputData.DisplayOrderCostReport(i - 1) = OutputData.DisplayOrderCostReport(i)
                Next
                OutputData.NumCostReportParamsUsed = OutputData.NumCostReportParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderCostReport(OutputData.NumCostReportParamsUsed)

            Case Me.Tag.ToString = "Pipe Slurry"
                For i = MouseDownCol + 1 To OutputData.NumSlurryParamsUsed
                    OutputData.DisplayOrderSlurry(i - 1) = OutputData.DisplayOrderSlurry(i)
                Next
                OutputData.NumSlurryParamsUsed = OutputData.NumSlurryParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderSlurry(OutputData.NumSlurryParamsUsed)

            Case Me.Tag.ToString = "Pipe Slurry Transient"
                For i = MouseDownCol + 1 To OutputData.NumSlurryTransParamsUsed
                    OutputData.DisplayOrderSlurryTrans(i - 1) = OutputData.DisplayOrderSlurryTrans(i)
                Next
                OutputData.NumSlurryTransParamsUsed = OutputData.NumSlurryTransParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderSlurryTrans(OutputData.NumSlurryTransParamsUsed)

            Case Me.Tag.ToString = "Force Output"
                For i = MouseDownCol + 1 To OutputData.NumForceSumParamsUsed
                    OutputData.DisplayOrderForceSum(i - 1) = OutputData.DisplayOrderForceSum(i)
                Next
                OutputData.NumForceSumParamsUsed = OutputData.NumForceSumParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderForceSum(OutputData.NumForceSumParamsUsed)

            Case System.Text.RegularExpressions.Regex.IsMatch(Me.Tag.ToString, ".*\boutput\b$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) 'This is a General Junction Output Parameter - used to be "Junction Output"

                ' Saves the selected page name of each of the three output tab controls so it can
                ' be reselected after the rebuild; a control with no pages saves Nothing and is
                ' not restored.
                Dim selectedGeneralOutputTab As String = Nothing
                Dim selectedPipeOutputTab As String = Nothing
                Dim selectedJunctionOutputTab As String = Nothing
                If GlobalDeclarations.FORMOutput.TAB_GeneralOutput.TabPages.Count > 0 Then

                    selectedGeneralOutputTab = GlobalDeclarations.FORMOutput.TAB_GeneralOutput.SelectedTab.Name
                End If
                If GlobalDeclarations.FORMOutput.TAB_PipeOutput.TabPages.Count > 0 Then
                    selectedPipeOutputTab = GlobalDeclarations.FORMOutput.TAB_PipeOutput.SelectedTab.Name
                End If
                If GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPages.Count > 0 Then
                    selectedJunctionOutputTab = GlobalDeclarations.FORMOutput.TAB_JunctionOutput.SelectedTab.Name
                End If

                ' The junction list is shifted like the others, but this case rebuilds the output
                ' form with ViewResults and exits before the column removal at the end of the
                ' method.
                For i = MouseDownCol + 1 To OutputData.NumJctParamsUsed
                    OutputData.DisplayOrderJct(i - 1) = OutputData.DisplayOrderJct(i)
                Next
                OutputData.NumJctParamsUsed = OutputData.NumJctParamsUsed - 1
                ReDim Preserve OutputData.DisplayOrderJct(OutputData.NumJctParamsUsed)

                ViewResults(False, False, True, -1) 'Rebuild Output form
                ArrangeFormOutput() 'Fix drawing of output
                'Dispose of output dependent windows
                ClearOutputDependentWindows()

                ' A page is reselected only if a page with the saved name still exists. For the
                ' general tab, if the saved page was General and the rebuilt form now shows
                ' Warnings or Design Alerts, that page is kept.
                If selectedGeneralOutputTab IsNot Nothing And GlobalDeclarations.FORMOutput.TAB_GeneralOutput.TabPages.Count > 0 Then
                    'Still want to look at the General Output Form pages
                    If selectedGeneralOutputTab = "General" And (GlobalDeclarations.FORMOutput.TAB_GeneralOutput.SelectedTab.Name = "Warnings" Or GlobalDeclarations.FORMOutput.TAB_GeneralOutput.SelectedTab.Name = "Design Alerts") Then
                    ElseIf GlobalDeclarations.FORMOutput.TAB_GeneralOutput.TabPages.Contains(GlobalDeclarations.FORMOutput.TAB_GeneralOutput.TabPageFromKey(selectedGeneralOutputTab)) Then
                        GlobalDeclarations.FORMOutput.TAB_GeneralOutput.SelectedTab = GlobalDeclarations.FORMOutput.TAB_GeneralOutput.TabPageFromKey(selectedGeneralOutputTab)
                    End If

                End If
                If selectedPipeOutputTab IsNot Nothing And GlobalDeclarations.FORMOutput.TAB_PipeOutput.TabPages.Count > 0 Then
                    If GlobalDeclarations.FORMOutput.TAB_PipeOutput.TabPages.Contains(GlobalDeclarations.FORMOutput.TAB_PipeOutput.TabPageFromKey(selectedPipeOutputTab)) Then
                        GlobalDeclarations.FORMOutput.TAB_PipeOutput.SelectedTab = GlobalDeclarations.FORMOutput.TAB_PipeOutput.TabPageFromKey(selectedPipeOutputTab)
                    End If
                End If
                If selectedJunctionOutputTab IsNot Nothing And GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPages.Count > 0 Then
                    If GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPages.Contains(GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPageFromKey(selectedJunctionOutputTab)) Then
                        GlobalDeclarations.FORMOutput.TAB_JunctionOutput.SelectedTab = GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPageFromKey(selectedJunctionOutputTab)
                    End If
                End If
                Exit Sub

            ' Any other Tag exits after the confirmation and selection reset, leaving the column
            ' and every list in place.
            Case Else
                Exit Sub
        End Select
        ' Reached only from the plain list cases; removes the grid column at the same index as the
        ' list entry just shifted out.
        Me.ColumnCollection.Remove(MouseDownCol)
    End Sub

    ''' <summary>
    ''' Summarizes SelectedCells, not the drag set, and passes the Tag (or None), counts and
    ''' statistics as strings to FORMMDIControls.LoadSelectionData. Every selected cell counts
    ''' toward cellCount, but only those whose text parses as a Double in the current culture feed
    ''' the numeric count, min, max, sum and average. With an en-US culture, 1.5, abc and 2 give 3
    ''' cells, 2 numeric, max 2.00, min 1.50, sum 3.5 and average 1.75. With no numeric cells, those
    ''' statistics show a dash.
    ''' </summary>
    Friend Sub CalculateFromSelection()

        Dim minSelection As Double = Double.PositiveInfinity
        Dim maxSelection As Double = Double.NegativeInfinity
        Dim cellCount As Integer = 0
        Dim countSelection As Integer = 0
        Dim sumSelection As Double = 0


        For Each cell As Tuple(Of Integer, Integer) In SelectedCells
            Dim currentVal As Double
            If Double.TryParse(Item(cell.Item1, cell.Item2), currentVal) Then
                countSelection += 1
                minSelection = Math.Min(minSelection, currentVal)
                maxSelection = Math.Max(maxSelection, currentVal)
                sumSelection += currentVal
            End If
            cellCount += 1
        Next

        'additional cell count includes non numeric cells
        GlobalDeclarations.FORMMDIControls.LoadSelectionData(
            If(Me.Tag IsNot Nothing, Me.Tag.ToString, "None"),
            cellCount.ToString,
            countSelection.ToString,
            If(countSelection = 0, "-", maxSelection.ToString("N")),
            If(countSelection = 0, "-", minSelection.ToString("N")),
            If(countSelection = 0, "-", RoundDecimalPartToSignificantFigures(sumSelection, 3).ToString),
            If(countSelection = 0, "-", (sumSelection / countSelection).ToString("N"))
        )

    End Sub

    ''' <summary>
    ''' Rounds only the fractional part to sigFigs significant digits, keeping the integer part
    ''' whole and handling the sign separately. For 12.34567 with 3: the fraction is 0.34567, its
    ''' Log10 is about -0.46 with ceiling 0, so the factor is 1000 and 345.67 rounds to 346, giving
    ''' 12.346. 0.004567 gives factor 10^5 and 0.00457, and -12.34567 gives -12.346. A value with no
    ''' fraction is returned unchanged, and Math.Round sends halves to the even digit.
    ''' </summary>
    Function RoundDecimalPartToSignificantFigures(ByVal value As Double, ByVal sigFigs As Integer) As Double
        Dim integerPart As Double = Math.Floor(Math.Abs(value)) * Math.Sign(value)
        Dim decimalPart As Double = Math.Abs(value) - Math.Abs(integerPart)
        If decimalPart = 0 Then
            Return value
        End If

        Dim factor As Double = 10 ^ (sigFigs - Math.Ceiling(Math.Log10(decimalPart)))
        Dim roundedDecimalPart As Double = Math.Round(decimalPart * factor) / factor

        Return integerPart + (roundedDecimalPart * Math.Sign(value))
    End Function
    ''' <summary>
    ''' Copies SelectedCells to the clipboard as tab-separated lines over the selection's bounding
    ''' rectangle, with empty fields for unselected cells inside it. Example with Cols 3, row 2 the
    ''' last visible row, and cells (1,1), (1,2) and (2,2) selected: a header line, then label1,
    ''' v11, v12, then label2, an empty field, v22. Column 0 labels appear because the rectangle
    ''' spans columns 1 to Cols - 1.
    ''' </summary>
    Friend Sub CopySelection()

        If SelectedCells.Count = 0 Then Exit Sub

        ' Item1 is the row and Item2 the column, so the X bounds are rows and the Y bounds are
        ' columns.
        Dim minX As Integer = SelectedCells.Min(Function(cell) cell.Item1)
        Dim maxX As Integer = SelectedCells.Max(Function(cell) cell.Item1)
        Dim minY As Integer = SelectedCells.Min(Function(cell) cell.Item2)
        Dim maxY As Integer = SelectedCells.Max(Function(cell) cell.Item2)

        Dim endRowNode As C1.Win.C1FlexGrid.Node = GetNode(maxX)
        ' A row with no node counts as last visible only when it is the grid's final row; a row
        ' with a node is last when that node has no next visible node.
        Dim isLastVisibleRow As Boolean = If(endRowNode Is Nothing, maxX = Rows - 1, endRowNode.NextVisibleNode Is Nothing)

        Dim clipboardData As New Text.StringBuilder

        If minX = 1 And isLastVisibleRow Then ' include header row if whole row(s) are selected
            Dim headerRow As New Text.StringBuilder
            If minY = 1 And maxY = Cols - 1 Then
                headerRow.Append(Item(0, 0).ToString.Replace(vbCrLf, " ") & vbTab)
            End If
            For i = minY To maxY
                headerRow.Append(Item(0, i).ToString.Replace(vbCrLf, " "))
                If i < maxY Then headerRow.Append(vbTab)
            Next
            clipboardData.AppendLine(headerRow.ToString)
        End If

        For i = minX To maxX
            Dim currentRow As New Text.StringBuilder
            Dim rowHasSelection As Boolean = False
            For j = minY To maxY
                If SelectedCells.Contains(Tuple.Create(i, j)) Then
                    currentRow.Append(Item(i, j))
                    rowHasSelection = True
                Else
                    ' On a collapsed row, an unselected cell is skipped along with its tab, so
                    ' that row's remaining fields shift left instead of keeping empty
                    ' placeholders.
                    If IsCollapsed(i) Then
                        Continue For
                    Else
                        currentRow.Append("")
                    End If
                End If
                If j < maxY Then currentRow.Append(vbTab)
            Next
            ' The row label is added only for full-width rectangles, and only to rows that
            ' produced some text.
            If minY = 1 And maxY = Cols - 1 AndAlso currentRow.Length > 0 Then currentRow.Insert(0, Item(i, 0).ToString.Replace(vbCrLf, " ") & vbTab)
            ' A row whose text ends up empty and that has no selected cell is left out, for example a
            ' collapsed row with nothing selected in a one-column box. A selected empty cell keeps its
            ' empty line.
            If currentRow.Length = 0 AndAlso Not rowHasSelection Then Continue For
            clipboardData.AppendLine(currentRow.ToString)
        Next

        Clipboard.SetText(clipboardData.ToString())

    End Sub
    ''' <summary>
    ''' Commits the drag or Shift-click range by merging the drag set into SelectedCells, then lets
    ''' the base run, refreshes statistics and re-enables drag selection for the next press. Merging
    ''' only adds, so cells selected before a Ctrl-drag stay selected.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        For Each items In selectedCellsWhileDragging
            SelectedCells.Add(items)
        Next
        selectedCellsWhileDragging.Clear()

        MyBase.OnMouseUp(e)
        CalculateFromSelection()

        DisableDragSelect = False

    End Sub

    ''' <summary>
    ''' Implements the custom selection. Cell clicks can be plain, Ctrl toggles or Shift ranges from
    ''' startCell; the top-left corner selects all; header clicks can be plain, Ctrl additions or
    ''' Shift ranges from the last header clicked; a click outside the cells sets an anchor.
    ''' Non-left buttons and grids with AllowSelection off go straight to the base. Anchors are
    ''' updated at the end so the next Shift-click knows where to extend from.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)

        If e.Button <> Windows.Forms.MouseButtons.Left OrElse Not AllowSelection Then
            MyBase.OnMouseDown(e)
            Return
        End If

        Dim cellInfo As C1.Win.C1FlexGrid.HitTestInfo = HitTest(e.Location)

        Dim currentRow As Integer = Convert.ToInt32(cellInfo.Row)
        Dim currentCol As Integer = Convert.ToInt32(cellInfo.Column)

        If cellInfo.Type = C1.Win.C1FlexGrid.HitTestTypeEnum.Cell OrElse
    cellInfo.Type = C1.Win.C1FlexGrid.HitTestTypeEnum.ColumnHeader OrElse
    cellInfo.Type = C1.Win.C1FlexGrid.HitTestTypeEnum.RowHeader Then


            ' Clamping to 1 keeps the toggled cell and the stored anchor off the header row and
            ' column.
            Dim currentCell As Tuple(Of Integer, Integer) = Tuple.Create(Math.Max(currentRow, 1), Math.Max(currentCol, 1))
            If currentRow > 0 AndAlso currentCol > 0 Then
                ' Shift-click on a cell fills the drag set with the rectangle from startCell, and
                ' OnMouseUp commits it; without Ctrl, the earlier selection is cleared first. This
                ' path returns before the anchor update, so successive Shift-clicks all extend
                ' from the same startCell. With no anchor it returns without calling the base.
                If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                    If Not ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
                        SelectedCells.Clear()
                    End If
                    If startCell Is Nothing Then
                        Exit Sub
                    End If
                    Dim minRow As Integer = Math.Min(startCell.Item1, currentRow)
                    Dim maxRow As Integer = Math.Max(startCell.Item1, currentRow)
                    Dim minCol As Integer = Math.Min(startCell.Item2, currentCol)
                    Dim maxCol As Integer = Math.Max(startCell.Item2, currentCol)

                    selectedCellsWhileDragging.Clear()

                    Dim iRow = minRow
                    Do While iRow <= maxRow
                        For iCol = minCol To maxCol
                            selectedCellsWhileDragging.Add(Tuple.Create(iRow, iCol))
                        Next

                        Dim cNode As C1.Win.C1FlexGrid.Node = GetNode(iRow)
                        If IsCollapsed(iRow) AndAlso cNode IsNot Nothing Then
                            If cNode.NextVisibleNode IsNot Nothing Then
                                iRow = GetNode(iRow).NextVisibleNode.Row.Index
                            Else
                                iRow = iRow + 1
                            End If
                        Else
                            iRow = iRow + 1
                        End If
                    Loop

                    MyBase.OnMouseDown(e)
                    Invalidate()
                    Exit Sub
                Else
                    ' Ctrl-click toggles one cell; removing it sets DisableDragSelect, so moving
                    ' the mouse during the same press cannot reselect it through a drag.
                    If (Control.ModifierKeys And Keys.Control) = Keys.Control Then 'If control key is held down
                        If SelectedCells.Contains(currentCell) Then
                            SelectedCells.Remove(currentCell)
                            DisableDragSelect = True
                        Else
                            SelectedCells.Add(currentCell)
                        End If
                    Else
                        SelectedCells.Clear()
                        SelectedCells.Add(currentCell)
                    End If
                End If
            ElseIf currentRow = 0 AndAlso currentCol = 0 Then 'select all cell
                ' The corner selects every data cell from row 1 and column 1 onward, skipping the
                ' children of collapsed nodes. A collapsed node with no next visible node ends the
                ' walk by setting i to Rows. Holding Ctrl keeps the previous selection.
                If Not ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
                    SelectedCells.Clear()
                End If
                Dim i As Integer = 1
                Do While i <= Rows - 1
                    For j = 1 To Cols - 1
                        SelectedCells.Add(Tuple.Create(i, j))
                    Next
                    Dim cNode As C1.Win.C1FlexGrid.Node = GetNode(i)
                    If IsCollapsed(i) AndAlso cNode IsNot Nothing Then
                        If cNode.NextVisibleNode IsNot Nothing Then
                            i = cNode.NextVisibleNode.Row.Index
                        Else
                            i = Rows
                        End If
                    Else
                        i = i + 1
                    End If
                Loop

            ElseIf currentRow = 0 Then 'column headers
                ' Shift on a column header selects whole columns between startColHeader and this
                ' one, swapping the two so the loop runs upward: clicks on columns 5 then 2 select
                ' columns 2 to 5. The existing selection is kept, unlike Shift on a cell.
                If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                    If startColHeader = -1 Then
                        Exit Sub
                    End If
                    Dim minCol As Integer = currentCol
                    Dim j As Integer = 1
                    If minCol > startColHeader Then
                        Dim swapCol As Integer = startColHeader
                        startColHeader = minCol
                        minCol = swapCol
                    End If
                    For i = minCol To startColHeader
                        j = 1
                        Do While j <= Rows - 1
                            SelectedCells.Add(Tuple.Create(j, i))
                            Dim cNode As C1.Win.C1FlexGrid.Node = GetNode(j)
                            If IsCollapsed(j) AndAlso cNode IsNot Nothing Then
                                If cNode.NextVisibleNode IsNot Nothing Then
                                    j = cNode.NextVisibleNode.Row.Index
                                Else
                                    j = Rows
                                End If
                            Else
                                j = j + 1
                            End If
                        Loop
                    Next
                ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                    'Control-Click
                    Dim i As Integer = 1
                    ' Ctrl-click adds the clicked column's rows, skipping those hidden under
                    ' collapsed nodes, without clearing the existing selection.
                    Do While i <= Rows - 1
                        SelectedCells.Add(Tuple.Create(i, currentCol))
                        Dim cNode As C1.Win.C1FlexGrid.Node = GetNode(i)
                        If IsCollapsed(i) AndAlso cNode IsNot Nothing Then
                            If cNode.NextVisibleNode IsNot Nothing Then
                                i = cNode.NextVisibleNode.Row.Index
                            Else
                                i = Rows
                            End If
                        Else
                            i = i + 1
                        End If
                    Loop
                Else
                    ' Plain click
                    SelectedCells.Clear()
                    ' A plain click replaces the selection with the clicked column, walking rows
                    ' in the same way.
                    Dim i As Integer = 1
                    Do While i <= Rows - 1
                        SelectedCells.Add(Tuple.Create(i, currentCol))
                        Dim cNode As C1.Win.C1FlexGrid.Node = GetNode(i)
                        If IsCollapsed(i) AndAlso cNode IsNot Nothing Then
                            If cNode.NextVisibleNode IsNot Nothing Then
                                i = cNode.NextVisibleNode.Row.Index
                            Else
                                i = Rows
                            End If
                        Else
                            i = i + 1
                        End If
                    Loop
                End If
                startColHeader = currentCol
            ElseIf currentCol = 0 Then ' row header
                ' Shift on a row header selects every data column of the rows between
                ' startRowHeader and this row, in either order; unlike the column case, this loop
                ' steps through every row number without checking collapsed nodes.
                If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                    ' Shift-Click
                    If startRowHeader = -1 Then
                        Exit Sub
                    End If
                    ' Select Rows
                    Dim minRow As Integer = currentRow
                    If minRow > startRowHeader Then
                        Dim swapRow As Integer = startRowHeader
                        startRowHeader = minRow
                        minRow = swapRow
                    End If
                    For i = minRow To startRowHeader
                        For j = 1 To Cols - 1
                            SelectedCells.Add(Tuple.Create(i, j))
                        Next
                    Next
                ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                    ' Control-Click
                    For j = 1 To Cols - 1
                        SelectedCells.Add(Tuple.Create(currentRow, j))
                    Next
                Else
                    ' Plain click
                    SelectedCells.Clear()
                    For j = 1 To Cols - 1
                        SelectedCells.Add(Tuple.Create(currentRow, j))
                    Next
                End If
                startRowHeader = currentRow

            End If
            ' A header click clears startCell, so a later Shift-click on a cell does nothing until
            ' a cell is clicked again; a cell click makes that cell the new anchor.
            If currentRow = 0 Then
                startCell = Nothing
                startColHeader = currentCol
            ElseIf currentCol = 0 Then
                startCell = Nothing
                startRowHeader = currentRow
            Else
                startCell = currentCell
            End If
        Else
            ' Outside clicks arrive with -1 in a coordinate, which is mapped to the last column or
            ' row; a click below the rows in column 2 anchors at (Rows - 1, 2). The selection is
            ' cleared unless Ctrl is held.
            If currentCol = -1 Then
                currentCol = Cols - 1
            End If
            If currentRow = -1 Then
                currentRow = Rows - 1
            End If
            startCell = Tuple.Create(Math.Max(1, currentRow), Math.Max(1, currentCol))
            If Not ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
                SelectedCells.Clear()
            End If

        End If

        ' The base runs after the custom selection so its own mouse handling still takes place.
        MyBase.OnMouseDown(e)

        Invalidate()
    End Sub

    ''' <summary>
    ''' True only when every data column from 1 to Cols - 1 of the row is in SelectedCells; the drag
    ''' set is not consulted, and a grid with one column or none returns True for any row.
    ''' </summary>
    Friend Function RowSelected(ByVal iRow As Integer) As Boolean
        'Calculates if iRow is selected (checks for all columns for iRow)

        Dim locColIndex As Integer

        RowSelected = True

        For locColIndex = 1 To Me.Cols - 1
            If SelectedCells.Contains(Tuple.Create(iRow, locColIndex)) = False Then
                RowSelected = False
            End If
        Next

    End Function

    ''' <summary>
    ''' Changes the color of custom border bands without invalidating, so the new color appears at
    ''' the next repaint.
    ''' </summary>
    Friend Sub SetGridBorderColor(ByVal UserBorderColor As Color)
        BorderPen.Color = UserBorderColor
        BorderBrush.Color = UserBorderColor
    End Sub

    ''' <summary>
    ''' Each single-cell border setter reads a copy of the cell's struct, changes one thickness and
    ''' writes the copy back; the write-back is required because the struct is a value type. Errors
    ''' such as an out-of-range cell are swallowed, and the grid repaints either way. A thickness of
    ''' -2 on the top or bottom asks for the double line.
    ''' </summary>
    Friend Sub DrawTopBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION and corner tags
        Try
            Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1), RENVEVIACellDataStruct)
            localCData.TopBorderThk = BorderThickness
            Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1) = localCData
        Catch ex As Exception
        End Try
        Invalidate()
    End Sub

    ''' <summary>
    ''' Applies the top border along row Row1 for columns Col1 through Col2, so a multi-row range
    ''' gets a top edge only on its first row.
    ''' </summary>
    Friend Sub DrawTopBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION and corner tags
        Dim CntX As Integer

        For CntX = Col1 To Col2
            DrawTopBorder(Row1, CntX, BorderThickness)
        Next

        Invalidate()

    End Sub

    Friend Sub DrawBottomBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION and corner tags
        Try
            Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1), RENVEVIACellDataStruct)
            localCData.BottomBorderThk = BorderThickness
            Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1) = localCData
        Catch ex As Exception
        End Try
        Invalidate()
    End Sub

    ''' <summary>
    ''' Applies the bottom border along row Row2 for columns Col1 through Col2.
    ''' </summary>
    Friend Sub DrawBottomBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION and corner tags
        Dim CntX As Integer

        For CntX = Col1 To Col2
            DrawBottomBorder(Row2, CntX, BorderThickness)
        Next

        Invalidate()
    End Sub


    Friend Sub DrawLeftBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION and corner tags
        Try
            Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1), RENVEVIACellDataStruct)
            localCData.LeftBorderThk = BorderThickness
            Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1) = localCData
        Catch ex As Exception
        End Try
        Invalidate()
    End Sub

    ''' <summary>
    ''' Applies the left border down column Col1 for rows Row1 through Row2.
    ''' </summary>
    Friend Sub DrawLeftBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION tag and boundaries
        Dim CntX As Integer

        For CntX = Row1 To Row2
            DrawLeftBorder(CntX, Col1, BorderThickness)
        Next

        Invalidate()
    End Sub

    Friend Sub DrawRightBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, Optional ByVal BorderThickness As Integer = 1)
        Try
            Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1), RENVEVIACellDataStruct)
            localCData.RightBorderThk = BorderThickness
            Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1) = localCData
        Catch ex As Exception
        End Try
        Invalidate()
    End Sub

    ''' <summary>
    ''' Applies the right border down column Col2 for rows Row1 through Row2.
    ''' </summary>
    Friend Sub DrawRightBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION tag and boundaries
        Dim CntX As Integer

        For CntX = Row1 To Row2
            DrawRightBorder(CntX, Col2, BorderThickness)
        Next

        Invalidate()
    End Sub

    ''' <summary>
    ''' Gives one cell the same thickness on all four sides, boxing it on its own.
    ''' </summary>
    Friend Sub DrawOutlineBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION tag and boundaries
        Try
            Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1), RENVEVIACellDataStruct)
            localCData.TopBorderThk = BorderThickness
            localCData.BottomBorderThk = BorderThickness
            localCData.LeftBorderThk = BorderThickness
            localCData.RightBorderThk = BorderThickness
            Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, Col1) = localCData
        Catch ex As Exception
        End Try
        Invalidate()
    End Sub

    ''' <summary>
    ''' Boxes a rectangle. It first zeroes all four thicknesses of every cell inside, then sets top
    ''' on Row1, bottom on Row2, left on Col1 and right on Col2. For rows 2 to 4 and columns 1 to 3,
    ''' cell (3,2) ends with no borders and (2,1) with top and left. One Try covers every step, so
    ''' an error partway leaves the rectangle partly cleared or partly boxed.
    ''' </summary>
    Friend Sub DrawOutlineBorder(ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, Optional ByVal BorderThickness As Integer = 1) 'LOCATION tag and boundaries
        Try
            Dim iRow As Integer
            Dim iCol As Integer
            For iRow = Row1 To Row2
                For iCol = Col1 To Col2
                    Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, iRow, iCol), RENVEVIACellDataStruct)
                    localCData.TopBorderThk = Nothing
                    localCData.BottomBorderThk = Nothing
                    localCData.LeftBorderThk = Nothing
                    localCData.RightBorderThk = Nothing
                    Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, iRow, iCol) = localCData
                Next
            Next
            For iCol = Col1 To Col2

                Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, iCol), RENVEVIACellDataStruct)
                localCData.TopBorderThk = BorderThickness
                Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row1, iCol) = localCData
            Next
            For iCol = Col1 To Col2
                Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row2, iCol), RENVEVIACellDataStruct)
                localCData.BottomBorderThk = BorderThickness
                Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row2, iCol) = localCData
            Next
            For iRow = Row1 To Row2
                Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, iRow, Col1), RENVEVIACellDataStruct)
                localCData.LeftBorderThk = BorderThickness
                Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, iRow, Col1) = localCData
            Next
            For iRow = Row1 To Row2
                Dim localCData As RENVEVIACellDataStruct = CType(Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, iRow, Col2), RENVEVIACellDataStruct)
                localCData.RightBorderThk = BorderThickness
                Me.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, iRow, Col2) = localCData
            Next
        Catch ex As Exception
        End Try
        Invalidate()
    End Sub

End Class
