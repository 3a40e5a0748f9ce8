' Builds and paints the two check-box grids on the report form that list pipes or junctions, one
' row per item, with columns of tick boxes choosing what is shown for each item. GRD_Display_Setup
' lays out six columns and two fixed rows, and LoadIntoGrid_Display then appends one row per item
' in number order, stores each item's index in the row data, and lines the form's header check
' boxes and search box up over the grid columns. A grid holds junctions when its name contains
' "Junction" and pipes otherwise. Clicks re-run the check logic and repaint, and both owner-draw
' handlers send every cell through DrawCell_GRD_Display, which colours each column and highlights
' names whose row is ticked in column 0.
Option Compare Text
Option Strict Off
Option Explicit On

#Region "Imports"
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
#End Region

Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    ' Module level variables
    ' Contains all the types of Junctions in the existing Workspace

#Region "  Procedures "

    ''' <summary>
    ''' Row 0 holds the header labels and row 1 a row of blank check boxes; both are fixed, so
    ''' LoadIntoGrid_Display adds items from row 2 onward. Column 1 holds each item's label, and
    ''' columns 5, 2, 3 and 4 are the Img, Num, Name and Data tick columns.
    ''' </summary>
    Public Sub GRD_Display_Setup(GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        'Purpose: Sets-up the display grid control. 

        Dim R As Integer
        Dim C As Integer

        ' Both branches leave the prefix as "Img", so column 5 has the same header in the pipe
        ' grid and the junction grid.
        Dim prefix As String = "Img"

        If GRD.Name.Contains("Junction") Then
            prefix = "Img"
        End If

        With GRD
            .FixedRows = 2
            .FixedCols = 0

            .Rows = 2
            .Cols = 6

            'Set the header names (labels)
            R = 0
            .TextMatrix(R, 0) = ""
            .TextMatrix(R, 5) = prefix
            .TextMatrix(R, 2) = "Num"
            .TextMatrix(R, 3) = "Name"
            .TextMatrix(R, 4) = "Data"
            .TextMatrix(R, 1) = ""

            ' Header cells use a 7-point font in the form's own font family.
            .Cell(CellPropertySettings.flexcpFont, 0, 0) = New System.Drawing.Font(Me.Font.FontFamily.Name, 7)
            .Cell(CellPropertySettings.flexcpFont, 0, 5) = New System.Drawing.Font(Me.Font.FontFamily.Name, 7)
            .Cell(CellPropertySettings.flexcpFont, 0, 2) = New System.Drawing.Font(Me.Font.FontFamily.Name, 7)
            .Cell(CellPropertySettings.flexcpFont, 0, 3) = New System.Drawing.Font(Me.Font.FontFamily.Name, 7)
            .Cell(CellPropertySettings.flexcpFont, 0, 4) = New System.Drawing.Font(Me.Font.FontFamily.Name, 7)
            .Cell(CellPropertySettings.flexcpFont, 0, 1) = New System.Drawing.Font(Me.Font.FontFamily.Name, 7)


            R = 1

            ' Row 1 gets unticked boxes only in the four option columns. Columns 0 and 1 get no
            ' box here.
            .Cell(CellPropertySettings.flexcpChecked, R, 5) = CellCheckedSettings.flexUnchecked
            .Cell(CellPropertySettings.flexcpChecked, R, 2) = CellCheckedSettings.flexUnchecked
            .Cell(CellPropertySettings.flexcpChecked, R, 3) = CellCheckedSettings.flexUnchecked
            .Cell(CellPropertySettings.flexcpChecked, R, 4) = CellCheckedSettings.flexUnchecked


            .Cell(CellPropertySettings.flexcpPictureAlignment, R, 0) = PictureAlignmentSettings.flexPicAlignCenterCenter

            .Cell(CellPropertySettings.flexcpPictureAlignment, R, 5) = PictureAlignmentSettings.flexPicAlignCenterCenter

            .Cell(CellPropertySettings.flexcpPictureAlignment, R, 2) = PictureAlignmentSettings.flexPicAlignCenterCenter


            .Cell(CellPropertySettings.flexcpPictureAlignment, R, 3) = PictureAlignmentSettings.flexPicAlignCenterCenter


            .Cell(CellPropertySettings.flexcpPictureAlignment, R, 4) = PictureAlignmentSettings.flexPicAlignCenterCenter

            ' Fixed and scrolling alignment are both set, so each header sits centred over the
            ' data in its column.
            For C = 0 To 5
                If C <> 1 Then 'Not the name column
                    .FixedAlignment(C) = AlignmentSettings.flexAlignCenterCenter

                    .ColAlignment(C) = AlignmentSettings.flexAlignCenterCenter

                End If
            Next C

        End With
    End Sub

    ''' <summary>
    ''' Call GRD_Display_Setup first. This method sets the row count and writes rows from index 2,
    ''' and it relies on the six-column layout that method creates.
    ''' </summary>
    Friend Sub LoadIntoGrid_Display(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        Dim RIndex As Integer
        Dim I As Integer
        Dim RCount As Integer
        Dim SortList As Integer()
        ' Defaults to the pipe count, and the count is replaced by the junction count for a
        ' junction grid.
        Dim f_NumJunctions As Integer = MaxPipeIndex

        Dim showjunction As Boolean = False
        If grd.Name.Contains("Junction") Then
            f_NumJunctions = MaxJctIndex
            showjunction = True
            JCTTypes.Clear()

        End If
        Dim LblText As String
        Dim JCTIndex As Integer
        ' SortList is used from index 1. ReDim to N gives N+1 slots, so slot 0 is never filled.
        If f_NumJunctions > 0 Then
            ReDim SortList(f_NumJunctions)
            For JCTIndex = 1 To f_NumJunctions
                If showjunction Then
                    SortList(JCTIndex) = GlobalDeclarations.JctObj(JCTIndex).Number
                Else
                    SortList(JCTIndex) = GlobalDeclarations.PipeObj(JCTIndex).Number
                End If
            Next
        End If

        ' The item numbers are sorted and then turned back into object indexes below, so the rows
        ' follow item numbers rather than storage order.
        Call Sort_Integer_Array(SortList, f_NumJunctions)

        With grd
            ' Two fixed rows plus one per item. For example, 3 pipes give 5 rows, with the items
            ' in rows 2 to 4.
            .Rows = f_NumJunctions + 2

            For RCount = 1 To f_NumJunctions
                'arrange in number order


                If showjunction Then

                    ' The sorted number is converted back to the junction's index, and this index
                    ' is what goes into the row data.
                    I = JctIndexFromTag(SortList(RCount))

                    LblText = JctObj(I).NumberAndName(True, 1, False)
                    Dim jcttype As JunctionTypeEnum = GlobalDeclarations.JctObj(I).JctType
                    ' JCTTypes keeps each distinct type text once. It was cleared above, so only
                    ' the types in the current workspace reach the filter combo later.
                    If JCTTypes.ContainsKey(JunctionTypeText(jcttype)) Then

                    Else
                        JCTTypes.Add(JunctionTypeText(jcttype), jcttype)
                    End If

                Else

                    I = PipeIndexFromTag(SortList(RCount))

                    LblText = PipeObj(I).NumberAndName(True, 1, False)
                End If

                ' RCount starts at 1, so the first item lands in row 2, just below the two fixed
                ' rows.
                RIndex = RCount + 1

                ' The object index is stored with the row so the row can be mapped back to its
                ' pipe or junction.
                .RowData(RIndex) = I


                ' New rows start unticked in column 0, so they are not highlighted, and ticked in
                ' all four option columns.
                .Cell(CellPropertySettings.flexcpChecked, RIndex, 0) = CellCheckedSettings.flexUnchecked
                .Cell(CellPropertySettings.flexcpChecked, RIndex, 5) = CellCheckedSettings.flexChecked

                .Cell(CellPropertySettings.flexcpChecked, RIndex, 2) = CellCheckedSettings.flexChecked
                .Cell(CellPropertySettings.flexcpChecked, RIndex, 3) = CellCheckedSettings.flexChecked
                .Cell(CellPropertySettings.flexcpChecked, RIndex, 4) = CellCheckedSettings.flexChecked
                .Cell(CellPropertySettings.flexcpText, RIndex, 1) = LblText

                .Cell(CellPropertySettings.flexcpPictureAlignment, RIndex, 0) = PictureAlignmentSettings.flexPicAlignCenterCenter

                .Cell(CellPropertySettings.flexcpPictureAlignment, RIndex, 5) = PictureAlignmentSettings.flexPicAlignLeftCenter

                .Cell(CellPropertySettings.flexcpPictureAlignment, RIndex, 2) = PictureAlignmentSettings.flexPicAlignCenterCenter

                .Cell(CellPropertySettings.flexcpPictureAlignment, RIndex, 3) = PictureAlignmentSettings.flexPicAlignCenterCenter

                .Cell(CellPropertySettings.flexcpPictureAlignment, RIndex, 4) = PictureAlignmentSettings.flexPicAlignCenterCenter

            Next RCount


            Call .AutoSizeRows(0, 6, .Rows, .Cols, 2)
            .AutoSizeMode = AutoSizeSettings.flexAutoSizeColWidth

            .AutoSize(0, .Cols, False)
            ' The five check columns get a fixed width, and column 1 takes the remaining space
            ' below.
            .ColWidth(0) = chkwidth
            '1 is used for Name
            .ColWidth(5) = chkwidth
            .ColWidth(2) = chkwidth
            .ColWidth(3) = chkwidth
            .ColWidth(4) = chkwidth


            .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Custom
            .ColumnCollection(0).AllowEditing = True

            ' For example, a 400-pixel grid with chkwidth 20 gives the name column 400 - 20 - 100
            ' = 280 pixels.
            grd.ColWidth(1) = grd.Width - 20 - 5 * chkwidth

            ' Both fixed rows are hidden, and the form's own check boxes act as the column
            ' headers.
            .RowHidden(0) = True
            .RowHidden(1) = True
            'arrange the check boxes over the columns
            If showjunction Then

                ' Each header check box is placed at the grid's left edge plus its column's left
                ' offset (read from row 1) plus 2 pixels, so it sits over that column.
                chkJctIcon.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 5) + 2)
                chkJctNum.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 2) + 2)
                chkJctName.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 3) + 2)
                chkJctData.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 4) + 2)

                ' Each check box stretches from its left position to the right edge of its parent.
                chkJctIcon.Width = chkJctIcon.Parent.Width - chkJctIcon.Left
                chkJctNum.Width = chkJctNum.Parent.Width - chkJctNum.Left
                chkJctName.Width = chkJctName.Parent.Width - chkJctName.Left
                chkJctData.Width = chkJctData.Parent.Width - chkJctData.Left
                txtSearchJ.Left = chkwidth
                ' The search box starts one check width in and ends two check widths before the
                ' Num check box.
                txtSearchJ.Width = chkJctNum.Left - chkwidth * 2

                BTN_WorkSpcJct.Left = txtSearchJ.Left
                BTN_WorkSpcJct.Width = txtSearchJ.Width
                txtSearchJ.ComboBox1.Items.Clear()
                For Each jct As String In JCTTypes.Keys
                    txtSearchJ.ComboBox1.Items.Add(jct)
                Next

                ' No junction type is preselected, so the filter starts empty and shows its hint
                ' text.
                txtSearchJ.ComboBox1.SelectedIndex = -1
                txtSearchJ.AFTTextBoxSearch1.AFTEmptyText = "<Filter Junctions>"

            Else

                chkPipeLine.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 5) + 2)
                ChkPipeNum.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 2) + 2)
                chkPipeName.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 3) + 2)
                chkPipeData.Left = CInt(.Left + .Cell(CellPropertySettings.flexcpLeft, 1, 4) + 2)

                chkPipeLine.Width = chkPipeLine.Parent.Width - chkPipeLine.Left
                ChkPipeNum.Width = ChkPipeNum.Parent.Width - ChkPipeNum.Left
                chkPipeName.Width = chkPipeName.Parent.Width - chkPipeName.Left
                chkPipeData.Width = chkPipeData.Parent.Width - chkPipeData.Left
                txtSearchP.Left = chkwidth
                txtSearchP.Width = ChkPipeNum.Left - chkwidth * 2
                txtSearchP.AFTEmptyText = "<Filter Pipes>"

                BTN_WorkSpcPipe.Left = txtSearchP.Left
                BTN_WorkSpcPipe.Width = txtSearchP.Width

            End If

        End With
    End Sub

    ''' <summary>
    ''' Both display grids share this handler, and the sender tells which grid was clicked.
    ''' </summary>
    Private Sub GRD_MouseClick(sender As Object, e As MouseEventArgs) Handles GRD_DisplayPipes.MouseClick, GRD_DisplayJunctions.MouseClick
        'Purpose: Updates the checks and repaints the grid when the user clicks the mouse. 

        Dim GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        GRD = CType(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        Call CheckGrdChecks(GRD)

        ' The grid is repainted because the column 1 highlight depends on the column 0 tick, and
        ' that highlight is drawn only in the owner-draw handler.
        GRD.Invalidate()

    End Sub


    ''' <summary>
    ''' The pipe and junction grids draw their cells the same way, through DrawCell_GRD_Display.
    ''' </summary>
    Private Sub GRD_DisplayPipes_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_DisplayPipes.OwnerDrawCell
        Dim GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        GRD = CType(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        Call DrawCell_GRD_Display(GRD, e)


    End Sub

    Private Sub GRD_DisplayJunctions_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_DisplayJunctions.OwnerDrawCell
        Dim GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        GRD = CType(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        Call DrawCell_GRD_Display(GRD, e)

    End Sub


    ''' <summary>
    ''' Every column is painted here: a column-specific brush fills the background, then the grid
    ''' draws the border and content on top, so check boxes appear over the colour.
    ''' </summary>
    Public Sub DrawCell_GRD_Display(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs)

        ' During a measuring pass, such as the one AutoSizeRows runs, nothing is painted.
        If e.Measuring = True Then
            Exit Sub
        End If

        ' Any exception while painting is caught and dropped, so a failing cell stops drawing
        ' instead of raising from the paint event.
        Try

            Using fmt As New StringFormat()
            fmt.LineAlignment = StringAlignment.Center ' Vertical Allignment

            Select Case e.Col

                Case 5

                    e.Graphics.FillRectangle(brIcon, e.Bounds)

                    e.DrawCell(DrawCellFlags.Border)

                    e.DrawCell(DrawCellFlags.Content)


                Case 3

                    e.Graphics.FillRectangle(brName, e.Bounds)
                    e.DrawCell(DrawCellFlags.Border)

                    e.DrawCell(DrawCellFlags.Content)

                Case 2

                    e.Graphics.FillRectangle(brNum, e.Bounds)

                    e.DrawCell(DrawCellFlags.Border)

                    e.DrawCell(DrawCellFlags.Content)

                Case 4

                    e.Graphics.FillRectangle(brData, e.Bounds)

                    e.DrawCell(DrawCellFlags.Border)

                    e.DrawCell(DrawCellFlags.Content)
                Case 0

                    e.Graphics.FillRectangle(brSelect, e.Bounds)

                    e.DrawCell(DrawCellFlags.Border)

                    e.DrawCell(DrawCellFlags.Content)

                ' The label text is drawn by hand so highlighted rows can use the highlight text
                ' brush. fmt centres it vertically, and horizontal placement stays at the default.
                Case 1
                    'perhaps the top checkbox is checked
                    If grd.GetCellCheck(e.Row, 0) = CheckEnum.Checked Then
                        e.Graphics.FillRectangle(brHiLite, e.Bounds)
                        e.DrawCell(DrawCellFlags.Border)
                        e.Graphics.DrawString(e.Text, e.Style.Font, brHiLiteText, e.Bounds, fmt)
                    Else
                        e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                        e.DrawCell(DrawCellFlags.Border)
                        e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.Black, e.Bounds, fmt)
                    End If

            End Select
            End Using
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Restyles the form and hides the transient-output and default-option controls, leaving only
    ''' the plain Output option and the recall button.
    ''' </summary>
    Public Sub ArrangeForm()

        Call SetFormStyles(Me, 0)

        ' BTN_UserDefault is moved onto BTN_RecallOptions' position before being hidden.
        Me.BTN_UserDefault.Top = Me.BTN_RecallOptions.Top
        Me.BTN_UserDefault.Left = Me.BTN_RecallOptions.Left


        'Hide the Transient Output controls
        OPT_InputOutput_TransientOutput.Visible = False
        OPT_InputOutput_Animate.Visible = False
        FRM_InputOutputMode.Width = 180
        BTN_UserDefault.Visible = False
        BTN_SetAsDefault.Visible = False
        BTN_RecallOptions.Visible = True
        OPT_InputOutput_Output.Text = "Output"
        OPT_InputOutput_Output.AutoSize = True

        ' These shifts are relative, so each call to ArrangeForm moves the two buttons another 20
        ' pixels to the right.
        BTN_DefaultLocation.Left += 20
        BTN_Help.Left += 20

    End Sub

    ''' <summary>
    ''' Reads the first four characters as flags and passes a bit position to PutBit for each "X"
    ''' found. The result is the integer PutBit builds up.
    ''' </summary>
    Private Function GetShowValue(ByRef TempString As String) As Integer

        Dim ConvertedInteger As Integer = 0

        For ICnt As Integer = 0 To 3
            ' With Option Compare Text, a lower-case x also counts as a flag. A string shorter
            ' than four characters throws when it is indexed past its end.
            If TempString(ICnt) <> "X" Then
            ElseIf ICnt = 0 Then
                ' Positions 0 to 3 map to bit positions 1, 2, 4 and 5, and position 3 is skipped.
                ' For example, "X-X-" passes bit positions 1 and 4.
                PutBit(1, 1, ConvertedInteger)
            ElseIf ICnt = 1 Then
                PutBit(1, 2, ConvertedInteger)
            ElseIf ICnt = 2 Then
                PutBit(1, 4, ConvertedInteger)
            ElseIf ICnt = 3 Then
                PutBit(1, 5, ConvertedInteger)
            End If
        Next ICnt

        Return ConvertedInteger

    End Function

End Class
