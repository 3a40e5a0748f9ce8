' Handles the events of the tank form's pipe loss-factor grid and its two transient-data grids.
' Editing is limited to loss-factor columns 2 and 3, and entries must be non-negative real
' numbers. Bad cells get a warning icon during owner-draw and a DevExpress hint while the mouse is
' over them. ShowTooltip places every cell hint through TTController, and the MouseLeaveCell
' handlers hide it. A right-click on the pipe row headers opens a pipe data popup on mouse down,
' which is hidden on mouse up. RowOnFocus and ColOnFocus are reset to zero whenever an edit ends
' or is refused.
Imports DevExpress.Utils

Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform


    ''' <summary>
    ''' Once an edit finishes, the stored focus position is cleared so no cell stays marked as
    ''' focused.
    ''' </summary>
    Private Sub GRD_PipeData_AfterEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub

    Private Sub GRD_PipeData_BeforeEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.BeforeEdit
        Dim delimiter As String = "|"

        With GRD_PipeData
            ' The empty branch lets edits in columns 2 and 3 go ahead; any other column cancels
            ' the edit and clears the stored focus position first.
            If e.Col = 2 Or e.Col = 3 Then

            Else
                ColOnFocus = 0
                RowOnFocus = 0
                e.Cancel = True
                Exit Sub
            End If
        End With
    End Sub

    Private Sub GRD_PipeData_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles GRD_PipeData.MouseDown
        If eventArgs.Button = MouseButtons.Right Then
            Try
                Dim arrayIndex As Integer
                ' The popup opens only for a click inside fixed column 0 (X less than its width),
                ' below the header row (Y greater than row 0's height) and with CurrentJctIndex
                ' above zero; GridPipeNumber turns the Y position into the pipe index, and any
                ' exception is swallowed.
                If eventArgs.X < GRD_PipeData.ColWidth(0) And eventArgs.Y > GRD_PipeData.RowHeight(0) And CurrentJctIndex > 0 Then
                    arrayIndex = Junction_Mod.GridPipeNumber(GRD_PipeData, eventArgs.Y)
                    globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, arrayIndex, GRD_PipeData, PopUpConstants.popupSelectData, False)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub GRD_PipeData_MouseUp(eventSender As Object, eventArgs As MouseEventArgs) Handles GRD_PipeData.MouseUp
        ' In EXE_Mode, errors in the rest of this handler are ignored rather than raised.
        If EXE_Mode Then
            On Error Resume Next
        End If

        If eventArgs.Button = MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    Private Sub GRD_PipeData_ValidateEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim strLeaveMessage As String = Nothing

        With GRD_PipeData
            ' Blank text is accepted as "0" rather than refused.
            If String.IsNullOrEmpty(.EditText) Then
                .EditText = "0"
            Else
                If Not Double.TryParse(.EditText, 0.0) Then
                    ' The message text is set only for columns 2 and 3, so a non-numeric entry in
                    ' another column shows the message with Nothing as its text.
                    If eventArgs.Col = 2 Or eventArgs.Col = 3 Then
                        strLeaveMessage = "Only real numbers are allowed for loss factors. Please enter a new loss factor."
                    End If
                    ShowMessage(strLeaveMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub
                Else
                    ' Text that parses but is below zero is refused; for example "-0.5" parses,
                    ' CSingle gives -0.5, and the edit is cancelled with the negative-value
                    ' message.
                    If CommonNumbers.CSingle(.EditText, False, False) < 0 Then
                        strLeaveMessage = "Loss factors cannot be negative. Please enter a new loss factor."
                        ShowMessage(strLeaveMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' Reached only when the text was blank or a non-negative number, so the edit is
            ' accepted.
            eventArgs.Cancel = False
        End With
    End Sub

    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As System.Drawing.Bitmap = Nothing)
        ' The hint is placed in screen coordinates, 10 pixels right of and 30 pixels above the
        ' cursor.
        Dim ToolTipLocation As System.Drawing.Point = System.Windows.Forms.Cursor.Position
        ToolTipLocation.X = ToolTipLocation.X + 10
        ToolTipLocation.Y = ToolTipLocation.Y - 30

        Dim toolTipArgs As New ToolTipControllerShowEventArgs()
        toolTipArgs.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        toolTipArgs.Title = Title
        toolTipArgs.ToolTip = Tip
        toolTipArgs.ImageOptions.Image = Image
        toolTipArgs.ShowBeak = True
        ' With AutoHide off the hint stays until a MouseLeaveCell handler calls HideHint.
        toolTipArgs.AutoHide = False
        TTController.ShowHint(toolTipArgs, ToolTipLocation)
    End Sub

    Private Sub GRD_PipeData_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.MouseLeaveCell
        TTController.HideHint()
    End Sub
    Private Sub GRD_PipeData_EnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.MouseEnterCell
        Dim content As String = CStr(GRD_PipeData.GetData(e.Row, e.Col))
        If String.IsNullOrEmpty(content) Then Exit Sub

        Dim lossType As Object = GetLossTypeForRow(e.Row)
        ' Non-numeric text gets a hint only in loss-factor columns below the header row, while the
        ' negative check below applies to any cell whose text parses.
        If Double.TryParse(content, 0.0) = False Then    'not numeric
            If e.Row > 0 AndAlso (e.Col = 2 OrElse e.Col = 3) Then
                ShowTooltip("", "This field must be a real number.")
            End If
        Else    'numeric
            'ensure it is not negative
            If CommonNumbers.CSingle(content, False, False) < 0 Then         'this is an error condition
                ShowTooltip("", "Loss factors cannot be negative. Please enter a new loss factor.")
            Else
            End If
        End If

    End Sub

    Private Sub GRD_PipeData_DrawCell(eventSender As Object, E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_PipeData.OwnerDrawCell
        Dim content As String = CStr(GRD_PipeData.GetData(E.Row, E.Col))
        If String.IsNullOrEmpty(content) Then Exit Sub

        Dim iconSize As New Size(16, 16)
        Dim lossType As Object
        Dim x, y As Integer
        Dim rect As Rectangle
        lossType = GetLossTypeForRow(E.Row)
        ' The icon is right-aligned with a 5-pixel margin and centred vertically; for a cell with
        ' Right 200, Top 40 and Height 24, x is 200 - 16 - 5 = 179 and y is 40 + (24 - 16) / 2 =
        ' 44.
        x = E.Bounds.Right - iconSize.Width - 5
        y = CInt(E.Bounds.Top + (E.Bounds.Height - iconSize.Height) / 2)
        rect = New Rectangle(x, y, iconSize.Width, iconSize.Height)

        If Double.TryParse(content, 0.0) = False Then    'not numeric
            If E.Col = 2 Or E.Col = 3 Then
                ' The normal cell is painted first and the icon over it; setting Handled stops the
                ' grid from repainting the default cell over the icon.
                E.DrawCell()
                E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rect)
                E.Handled = True
            End If
        Else    'numeric
            If CommonNumbers.CSingle(content, False, False) < 0 Then         'this is an error condition
                E.DrawCell()
                E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rect)
                E.Handled = True
            Else
            End If
        End If
    End Sub

    Private Sub GRD_Transient_DrawCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell

        Dim content As String = CStr(sender.GetData(e.Row, e.Col))
        ' In the first transient grid, unless the model is time-varying head (1, liquid elevation), the leading rows are
        ' skipped. That is two rows when the time option is checked and one otherwise.
        If sender Is GRD_TransientData_FirstTransient AndAlso CMB_TransientModel.RENVEVIAListSelectedValue <> 1 Then
            If e.Row < If(OPT_StartTransient_Time.Checked, 2, 1) Then
                Exit Sub
            End If
        End If

        ' The cell is painted before any icon so the icon sits on top of the cell's normal
        ' content.
        e.DrawCell()
        If e.Row > 0 Then
            If Not String.IsNullOrEmpty(content) Then
                ' IsNumeric is the test here, whereas the pipe grid uses Double.TryParse; blank
                ' cells and the header row never get an icon.
                If Not IsNumeric(content) Then
                    Dim iconSize As New Size(16, 16)
                    Dim x As Integer = e.Bounds.Left - iconSize.Width + 10
                    Dim y As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - iconSize.Height) / 2)
                    Dim rect As New Rectangle(x, y, iconSize.Width, iconSize.Height)
                    e.DrawCell()
                    e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rect)
                End If
            End If

        End If
    End Sub

    Private Sub GRD_Transient_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseEnterCell, GRD_TransientData_SecondTransient.MouseEnterCell
        Dim content As String = CStr(sender.GetData(e.Row, e.Col))

        ' The same rows are skipped as in GRD_Transient_DrawCell, so a hint appears only where an
        ' icon can be drawn.
        If sender Is GRD_TransientData_FirstTransient AndAlso CMB_TransientModel.RENVEVIAListSelectedValue <> 1 Then
            If e.Row < If(OPT_StartTransient_Time.Checked, 2, 1) Then
                Exit Sub
            End If
        End If

        If e.Row > 0 AndAlso Not String.IsNullOrEmpty(content) Then
            If Not IsNumeric(content) Then
                ShowTooltip("", "Only real numbers are allowed.")
            End If

        End If

    End Sub

    Private Sub GRD_Transient_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell
        TTController.HideHint()
    End Sub

    Private Sub GRD_PipeData_SelChange(eventSender As Object, eventArgs As System.EventArgs) Handles GRD_PipeData.SelChange
        ' Nothing happens while the form is loading or while Popup is -1.
        If LoadFlag = True Then Exit Sub
        If Popup = -1 Then Exit Sub   'used to bypass popup menu on right click in new data control

        ' GridCellChange is true only while this handler runs and goes back to false at its end.
        GridCellChange = True
        With GRD_PipeData
            If .Visible = True And .Enabled = True Then
                .Focus()
            End If
            ' The make-same button is enabled and labelled for the K factor only in columns 2 and
            ' 3; every other column disables it.
            Select Case .Col
                Case 2, 3
                    BTN_MakePipesSame.Text = "Make All Pipes Same &K Factor"
                    BTN_MakePipesSame.Enabled = True
                Case Else
                    BTN_MakePipesSame.Enabled = False
            End Select
        End With
        GridCellChange = False
    End Sub


End Class
