' Keeps the junction and pipe label grids of the visual report form, their summary row and the
' eight column checkboxes in step, and also handles the pipe-results grid and the background-color
' buttons. SetJctGrid and SetPipeGrid fill the row checks in columns 2 to 5 from stored or
' workspace-derived bit flags, then call CheckGrdChecks. CheckGrdChecks folds the counted rows
' into a Checked, Unchecked or Grayed summary for row 1 and the checkboxes. Clicking a checkbox
' writes its state into the matching column of the selected visible rows and calls CheckGrdChecks
' again, with suppressCheckEvent stopping that feedback from looping. The pipe-results handlers
' share the last mouse row, column, position and collapse state across events.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Drawing2D

Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only while CheckGrdChecks assigns checkbox states. chkJct_CheckedChanged returns early
    ''' while it is True, so those assignments do not overwrite row checks or re-enter
    ''' CheckGrdChecks.
    ''' </summary>
    Private suppressCheckEvent As Boolean

    ''' <summary>
    ''' Rebuilds the checks in columns 2 to 5 of each junction row (row 2 onward, RowData holding
    ''' the JctObj index) from a bit set, then refreshes the summary. ResetToWorkspace is tested as
    ''' a Boolean, so any nonzero value forces workspace-derived flags even where ShowOnVR is
    ''' stored. The flags drive only the grid and are not written back to JctObj.
    ''' </summary>
    Private Sub SetJctGrid(ByRef ResetToWorkspace As Integer)
        Dim i, showval As Integer
        Dim showstr As String
        Dim flags As Integer
        With GRD_DisplayJunctions
            For i = 2 To .Rows - 1
                showval = CInt(.RowData(i))

                ' When ShowOnVR is -1 or a reset is requested, flags are rebuilt from workspace
                ' settings below; otherwise the stored ShowOnVR itself is the bit set.
                If JctObj(showval).ShowOnVR = -1 Or ResetToWorkspace Then
                    If JctObj(showval).ShowOnVR = -1 Then
                        flags = 0
                        PutBit(1, 4, flags)
                    Else
                        ' On a reset only bit 4 survives from the row's current checks. Columns 1
                        ' to 4 are read as a pattern such as "x.x." (x for Checked) and passed to
                        ' GetShowValue, and every other bit is cleared before the workspace bits
                        ' are added back.
                        showstr = ""
                        For idx As Integer = 1 To 4
                            showstr = showstr & If(.GetCellCheck(i, idx) = CheckEnum.Checked, "x", ".")
                        Next

                        flags = GetShowValue(showstr)

                        If GetBit(4, flags) = 1 Then
                            flags = 0
                            PutBit(1, 4, flags)
                        Else
                            flags = 0
                        End If
                    End If

                    ' Worked example: ShowOnVR = -1, ShowOnWorkspace = 5 and ShowNameNum = 3 set
                    ' bits 4, 5, 1 and 2, so columns 2 to 5 all end up checked. A ShowNameNum
                    ' outside 1 to 3 adds neither bit 1 nor bit 2.
                    If JctObj(showval).ShowOnWorkspace = 5 Then
                        PutBit(1, 5, flags)
                    End If

                    If JctObj(showval).ShowNameNum = 1 Then
                        PutBit(1, 1, flags)
                    ElseIf JctObj(showval).ShowNameNum = 2 Then
                        PutBit(1, 2, flags)
                    ElseIf JctObj(showval).ShowNameNum = 3 Then
                        PutBit(1, 1, flags)
                        PutBit(1, 2, flags)
                    End If
                Else
                    flags = JctObj(showval).ShowOnVR
                End If


                ' Bits map to columns as 5 to 5, 1 to 2, 2 to 3 and 4 to 4. Each cell is set
                ' explicitly either way, so no earlier check is left behind.
                If GetBit(5, flags) = 1 Then
                    .SetCellCheck(i, 5, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 5, CheckEnum.Unchecked)
                End If

                showstr = showstr & " "

                If GetBit(1, flags) = 1 Then
                    .SetCellCheck(i, 2, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 2, CheckEnum.Unchecked)
                End If
                showstr = showstr & " "

                If GetBit(2, flags) = 1 Then
                    .SetCellCheck(i, 3, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 3, CheckEnum.Unchecked)
                End If

                showstr = showstr & " "

                If GetBit(4, flags) = 1 Then
                    .SetCellCheck(i, 4, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 4, CheckEnum.Unchecked)
                End If
            Next

            ' Called once after all rows are set, so the summary reflects their final states.
            CheckGrdChecks(GRD_DisplayJunctions)
        End With
    End Sub

    ''' <summary>
    ''' Same flag rules as SetJctGrid, applied to GRD_DisplayPipes and PipeObj. A -1 ShowOnVR or a
    ''' nonzero reset rebuilds the bits from ShowOnWorkspace and ShowNameNum, keeping only bit 4 on
    ''' a reset. Otherwise the stored ShowOnVR is shown as is.
    ''' </summary>
    Private Sub SetPipeGrid(ByRef ResetToWorkspace As Integer)
        Dim i, showval As Integer
        Dim showstr As String
        Dim flags As Integer

        With GRD_DisplayPipes
            For i = 2 To .Rows - 1
                showval = CInt(.RowData(i))

                If PipeObj(showval).ShowOnVR = -1 Or ResetToWorkspace Then
                    If PipeObj(showval).ShowOnVR = -1 Then
                        flags = 0
                        PutBit(1, 4, flags)
                    Else
                        showstr = ""
                        For idx As Integer = 1 To 4
                            showstr = showstr & If(.GetCellCheck(i, idx) = CheckEnum.Checked, "x", ".")
                        Next

                        flags = GetShowValue(showstr)

                        If GetBit(4, flags) = 1 Then
                            flags = 0
                            PutBit(1, 4, flags)
                        Else
                            flags = 0
                        End If
                    End If

                    If PipeObj(showval).ShowOnWorkspace = 5 Then
                        PutBit(1, 5, flags)
                    End If

                    If PipeObj(showval).ShowNameNum = 1 Then
                        PutBit(1, 1, flags)
                    ElseIf PipeObj(showval).ShowNameNum = 2 Then
                        PutBit(1, 2, flags)
                    ElseIf PipeObj(showval).ShowNameNum = 3 Then
                        PutBit(1, 1, flags)
                        PutBit(1, 2, flags)
                    End If
                Else
                    flags = PipeObj(showval).ShowOnVR
                End If


                If GetBit(5, flags) = 1 Then
                    .SetCellCheck(i, 5, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 5, CheckEnum.Unchecked)
                End If

                showstr = showstr & " "

                If GetBit(1, flags) = 1 Then
                    .SetCellCheck(i, 2, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 2, CheckEnum.Unchecked)
                End If
                showstr = showstr & " "

                If GetBit(2, flags) = 1 Then
                    .SetCellCheck(i, 3, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 3, CheckEnum.Unchecked)
                End If

                showstr = showstr & " "

                If GetBit(4, flags) = 1 Then
                    .SetCellCheck(i, 4, CheckEnum.Checked)
                Else
                    .SetCellCheck(i, 4, CheckEnum.Unchecked)
                End If
            Next

            CheckGrdChecks(GRD_DisplayPipes)
        End With

    End Sub
    ''' <summary>
    ''' Summarises columns 2 to 5 into row 1 and the four checkboxes of one group. A row counts when
    ''' it is visible and its column 0 check is anything but Unchecked. The grid counts as the
    ''' junction grid when its name contains J and as the pipe grid when it contains PIPE, so this
    ''' depends on the control names.
    ''' </summary>
    Public Sub CheckGrdChecks(grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        Dim allchecked(4) As CheckEnum
        Dim chkState As CheckEnum
        Dim jctType As JunctionTypeEnum = -1
        Dim sameTypes As Boolean = False

        With grd

            allchecked(0) = CheckEnum.None
            allchecked(1) = CheckEnum.None
            allchecked(2) = CheckEnum.None
            allchecked(3) = CheckEnum.None

            ' Each column takes the first counted row's state, and any later row that differs
            ' turns it Grayed, which then sticks. Example: Checked, Checked, Unchecked gives
            ' Grayed, while Checked, Checked gives Checked.
            For i = 2 To .Rows - 1
                If .RowHidden(i) Or .GetCellCheck(i, 0) = CheckEnum.Unchecked Then
                    Continue For
                End If

                For col As Integer = 2 To 5
                    chkState = .GetCellCheck(i, col)

                    If allchecked(col - 2) = CheckEnum.None Then
                        allchecked(col - 2) = chkState
                    Else
                        If allchecked(col - 2) = chkState Or allchecked(col - 2) = CheckEnum.Grayed Then
                            ' Nothing to do.
                        Else
                            allchecked(col - 2) = CheckEnum.Grayed
                        End If
                    End If
                Next
                ' sameTypes stays True only while every counted row shares the first counted row's
                ' JctType. It stays False when no row is counted.
                Select Case grd.Name.ToUpper.Contains("J")
                    Case True
                        If jctType = -1 Then
                            jctType = JctObj(CInt(.RowData(i))).JctType
                            sameTypes = True
                        Else
                            If sameTypes Then
                                If JctObj(CInt(.RowData(i))).JctType = jctType Then
                                    sameTypes = True
                                Else
                                    sameTypes = False
                                End If
                            End If
                        End If
                End Select


            Next

            ' None means no row was counted, and that case is shown as Unchecked.
            If allchecked(0) = CheckEnum.None Then allchecked(0) = CheckEnum.Unchecked
            If allchecked(1) = CheckEnum.None Then allchecked(1) = CheckEnum.Unchecked
            If allchecked(2) = CheckEnum.None Then allchecked(2) = CheckEnum.Unchecked
            If allchecked(3) = CheckEnum.None Then allchecked(3) = CheckEnum.Unchecked

            .SetCellCheck(1, 2, allchecked(0))
            .SetCellCheck(1, 3, allchecked(1))
            .SetCellCheck(1, 4, allchecked(2))
            .SetCellCheck(1, 5, allchecked(3))


            ' Grayed becomes Indeterminate. Column 5 drives the Line or Icon box, column 2 drives
            ' Number, column 3 drives Name and column 4 drives Data.
            suppressCheckEvent = True
            If .Name.ToUpper.Contains("PIPE") Then
                Select Case allchecked(3)
                    Case CheckEnum.Checked
                        chkPipeLine.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        chkPipeLine.CheckState = CheckState.Unchecked
                    Case Else
                        chkPipeLine.CheckState = CheckState.Indeterminate
                End Select

                Select Case allchecked(0)
                    Case CheckEnum.Checked
                        ChkPipeNum.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        ChkPipeNum.CheckState = CheckState.Unchecked
                    Case Else
                        ChkPipeNum.CheckState = CheckState.Indeterminate
                End Select

                Select Case allchecked(1)
                    Case CheckEnum.Checked
                        chkPipeName.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        chkPipeName.CheckState = CheckState.Unchecked
                    Case Else
                        chkPipeName.CheckState = CheckState.Indeterminate
                End Select

                Select Case allchecked(2)
                    Case CheckEnum.Checked
                        chkPipeData.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        chkPipeData.CheckState = CheckState.Unchecked
                    Case Else
                        chkPipeData.CheckState = CheckState.Indeterminate
                End Select
            Else

                Select Case allchecked(3)
                    Case CheckEnum.Checked
                        chkJctIcon.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        chkJctIcon.CheckState = CheckState.Unchecked
                    Case Else
                        chkJctIcon.CheckState = CheckState.Indeterminate
                End Select

                Select Case allchecked(0)
                    Case CheckEnum.Checked
                        chkJctNum.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        chkJctNum.CheckState = CheckState.Unchecked
                    Case Else
                        chkJctNum.CheckState = CheckState.Indeterminate
                End Select

                Select Case allchecked(1)
                    Case CheckEnum.Checked
                        chkJctName.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        chkJctName.CheckState = CheckState.Unchecked
                    Case Else
                        chkJctName.CheckState = CheckState.Indeterminate
                End Select

                Select Case allchecked(2)
                    Case CheckEnum.Checked
                        chkJctData.CheckState = CheckState.Checked
                    Case CheckEnum.Unchecked
                        chkJctData.CheckState = CheckState.Unchecked
                    Case Else
                        chkJctData.CheckState = CheckState.Indeterminate
                End Select
            End If
            suppressCheckEvent = False


            ' One shared type gives that type's toolbox default icon, rotation and color. Mixed
            ' types, or no counted row, fall back to the generic image. chkJctIcon is refreshed so
            ' its Paint handler draws the new jctImage.
            If .Name.ToUpper.Contains("J") Then
                If sameTypes = False Or jctType = -1 Then
                    jctImage = My.Resources.aft32_GenericJct
                Else
                    jctImage = GetJunctionIcon(jctType, ToolboxData(jctType).UserDefaultIcon, ToolboxData(jctType).UserDefaultRotation, ToolboxData(jctType).UserDefaultColor, False)
                End If

                chkJctIcon.Refresh()
                lblSelectedJct.Text = BuildSelectedItemCountDescription(grd, 2, "Selected:")
                lblSelectedJct.Refresh()
            Else
                lblSelectedPipes.Text = BuildSelectedItemCountDescription(grd, 2, "Selected:")
                lblSelectedPipes.Refresh()
            End If
        End With
    End Sub
    Private Sub GRD_DisplayJunctions_Click(sender As Object, e As EventArgs) Handles GRD_DisplayJunctions.Click

    End Sub

    ''' <summary>
    ''' Pushes one checkbox's state down a whole column. The column comes from the name, tested in
    ''' this order: ICON or LINE, then NAME, NUM, DATA. The grid is the junction grid when the name
    ''' contains JCT. Only visible rows whose column 0 is exactly Checked change, a narrower set
    ''' than CheckGrdChecks counts. CheckBox.Checked is True for Indeterminate too, so that state
    ''' writes Checked.
    ''' </summary>
    Private Sub chkJct_CheckedChanged(sender As Object, e As EventArgs) Handles chkJctData.CheckedChanged, chkJctNum.CheckedChanged, chkJctName.CheckedChanged, chkJctIcon.CheckedChanged, chkPipeData.CheckedChanged, chkPipeName.CheckedChanged, ChkPipeNum.CheckedChanged, chkPipeLine.CheckedChanged

        If suppressCheckEvent Then
            Exit Sub
        End If

        Dim chk = CType(sender, CheckBox)
        Dim col As GRDDisplayColumns
        Dim grd As C1FlexGridClassic
        If chk.Name.ToUpper.Contains("ICON") Or chk.Name.ToUpper.Contains("LINE") Then
            col = GRDDisplayColumns.CheckIcon
        ElseIf chk.Name.ToUpper.Contains("NAME") Then
            col = GRDDisplayColumns.CheckName
        ElseIf chk.Name.ToUpper.Contains("NUM") Then
            col = GRDDisplayColumns.CheckNumber
        ElseIf chk.Name.ToUpper.Contains("DATA") Then
            col = GRDDisplayColumns.CheckData
        End If
        If chk.Name.ToUpper.Contains("JCT") Then
            grd = GRD_DisplayJunctions
        Else
            grd = GRD_DisplayPipes
        End If

        Dim chkstate As CheckEnum
        If chk.Checked Then
            chkstate = CheckEnum.Checked
        Else
            chkstate = CheckEnum.Unchecked
        End If

        For i As Integer = 2 To grd.Rows - 1
            If grd.GetCellCheck(i, 0) = CheckEnum.Checked And Not grd.RowHidden(i) Then
                grd.SetCellCheck(i, col, chkstate)
            End If
        Next

        ' The summary pass runs under suppressCheckEvent, so its checkbox updates do not come back
        ' here.
        CheckGrdChecks(grd)
    End Sub

    Private Sub txtSearchJ_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Draws over each junction checkbox. Data, Name and Number get a black sample value at x =
    ''' chkwidth × 1, 2 or 3, minus 10, plus a gray vertical caption. The Icon box shows jctImage at
    ''' the top left with "Icon" at (14, 34), using whatever CheckGrdChecks last assigned.
    ''' </summary>
    Private Sub chkJct_Paint(sender As Object, e As PaintEventArgs) _
    Handles chkJctData.Paint, chkJctNum.Paint, chkJctName.Paint, chkJctIcon.Paint
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
        Dim chk = CType(sender, CheckBox)
        Dim str = chk.Name
        Dim loc As Integer = 0
        Dim offset As Integer = -10
        Dim stringFormat1 As New System.Drawing.StringFormat

        stringFormat1.FormatFlags = StringFormatFlags.DirectionVertical

        If str.ToUpper.Contains("DATA") Then
            loc = chkwidth + offset
            str = "Data"

            e.Graphics.DrawString("9.9 psi", Font, Brushes.Black, New Point(loc, 0))

            ' DirectionVertical makes the text run downward, so its measured width becomes its
            ' height on screen. Starting at Height − width − 14 ends the caption 14 pixels above
            ' the bottom. Example: a 90-pixel box and a 30-pixel caption start at y = 46.
            Dim s As SizeF = TextRenderer.MeasureText(str, Font)
            e.Graphics.DrawString(str, Font, Brushes.DimGray, New Point(0, chk.Height - s.Width - 14), stringFormat1)

        ElseIf str.ToUpper.Contains("ICON") Then
            loc = 0
            str = "Icon"
            e.Graphics.DrawString("Icon", Font, Brushes.DimGray, New Point(14, 34))
            e.Graphics.DrawImage(jctImage, New Point(loc, 0))

        ElseIf str.ToUpper.Contains("NUM") Then
            loc = chkwidth * 3 + offset
            str = "Number"
            e.Graphics.DrawString("J9999", Font, Brushes.Black, New Point(loc, 0))
            Dim s As SizeF = TextRenderer.MeasureText(str, Font)
            ' Number and Name use a 16-pixel bottom margin instead of 14.
            e.Graphics.DrawString(str, Font, Brushes.DimGray, New Point(0, chk.Height - s.Width - 16), stringFormat1)

        ElseIf str.ToUpper.Contains("NAME") Then
            loc = chkwidth * 2 + offset
            str = "Name"
            e.Graphics.DrawString("Junction", Font, Brushes.Black, New Point(loc, 0))

            Dim s As SizeF = TextRenderer.MeasureText(str, Font)
            e.Graphics.DrawString(str, Font, Brushes.DimGray, New Point(0, chk.Height - s.Width - 16), stringFormat1)
        End If


    End Sub

    ''' <summary>
    ''' Same layout as chkJct_Paint with pipe sample values. The Line box draws the fixed generic
    ''' pipe image rather than a computed one.
    ''' </summary>
    Private Sub chkPipe_Paint(sender As Object, e As PaintEventArgs) _
    Handles chkPipeData.Paint, chkPipeName.Paint, ChkPipeNum.Paint, chkPipeLine.Paint
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
        Dim chk = CType(sender, CheckBox)
        Dim str = chk.Name
        Dim loc As Integer = 0
        Dim offset As Integer = -10

        Dim stringFormat1 As New System.Drawing.StringFormat

        stringFormat1.FormatFlags = StringFormatFlags.DirectionVertical

        If str.ToUpper.Contains("DATA") Then
            loc = chkwidth + offset
            str = "Data"

            e.Graphics.DrawString("9.9 gpm", Font, Brushes.Black, New Point(loc, 0))

            Dim s As SizeF = TextRenderer.MeasureText(str, Font)
            e.Graphics.DrawString(str, Font, Brushes.DimGray, New Point(0, chk.Height - s.Width - 14), stringFormat1)

        ElseIf str.ToUpper.Contains("LINE") Then
            loc = 0
            str = ""

            e.Graphics.DrawImage(My.Resources.aft32_GenericPipe, New Point(loc, 0))
            e.Graphics.DrawString("Line", Font, Brushes.DimGray, New Point(14, 34))

        ElseIf str.ToUpper.Contains("NUM") Then
            loc = chkwidth * 3 + offset
            str = "Number"

            e.Graphics.DrawString("P9999", Font, Brushes.Black, New Point(loc, 0))

            Dim s As SizeF = TextRenderer.MeasureText(str, Font)
            e.Graphics.DrawString(str, Font, Brushes.DimGray, New Point(0, chk.Height - s.Width - 16), stringFormat1)

        ElseIf str.ToUpper.Contains("NAME") Then
            loc = chkwidth * 2 + offset
            str = "Name"
            e.Graphics.DrawString("Pipe", Font, Brushes.Black, New Point(loc, 0))

            Dim s As SizeF = TextRenderer.MeasureText(str, Font)
            e.Graphics.DrawString(str, Font, Brushes.DimGray, New Point(0, chk.Height - s.Width - 16), stringFormat1)
        End If

    End Sub

    ''' <summary>
    ''' Shared by both All buttons, with the grid picked by whether the name contains PIPE. Rows
    ''' ticked in column 0 always stay visible. Other rows are shown while All is checked and hidden
    ''' when it becomes unchecked, because CheckedChanged fires on both transitions.
    ''' </summary>
    Private Sub OPT_DisplayPipes_All_CheckedChanged(sender As Object, e As EventArgs) _
        Handles OPT_DisplayJcts_All.CheckedChanged, OPT_DisplayPipes_All.CheckedChanged
        Dim opt = CType(sender, RadioButton)
        Dim grd As C1FlexGridClassic

        If opt.Name.ToUpper.Contains("PIPE") Then
            grd = GRD_DisplayPipes
        Else
            grd = GRD_DisplayJunctions
        End If

        With grd
            For i As Integer = 2 To .Rows - 1
                If .GetCellCheck(i, 0) = CheckEnum.Checked Then
                    .RowHidden(i) = False
                Else
                    If opt.Checked Then
                        .RowHidden(i) = False
                    Else
                        .RowHidden(i) = True
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Fills an 18-pixel strip at the left edge, starting idx row heights down, where idx counts
    ''' visible data rows. Row height comes from row 0, or from the first visible data row if row 0
    ''' has height 0. Past 13 visible rows nothing is drawn. Example: 4 visible rows of height 20
    ''' start the strip at y = 80.
    ''' </summary>
    Private Sub GRD_DisplayJunctions_Paint(sender As Object, e As PaintEventArgs) Handles GRD_DisplayPipes.Paint, GRD_DisplayJunctions.Paint
        Dim grid = CType(sender, C1FlexGridClassic)
        Dim idx As Integer = 0
        Dim cellWidth As Integer = CInt(grid.Cell(CellPropertySettings.flexcpHeight, 0, 0))

        For i As Integer = 2 To grid.Rows - 1
            If grid.RowHidden(i) Then
                Continue For
            End If
            idx += 1

            If cellWidth = 0 Then
                cellWidth = CInt(grid.Cell(CellPropertySettings.flexcpHeight, i, 0))
            End If

            If idx > 13 Then
                Exit For
            End If
        Next
        If idx > 13 Then
            Exit Sub
        End If
        e.Graphics.FillRectangle(brSelect, New Rectangle(0, idx * cellWidth, 18, Height))
    End Sub

    ''' <summary>
    ''' Returns at once when the parameter's UnitType is -1. Otherwise the combo is filled with that
    ''' type's units, and Units is selected only if UnitsExist accepts it. The result of
    ''' Change_ComboBox_ListIndex is unused. Exceptions are swallowed and logged only in EXE_Mode.
    ''' </summary>
    Public Sub LoadPipeTransientGraphComboBox(ByRef Combo As UnitComboBox, Index As Integer, Units As String)
        Dim change As Boolean
        Try
            If PipeTransOutputParams(Index).UnitType = -1 Then
                Exit Sub
            End If

            LoadUnitsInCombo(Combo, PipeTransOutputParams(Index).UnitType)

            If UnitsExist(Units) Then
                change = Change_ComboBox_ListIndex(Combo, Units, False, False, False)
            End If

        Catch ex As Exception
            If EXE_Mode = True Then
                WriteLog(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Picking exactly the workspace diagram's background stores Nothing instead of a color, and
    ''' any other pick is stored as custom. The label previews the pick with a contrasting text
    ''' color from IdealTextColor.
    ''' </summary>
    Private Sub BTN_BackColor_Click(sender As Object, e As EventArgs) Handles BTN_BackColor.Click
        Dim picker As New System.Windows.Forms.ColorDialog
        picker.Color = LBL_BackColor.BackColor

        If picker.ShowDialog = Windows.Forms.DialogResult.OK Then
            If picker.Color.Equals(FORMWorkspace.DiagramWS.BackColor) Then
                VisualOutput.VRBackColor = Nothing
                LBL_BackColor.Text = "Same as Workspace"
            Else
                VisualOutput.VRBackColor = picker.Color
                LBL_BackColor.Text = "Custom Color"
            End If
            LBL_BackColor.BackColor = picker.Color
            LBL_BackColor.ForeColor = JunctionImages.IdealTextColor(LBL_BackColor.BackColor)

        End If
    End Sub

    Private Sub BTN_ResetBackColor_Click(sender As Object, e As EventArgs) Handles BTN_ResetBackColor.Click
        VisualOutput.VRBackColor = Nothing
        LBL_BackColor.Text = "Same as Workspace"
        LBL_BackColor.BackColor = FORMWorkspace.DiagramWS.BackColor
        LBL_BackColor.ForeColor = JunctionImages.IdealTextColor(LBL_BackColor.BackColor)

    End Sub

    ''' <summary>
    ''' Takes focus when the pointer enters, without needing a click first.
    ''' </summary>
    Private Sub GRD_PipeResults_MouseEnter(sender As Object, e As EventArgs) Handles GRD_PipeResults.MouseEnter
        GRD_PipeResults.Focus()
    End Sub

    ''' <summary>
    ''' MouseEnterCell, BeforeMouseDown and Click run in that order and share these fields: the row
    ''' under the pointer, the press position, and whether that row was collapsed before the press.
    ''' </summary>
    Private Sub GRD_PipeResults_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_PipeResults.BeforeMouseDown
        Collapsed_PipeResults = GRD_PipeResults.IsCollapsed(MouseRow_PipeResults)
        MouseX_PipeResults = e.X
        MouseY_PipeResults = e.Y
    End Sub

    Private Sub GRD_PipeResults_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles GRD_PipeResults.MouseEnterCell
        MouseCol_PipeResults = e.Col
        MouseRow_PipeResults = e.Row
    End Sub

    Private Sub GRD_PipeResults_Click(sender As Object, e As EventArgs) Handles GRD_PipeResults.Click
        If Not GridClickedInValidRegion(GRD_PipeResults, MouseX_PipeResults, MouseY_PipeResults) Then Exit Sub

        ' For rows with RowData "0", a collapsed state that differs from the one before the press
        ' means the click only expanded or collapsed the row, so it is not passed on.
        If GRD_PipeResults.RowData(MouseRow_PipeResults) = "0" Then
            If Collapsed_PipeResults <> GRD_PipeResults.IsCollapsed(MouseRow_PipeResults) Then
                Exit Sub
            End If
        End If

        Grid_Results_Clicked(GRD_PipeResults, MouseRow_PipeResults, MouseCol_PipeResults)
    End Sub

    ''' <summary>
    ''' Keeps the shared row and column in step with the selection, so keyboard moves behave like
    ''' clicks, and does nothing while LoadFlag is set. Negative bounds keep the previous values.
    ''' Rows with RowData "0" clear the description list. Other rows trigger Grid_Results_Clicked
    ''' only in column 1.
    ''' </summary>
    Private Sub GRD_PipeResults_SelChange(sender As Object, e As EventArgs) Handles GRD_PipeResults.SelChange
        If LoadFlag Then Exit Sub

        If GRD_PipeResults.Selection.r1 >= 0 Then MouseRow_PipeResults = GRD_PipeResults.Selection.r1
        If GRD_PipeResults.Selection.c1 >= 0 Then MouseCol_PipeResults = GRD_PipeResults.Selection.c1

        If GRD_PipeResults.RowData(MouseRow_PipeResults) = "0" Then
            LVW_OutParamDescription.Items.Clear()
        Else
            If MouseCol_PipeResults = 1 Then
                Grid_Results_Clicked(GRD_PipeResults, MouseRow_PipeResults, MouseCol_PipeResults)
            End If
        End If
    End Sub

End Class
