' Lists the tee and wye junctions in a grid with their arrangement mode and pipe order, lets the
' user check rows and compute an automatic arrangement for them, and draws a labelled diagram for
' the selected row. The constructor fills the grid and draws the first diagram. Mouse and key
' release recompute rotation and flip for the selected junction into the form-level
' DiagramRotation and DiagramFlip fields. GetArrangementDiagram reads those two fields instead of
' taking them as arguments, so they must be set before it is called. The Arrange button writes new
' pipe orders into the grid and overlays warning icons on rows where the computed rotation output
' is zero.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Drawing2D

Public Class DetailedTeeCheck_Form
    ''' <summary>
    ''' Read only by GetArrangementDiagram: 1, 2 and 3 rotate the base image by 90, 180 and 270
    ''' degrees and pick matching label positions, while -1 (the start value) and 0 both mean no
    ''' rotation and share one layout.
    ''' </summary>
    Dim DiagramRotation As Integer = -1
    ''' <summary>
    ''' Selects the mirrored label layout in GetArrangementDiagram; for tee type 2 it also swaps in
    ''' the flipped base image, but other types keep their normal base image.
    ''' </summary>
    Dim DiagramFlip As Boolean = False
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Placed after InitializeComponent because LoadData reads GRD_Tees and writes PIC_Diagram,
        ' which only exist once the designer code has run.
        LoadData()
    End Sub
    Public Sub LoadData()
        Call FillTeeGrid()
        ' The junction index is recovered from the tee number text in column 0 of the current row,
        ' not from the RowData value stored by FillTeeGrid.
        Dim JctIndex As Integer = JctIndexFromTag(CInteger(GRD_Tees.TextMatrix(GRD_Tees.Row, 0)))
        ' Draws with whatever DiagramRotation and DiagramFlip hold at that moment; on first load
        ' that is -1 and False, so the layout is unrotated and unflipped.
        PIC_Diagram.Image = GetArrangementDiagram(JctIndex, JctObj(JctIndex).JTeeWye.TYType)
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from JctTeeWye with four columns: tee number, an unlabelled check box
    ''' column, the arrangement mode shortened to four characters, and the pipe order.
    ''' </summary>
    Public Sub FillTeeGrid()
        With GRD_Tees
            .Clear()
            .Rows = 1
            .Cols = 4
            .TextMatrix(0, 0) = "Tee Number"
            .TextMatrix(0, 2) = "Arrangement"
            .TextMatrix(0, 3) = "Pipe Order" & vbNewLine & "(a,b,c)"
            .RowHeight(0) = 450
            For i% = 0 To .Cols - 1
                .FixedAlignment(i%) = AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(i%) = AlignmentSettings.flexAlignCenterCenter
            Next
            ' SizeGridGeneric runs before the explicit widths below, so those four ColWidth calls
            ' override any widths it sets.
            SizeGridGeneric(GRD_Tees, 10, 0, False, False)

            .ColWidth(0) = 100
            .ColWidth(1) = 25
            .ColWidth(2) = 80
            .ColWidth(3) = 80

            .ColAlignment(2) = AlignmentSettings.flexAlignLeftCenter


            ' With no tee list, the grid is left holding only the header row.
            If JctTeeWye Is Nothing Then Exit Sub

            Dim JctIndex As Integer
            Dim RowText As String

            ' Element 0 of JctTeeWye is skipped; data entries start at index 1.
            For i% = 1 To JctTeeWye.Length - 1
                JctIndex = JctTeeWye(i%).JctIndex
                RowText = JctTeeWye(i%).Number.ToString
                ' The two tabs leave column 1 empty for the check box. Substring(0, 4) keeps the
                ' first four letters of the enum name, so AutoArrange shows as "Auto", SyncArrange
                ' as "Sync" and UserArrange as "User".
                RowText &= vbTab & vbTab & JctTeeWye(i).JTeeWye.DiagramArrangementMode.ToString.Substring(0, 4) & vbTab
                For j% = 1 To 3
                    ' Signs are dropped for display, so pipe numbers -12, 7 and 3 appear as
                    ' "12,7,3".
                    RowText &= Math.Abs(JctTeeWye(i%).PipeNumber(j%)).ToString
                    If j% <> 3 Then RowText &= ","
                Next

                .AddItem(RowText)
                ' Stores the junction index on the row, although the handlers in this form derive
                ' it again from the column 0 text.
                .RowData(.Rows - 1) = JctIndex

                ' Auto and Sync rows start checked and all others start unchecked. Row i is
                ' correct here because each AddItem appends exactly one row after the header, so
                ' grid row i always matches JctTeeWye(i).
                If JctTeeWye(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or JctTeeWye(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then

                    .Cell(CellPropertySettings.flexcpChecked, i, 1, i, 1) = CellCheckedSettings.flexChecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, i, 1, i, 1) = CellCheckedSettings.flexUnchecked
                End If

                .Cell(CellPropertySettings.flexcpPictureAlignment, i, 1, i, 1) = AlignmentSettings.flexAlignCenterCenter

            Next i
        End With

    End Sub
    ''' <summary>
    ''' For every checked row, recomputes the arrangement and, where it differs from the junction's
    ''' current pipe order, either writes the new order in crimson bold or places a warning icon on
    ''' the row. Only the grid text and the diagram fields change; JctObj pipe numbers are not
    ''' written here.
    ''' </summary>
    Private Sub BTN_ArrangeNow_Click(sender As Object, e As EventArgs) Handles BTN_Tees_ArrangeNow.Click
        Dim NoCheckedArrangements As Boolean
        Dim RowCursor As Integer

        Dim FoundCount As Integer = 0
        Dim CS As CellStyle = GRD_Tees.Styles.Add("ChangedCellStyle")

        With GRD_Tees
            CS.ForeColor = Color.Crimson
            CS.Font = New Font(CS.Font, FontStyle.Bold)


            ' Stops at the first checked row; if none is found, a message is shown and nothing
            ' else runs.
            NoCheckedArrangements = True
            For RowCursor = 1 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, RowCursor, 1, RowCursor, 1) = CellCheckedSettings.flexChecked Then
                    NoCheckedArrangements = False
                    Exit For
                End If
            Next

            If NoCheckedArrangements Then
                ShowMessage("At least one item must be selected to change settings.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If

            ' Runs backwards because disposing a WinForms control removes it from its parent's
            ' Controls collection, which would shift forward indexes. Each disposal also fires the
            ' Disposed handler attached below, which frees that icon's ToolTip.
            For i% = .Controls.Count - 1 To 0 Step -1
                If TypeOf .Controls(i%) Is PictureBox Then .Controls(i%).Dispose()
            Next
            ' Removes any remaining non-PictureBox child controls without disposing them, so icon
            ' indexes restart at 0 for this pass.
            .Controls.Clear()

            For RowCursor = 1 To .Rows - 1
                Dim PipeArray As New List(Of Integer)
                Dim TempPipeOrder As String = ""

                Dim TempJctIndex As Integer = JctIndexFromTag(CInteger(.TextMatrix(RowCursor, 0)))
                ' Start values before DetermineTeeWyeAutoArrangement overwrites them. The variable
                ' named flip receives the output that is later stored in DiagramRotation, and
                ' rotation receives the output that decides between writing the order and showing
                ' the icon.
                Dim rotation As Integer = 0, flip As Integer = -1, IsFlipped As Boolean = False
                If .Cell(CellPropertySettings.flexcpChecked, RowCursor, 1, RowCursor, 1) = CellCheckedSettings.flexChecked Then
                    ' Fills PipeArray, which is read at positions 1 to 3, and sets the three ByRef
                    ' outputs for this junction.
                    DetermineTeeWyeAutoArrangement(TempJctIndex, PipeArray, flip, IsFlipped, rotation, False)

                    ' Acts only when at least one of the three computed pipe numbers differs from
                    ' the junction's current ones. The comparison uses signed values, whereas the
                    ' grid shows absolute values.
                    If JctObj(TempJctIndex).PipeNumber(1) <> PipeArray(1) Or JctObj(TempJctIndex).PipeNumber(2) <> PipeArray(2) Or JctObj(TempJctIndex).PipeNumber(3) <> PipeArray(3) Then

                        ' A nonzero fifth output means an arrangement was found. For example,
                        ' PipeArray values 5, -9 and 2 in positions 1 to 3 produce "5,9,2" in
                        ' column 3.
                        If rotation <> 0 Then
                            For i% = 1 To 3
                                TempPipeOrder &= Math.Abs(PipeArray(i%)).ToString

                                If i% <> 3 Then TempPipeOrder &= ","
                            Next


                            .TextMatrix(RowCursor, 3) = TempPipeOrder
                            .SetCellStyle(RowCursor, 3, "ChangedCellStyle")
                            ' Only the current row updates the diagram fields. The picture is not
                            ' redrawn here; the new values show on the next GetArrangementDiagram
                            ' call.
                            If RowCursor = GRD_Tees.Row Then
                                DiagramRotation = flip
                                DiagramFlip = IsFlipped
                            End If

                        Else
                            ' Warning icon for a checked row whose order differs but whose
                            ' rotation output is zero.
                            Dim newPic As New PictureBox
                            Dim newTT As New ToolTip
                            newPic.Width = 16
                            newPic.Height = 16
                            ' Places the 16×16 icon 1 px below the row's top edge and 22 px left
                            ' of the right edge of column 0. With ColWidth(0) = 100 and ColPos(0)
                            ' = 0, that puts it at x = 78.
                            newPic.Top = .RowPos(RowCursor) + 1
                            newPic.Left = .ColPos(0) + .ColWidth(0) - 22
                            newPic.Image = My.Resources.aft16_AnalysisSetup_Undefined
                            newPic.BackColor = SystemColors.Control
                            newTT.SetToolTip(newPic, "Could not determine a valid arrangement configuration for this Tee based on the Workspace")
                            ' Ties the ToolTip's lifetime to its icon, so the disposal loop at the
                            ' start of the next click frees both.
                            AddHandler newPic.Disposed, Sub() newTT.Dispose()
                            .Controls.Add(newPic)
                            ' Controls were cleared before this loop and icons are added in order,
                            ' so FoundCount is the index of the icon just added. BringToFront
                            ' keeps it above the grid's own drawing.
                            .Controls(FoundCount).BringToFront()
                            FoundCount += 1
                        End If


                    End If
                End If


            Next
        End With

    End Sub
#Region "Diagram Settings"
    ''' <summary>
    ''' The All, None and Invert buttons differ only in the first argument passed to GridSelect: -1,
    ''' 0 and 1 respectively.
    ''' </summary>
    Private Sub BTN_Tees_All_Click(sender As Object, e As EventArgs) Handles BTN_Tees_All.Click
        GridSelect(-1, GRD_Tees, True)
    End Sub

    Private Sub BTN_SelectPipes_None_Click(sender As Object, e As EventArgs) Handles BTN_Tees_None.Click
        GridSelect(0, GRD_Tees, True)
    End Sub

    Private Sub BTN_Tees_Invert_Click(sender As Object, e As EventArgs) Handles BTN_Tees_Invert.Click
        GridSelect(1, GRD_Tees, True)
    End Sub

    ''' <summary>
    ''' Adds checks to rows whose junction is in Auto or Sync mode. It never clears a check, so rows
    ''' checked earlier stay checked. The mode is read from JctObj by index rather than from the
    ''' JctTeeWye entries.
    ''' </summary>
    Private Sub BTN_Tees_Auto_Click(sender As Object, e As EventArgs) Handles BTN_Tees_Auto.Click
        If JctTeeWye Is Nothing Then Exit Sub
        With GRD_Tees
            For i% = 1 To .Rows - 1
                Dim JctIndex As Integer = JctIndexFromTag(CInteger(.TextMatrix(i%, 0)))
                If JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then
                    .Cell(CellPropertySettings.flexcpChecked, i%, 1, i%, 1) = CellCheckedSettings.flexChecked
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds checks to UserArrange rows only. Like the Auto button it never unchecks, so pressing
    ''' both leaves the union checked.
    ''' </summary>
    Private Sub BTN_Tees_User_Click(sender As Object, e As EventArgs) Handles BTN_Tees_User.Click
        If JctTeeWye Is Nothing Then Exit Sub
        With GRD_Tees
            For i% = 1 To .Rows - 1
                Dim JctIndex As Integer = JctIndexFromTag(CInteger(.TextMatrix(i%, 0)))
                If JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.UserArrange Then
                    .Cell(CellPropertySettings.flexcpChecked, i%, 1, i%, 1) = CellCheckedSettings.flexChecked
                End If
            Next
        End With
    End Sub
#End Region

#Region "Workspace"
    Private Sub BTN_Tees_ShowWorkspace_Click(sender As Object, e As EventArgs) Handles BTN_Tees_ShowWorkspace.Click

        ' Errors in the lookup or selection are skipped silently only when EXE_Mode is True;
        ' otherwise they propagate.
        If EXE_Mode Then On Error Resume Next
        Dim JctIndex As Integer = JctIndexFromTag(CInteger(GRD_Tees.TextMatrix(GRD_Tees.Row, 0)))

        ' Graphics are selected only for a positive index, but the workspace centre is changed in
        ' either case.
        If JctIndex > 0 Then
            SelectObjectGraphics(JctIndex)
        End If

        ChangeWorkspaceCenter(GlobalDeclarations.ObjSelectEnum.ObjSelectWorkspaceSelected)
    End Sub
#End Region

    ''' <summary>
    ''' Builds a 192×192 bitmap in layers: background, then a base image chosen by TeeType and
    ''' rotated by DiagramRotation, then the a/b/c labels, an alpha symbol and an angle marker at
    ''' hard-coded points chosen by rotation, flip and type. The caller owns the returned bitmap and
    ''' must dispose it.
    ''' </summary>
    Private Function GetArrangementDiagram(JctIndex As Integer, TeeType As Integer) As Drawing.Bitmap
        'Loads Tee diagram

        Dim TeeArrangementUpdatedImage As Drawing.Bitmap
        Dim P_a As Point
        Dim P_b As Point
        Dim P_c As Point
        Dim P_alpha As Point
        Dim P_angle As Point
        Dim P_text As Point


        ' The resized background is the canvas; every later layer is drawn onto it through
        ' TeeUpdateGraphic.
        TeeArrangementUpdatedImage = ResizeImage(My.Resources.Tee_Background.Clone, New Size(192, 192), InterpolationMode.HighQualityBicubic, True)
        Dim TeeUpdateGraphic As Drawing.Graphics = Drawing.Graphics.FromImage(TeeArrangementUpdatedImage)
        Select Case DiagramRotation
            Case 1
                ' Translate, rotate, translate back turns the drawing about the canvas centre (96,
                ' 96, half of 192) rather than about the top-left corner.
                TeeUpdateGraphic.TranslateTransform(96, 96)
                TeeUpdateGraphic.RotateTransform(90)
                TeeUpdateGraphic.TranslateTransform(-96, -96)
            Case 2
                TeeUpdateGraphic.TranslateTransform(96, 96)
                TeeUpdateGraphic.RotateTransform(180)
                TeeUpdateGraphic.TranslateTransform(-96, -96)
            Case 3
                TeeUpdateGraphic.TranslateTransform(96, 96)
                TeeUpdateGraphic.RotateTransform(270)
                TeeUpdateGraphic.TranslateTransform(-96, -96)
        End Select
        ' TeeType 0 to 3 selects the base image. Any other value draws no base and falls through
        ' to the labels.
        Select Case TeeType
            Case 0
                DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_Sharp_Base, New Size(192, 192), InterpolationMode.HighQualityBicubic, True), New Point(0, 0))
            Case 1
                DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_Round_Base, New Size(192, 192), InterpolationMode.HighQualityBicubic, True), New Point(0, 0))
            Case 2
                If DiagramFlip Then
                    DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_AreaChange_Flip_Base, New Size(192, 192), InterpolationMode.HighQualityBicubic, True), New Point(0, 0))
                Else
                    DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_AreaChange_Base, New Size(192, 192), InterpolationMode.HighQualityBicubic, True), New Point(0, 0))
                End If
            Case 3
                DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_Wye_Base, New Size(192, 192), InterpolationMode.HighQualityBicubic, True), New Point(0, 0))
        End Select

        ' Applies the opposite angle about the same centre, cancelling the earlier rotation so the
        ' label points below are in plain, unrotated canvas coordinates.
        Select Case DiagramRotation
            Case 1
                TeeUpdateGraphic.TranslateTransform(96, 96)
                TeeUpdateGraphic.RotateTransform(-90)
                TeeUpdateGraphic.TranslateTransform(-96, -96)
            Case 2
                TeeUpdateGraphic.TranslateTransform(96, 96)
                TeeUpdateGraphic.RotateTransform(-180)
                TeeUpdateGraphic.TranslateTransform(-96, -96)
            Case 3
                TeeUpdateGraphic.TranslateTransform(96, 96)
                TeeUpdateGraphic.RotateTransform(-270)
                TeeUpdateGraphic.TranslateTransform(-96, -96)
        End Select

        ' Set per case below. When True, the angle marker alone is rotated by RotateBetaAngle
        ' degrees before it is drawn.
        Dim RotateBetaLocation As Boolean = False
        Dim RotateBetaAngle As Integer = 0

        ' Label coordinates for each rotation and flip. As an example, rotation 1 unflipped for
        ' type 0 places a at (133, 17), b at (133, 153) and c at (46, 87). Wye (type 3) uses its
        ' own points for a and b, and the area-change type (2) moves b slightly.
        Select Case DiagramRotation
            Case -1, 0
                P_c = New Point(89, 139)
                If DiagramFlip Then
                    P_a = If(TeeType <> 3, New Point(153, 46), New Point(153, 23))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(24, 55)
                        Case 3
                            P_b = New Point(29, 15)
                        Case Else
                            P_b = New Point(24, 40)
                    End Select
                    ' P_text is assigned only for type 1, which is also the only type that draws
                    ' it.
                    If TeeType = 1 Then P_text = New Point(6, 92)
                    If TeeType = 3 Then
                        P_alpha = New Point(89, 31)
                        RotateBetaLocation = True
                        RotateBetaAngle = 135
                        P_angle = New Point(77, 3)
                    Else
                        P_alpha = New Point(132, 96)
                        RotateBetaLocation = True
                        RotateBetaAngle = -90
                        P_angle = New Point(130, 89)
                    End If
                Else
                    P_a = If(TeeType <> 3, New Point(24, 46), New Point(29, 23))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(153, 55)
                        Case 3
                            P_b = New Point(153, 18)
                        Case Else
                            P_b = New Point(153, 40)
                    End Select
                    If TeeType = 1 Then P_text = New Point(130, 96)
                    If TeeType = 3 Then
                        P_alpha = New Point(89, 31)
                        RotateBetaLocation = True
                        RotateBetaAngle = 135
                        P_angle = New Point(77, 3)
                    Else
                        ' This branch and the rotation 1 flipped non-wye branch are the only ones
                        ' that leave RotateBetaLocation False, so the angle marker is drawn
                        ' unrotated there.
                        P_alpha = New Point(38, 93)
                        P_angle = New Point(17, 88)
                    End If
                End If
            Case 1
                P_c = New Point(46, 87)
                If DiagramFlip Then
                    P_a = If(TeeType <> 3, New Point(133, 153), New Point(147, 142))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(118, 17)
                        Case 3
                            P_b = New Point(145, 31)
                        Case Else
                            P_b = New Point(133, 17)
                    End Select
                    If TeeType = 1 Then P_text = New Point(46, 15)
                    If TeeType = 3 Then
                        P_alpha = New Point(145, 90)
                        RotateBetaLocation = True
                        RotateBetaAngle = 225
                        P_angle = New Point(145, 77)
                    Else
                        P_alpha = New Point(84, 135)
                        P_angle = New Point(60, 130)
                    End If
                Else
                    P_a = If(TeeType <> 3, New Point(133, 17), New Point(147, 32))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(118, 153)
                        Case 3
                            P_b = New Point(145, 133)
                        Case Else
                            P_b = New Point(133, 153)
                    End Select
                    If TeeType = 1 Then P_text = New Point(46, 130)
                    ' Default alpha position, replaced just below when the type is a wye.
                    P_alpha = New Point(84, 41)
                    If TeeType = 3 Then
                        P_alpha = New Point(145, 90)
                        RotateBetaLocation = True
                        RotateBetaAngle = 225
                        P_angle = New Point(145, 77)
                    Else
                        RotateBetaLocation = True
                        RotateBetaAngle = 90
                        P_angle = New Point(61, 17)
                    End If
                End If
            Case 2
                P_c = New Point(92, 46)
                If DiagramFlip Then
                    P_a = If(TeeType <> 3, New Point(24, 133), New Point(37, 145))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(153, 110)
                        Case 3
                            P_b = New Point(147, 138)
                        Case Else
                            P_b = New Point(153, 126)
                    End Select
                    If TeeType = 1 Then P_text = New Point(132, 55)
                    P_alpha = New Point(41, 86)
                    If TeeType = 3 Then
                        P_alpha = New Point(87, 145)
                        RotateBetaLocation = True
                        RotateBetaAngle = -45
                        P_angle = New Point(75, 147)
                    Else
                        RotateBetaLocation = True
                        RotateBetaAngle = 90
                        P_angle = New Point(33, 61)
                    End If
                Else
                    P_a = If(TeeType <> 3, New Point(153, 133), New Point(145, 145))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(24, 110)
                        Case 3
                            P_b = New Point(38, 138)
                        Case Else
                            P_b = New Point(24, 126)
                    End Select
                    If TeeType = 1 Then P_text = New Point(6, 55)
                    If TeeType = 3 Then
                        P_alpha = New Point(87, 145)
                        RotateBetaLocation = True
                        RotateBetaAngle = -45
                        P_angle = New Point(75, 147)
                    Else
                        P_alpha = New Point(138, 86)
                        RotateBetaLocation = True
                        RotateBetaAngle = 180
                        P_angle = New Point(132, 64)
                    End If
                End If
            Case 3
                P_c = New Point(145, 89)
                If DiagramFlip Then
                    P_a = If(TeeType <> 3, New Point(47, 21), New Point(38, 35))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(63, 145)
                        Case 3
                            P_b = New Point(38, 135)
                        Case Else
                            P_b = New Point(47, 145)
                    End Select
                    If TeeType = 1 Then P_text = New Point(100, 135)
                    If TeeType = 3 Then
                        P_alpha = New Point(29, 89)
                        RotateBetaLocation = True
                        RotateBetaAngle = 45
                        P_angle = New Point(3, 73)
                    Else
                        P_alpha = New Point(92, 41)
                        RotateBetaLocation = True
                        RotateBetaAngle = 180
                        P_angle = New Point(102, 35)
                    End If
                Else
                    P_a = If(TeeType <> 3, New Point(47, 153), New Point(37, 138))
                    Select Case TeeType
                        Case 2
                            P_b = New Point(63, 17)
                        Case 3
                            P_b = New Point(38, 28)
                        Case Else
                            P_b = New Point(47, 17)
                    End Select
                    If TeeType = 1 Then P_text = New Point(100, 15)
                    ' Default alpha position, replaced just below when the type is a wye.
                    P_alpha = New Point(90, 136)
                    If TeeType = 3 Then
                        P_alpha = New Point(29, 89)
                        RotateBetaLocation = True
                        RotateBetaAngle = 45
                        P_angle = New Point(3, 74)
                    Else
                        RotateBetaLocation = True
                        RotateBetaAngle = -90
                        P_angle = New Point(87, 122)
                    End If
                End If
        End Select

        ' Labels a and c are resized to 15×21 and label b to 17×30; each point is the top-left
        ' corner of its image.
        DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_A, New Size(15, 21), InterpolationMode.HighQualityBicubic, True), P_a)
        DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_B, New Size(17, 30), InterpolationMode.HighQualityBicubic, True), P_b)
        DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_C, New Size(15, 21), InterpolationMode.HighQualityBicubic, True), P_c)
        If TeeType = 1 Then DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_Curve_Text, New Size(57, 48), InterpolationMode.HighQualityBicubic, True), P_text)

        'Second round with Beta
        DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_Alpha, New Size(21, 21), InterpolationMode.HighQualityBicubic, True), P_alpha)
        ' The pivot is 15 px right of and below P_angle. For example, rotation 2 unflipped non-wye
        ' has P_angle (132, 64), so the marker turns 180° about (147, 79). The transform is not
        ' reset afterwards, but the graphics object is disposed right after the final draw.
        If RotateBetaLocation Then
            TeeUpdateGraphic.TranslateTransform(15 + P_angle.X, 15 + P_angle.Y)
            TeeUpdateGraphic.RotateTransform(RotateBetaAngle)
            TeeUpdateGraphic.TranslateTransform(-15 - P_angle.X, -15 - P_angle.Y)
        End If
        DrawTempImage(TeeUpdateGraphic, ResizeImage(My.Resources.Tee_Angle, New Size(46, 46), InterpolationMode.HighQualityBicubic, True), P_angle)


        ' Only the Graphics object is released here; the bitmap is handed to the caller.
        TeeUpdateGraphic.Dispose()
        GetArrangementDiagram = TeeArrangementUpdatedImage
    End Function

    ''' <summary>
    ''' Disposes the image right after drawing it, so callers must pass a freshly created image they
    ''' will not use again; every call in this form passes a new ResizeImage result.
    ''' </summary>
    Private Sub DrawTempImage(TargetGraphic As Drawing.Graphics, TempImage As Drawing.Image, Location As Point)
        TargetGraphic.DrawImage(TempImage, Location)
        TempImage.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the current row to the selection, recomputes rotation and flip directly into
    ''' DiagramRotation and DiagramFlip, and redraws the diagram. This overwrites any values the
    ''' Arrange button stored for that row.
    ''' </summary>
    Private Sub GRD_Tees_MouseUp(sender As Object, e As MouseEventArgs) Handles GRD_Tees.MouseUp
        GRD_Tees.Row = GRD_Tees.RowSel
        Dim JctIndex As Integer = JctIndexFromTag(CInteger(GRD_Tees.TextMatrix(GRD_Tees.Row, 0)))
        Dim PipeArray As New List(Of Integer)
        Dim OrderSwap As Integer = 0
        ' OrderSwap and PipeArray are discarded; only the third and fourth outputs matter for
        ' drawing.
        DetermineTeeWyeAutoArrangement(JctIndex, PipeArray, DiagramRotation, DiagramFlip, OrderSwap, False)
        Dim OldImage As Drawing.Image = PIC_Diagram.Image
        PIC_Diagram.Image = GetArrangementDiagram(JctIndex, JctObj(JctIndex).JTeeWye.TYType)
        ' The old image is disposed only after the new one is assigned, so the PictureBox never
        ' holds a disposed image.
        If OldImage IsNot Nothing Then OldImage.Dispose()
    End Sub

    ''' <summary>
    ''' Same steps as the MouseUp handler, so keyboard navigation refreshes the diagram the same way
    ''' mouse clicks do.
    ''' </summary>
    Private Sub GRD_Tees_KeyUp(sender As Object, e As KeyEventArgs) Handles GRD_Tees.KeyUp
        GRD_Tees.Row = GRD_Tees.RowSel
        Dim JctIndex As Integer = JctIndexFromTag(CInteger(GRD_Tees.TextMatrix(GRD_Tees.Row, 0)))
        Dim PipeArray As New List(Of Integer)
        Dim OrderSwap As Integer = 0
        DetermineTeeWyeAutoArrangement(JctIndex, PipeArray, DiagramRotation, DiagramFlip, OrderSwap, False)
        Dim OldImage As Drawing.Image = PIC_Diagram.Image
        PIC_Diagram.Image = GetArrangementDiagram(JctIndex, JctObj(JctIndex).JTeeWye.TYType)
        If OldImage IsNot Nothing Then OldImage.Dispose()
    End Sub
End Class
