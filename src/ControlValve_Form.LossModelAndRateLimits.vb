' Handles the control valve form's pipe-label pop-ups, loss-model switching, rate-limit table,
' failure-action options, design alert checklist and a few setpoint and transient options.
' Choosing a loss model runs SetLossModelFields, which sets which fields are shown and enabled,
' then rebuilds the percent-open and transient grid headers. The rate-limit grid is rebuilt by
' SetUpRateLimitsGrid from the point count and then recoloured by SetRateGridEditColors; that
' order matters because setup paints every data cell white. BeforeEdit, ValidateEdit and AfterEdit
' on GRD_RateLimits keep the From/To chain running from 100 down to 0 and block edits to columns
' whose rate is not applied. The code relies on form-wide state such as LoadFlag, HighlightOn,
' CurrentJctIndex and JctObj.
#Region "Imports"

Imports System.ComponentModel
Imports C1.Win.C1FlexGrid

#End Region

Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionTransientform
    Implements iCommonJunctionForm

    ''' <summary>
    ''' On right-click, the pipe number comes from the LBL_ConnectedPipe_Downstream label, not from
    ''' this caption, and the pop-up for that pipe is shown. If the label text is empty or not
    ''' numeric, the Integer conversion throws and is swallowed, so no pop-up appears.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                Dim PipeID As Integer = LBL_ConnectedPipe_Downstream.Text
                globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, PipeID, LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                'do nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each MouseUp handler hides the shared tooltip on right-button release, so a pop-up stays
    ''' visible only while the right button is held down.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the downstream caption, but reads the pipe number from
    ''' LBL_ConnectedPipe_Upstream.
    ''' </summary>
    Private Sub LBL_UpstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                Dim PipeID As Integer = LBL_ConnectedPipe_Upstream.Text
                globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, PipeID, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                'do nothing
            End Try
        End If
    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Right-clicking the number label itself shows the pop-up for the pipe it names. Text that
    ''' does not convert throws and is ignored.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                Dim PipeID As Integer = LBL_ConnectedPipe_Downstream.Text
                globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                'do nothing
            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Upstream counterpart of the number-label handler above. A conversion failure is swallowed in
    ''' the same way.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                Dim PipeID As Integer = LBL_ConnectedPipe_Upstream.Text
                globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                'do nothing
            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    Private Sub OPT_Loss_KvConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' In EXE_Mode, On Error Resume Next skips any runtime error in the rest of this handler.
        ' Outside that mode, errors propagate normally.
        If EXE_Mode Then _
         On Error Resume Next
        If OPT_Loss_KvConstant.Checked Then
            ' The CMB_CustomList check is skipped while LoadFlag is set, so setting this option
            ' during loading does not re-run it.
            If Not LoadFlag Then _
              ChkCustomVal(CMB_CustomList)
            ' Only the transition to checked does any work; the Kv model relabels the loss-source
            ' fields as Kv and rebuilds the grid headers.
            SetLossModelFields(lossModelEnum.lossModelKv_metric)
        End If
        Exit Sub
    End Sub

    Private Sub OPT_FixedLoss_CheckedChanged(sender As Object, e As EventArgs)
        ' The fixed-value box and TXT_Xt are enabled only while this option is checked;
        ' OPT_FromOpenPctTable_CheckedChanged applies the opposite setting.
        If OPT_FixedLoss.Checked Then
            'If this label did not change, I would have to set the text here
            '  to be Cv if the Cv frame or Kv if the Kv frame
            EnableTextBox(TXT_LossSourceFixed, True, False, False)
            EnableTextBox(TXT_Xt, True, False, False)
            ' Focus moves only to a box that is enabled and visible, and never while LoadFlag is
            ' set, so loading values does not move the cursor.
            If TXT_LossSourceFixed.Enabled And TXT_LossSourceFixed.Visible And Not LoadFlag Then TXT_LossSourceFixed.Focus()
            If HighlightOn Then ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_FromOpenPctTable_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_FromOpenPctTable.Checked Then
            EnableTextBox(TXT_LossSourceFixed, False, False, True)
            EnableTextBox(TXT_Xt, False, False, True)
            If HighlightOn Then ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the loss, loss-source, Xt and ID controls to suit the chosen model. Any model
    ''' value not listed in the Select leaves visibility unchanged, but the grid headers and the
    ''' failure frame are still updated afterwards.
    ''' </summary>
    Private Sub SetLossModelFields(ByRef LocalLossModel As lossModelEnum)

        Select Case LocalLossModel
            Case lossModelEnum.lossModelNone
                LBL_Loss.Visible = False
                TXT_Loss.Visible = False
                FRM_LossSource.Visible = False
                LBL_Xt.Visible = False
                TXT_Xt.Visible = False
                BTN_IDInfo.Visible = False
                LBL_ID.Visible = False
                TXT_ID.Visible = False
                CMB_IDUnits.Visible = False
            Case lossModelEnum.lossModelSpecific, lossModelEnum.lossModelKv_metric
                LBL_Loss.Visible = False
                TXT_Loss.Visible = False
                ' Cv and Kv share the same controls and differ only in their captions; the
                ' ampersand marks the letter after it as the keyboard access key.
                If LocalLossModel = lossModelEnum.lossModelSpecific Then
                    LBL_LossSourceFixed.Text = "C&v:"
                    OPT_FixedLoss.Text = "Fixe&d Cv"
                Else
                    LBL_LossSourceFixed.Text = "K&v:"
                    OPT_FixedLoss.Text = "Fixe&d Kv"
                End If
                FRM_LossSource.Visible = True
                LBL_LossSourceFixed.Visible = True
                TXT_LossSourceFixed.Visible = True
                ' Exactly one source option is kept selected: if neither is checked, Fixed is
                ' chosen, so the enable logic below always has a definite branch.
                If Not OPT_FixedLoss.Checked And Not OPT_FromOpenPctTable.Checked Then OPT_FixedLoss.Checked = True

                ' The enabled state of the fixed-value boxes is re-applied here because setting
                ' Checked above may not have changed anything, in which case no CheckedChanged
                ' handler would run.
                If OPT_FixedLoss.Checked Then
                    EnableTextBox(TXT_LossSourceFixed, True, False, False)
                    EnableTextBox(TXT_Xt, True, False, False)
                Else
                    EnableTextBox(TXT_LossSourceFixed, False, False, True)
                    EnableTextBox(TXT_Xt, False, False, True)
                End If

                LBL_Xt.Visible = True
                TXT_Xt.Visible = True
                BTN_IDInfo.Visible = True
                LBL_ID.Visible = True
                TXT_ID.Visible = True
                CMB_IDUnits.Visible = True
            Case lossModelEnum.lossModelKConstant
                LBL_Loss.Visible = True
                LBL_Loss.Text = "&K:"

                TXT_Loss.Visible = True
                EnableTextBox(TXT_Loss, True, False, False)
                EnableTextBox(TXT_Xt, True, False, False)
                FRM_LossSource.Visible = False
                LBL_Xt.Visible = False
                TXT_Xt.Visible = False
                BTN_IDInfo.Visible = False
                LBL_ID.Visible = False
                TXT_ID.Visible = False
                CMB_IDUnits.Visible = False
        End Select

        ' Both header rebuilds run after every model change. The failure-transient frame is
        ' disabled only when the model is lossModelNone.
        LoadPctOpenGridHeaders(True)
        If LocalLossModel = lossModelEnum.lossModelNone Then
            FRM_FailureTransientData.Enabled = False
        Else
            FRM_FailureTransientData.Enabled = True
        End If
        LoadTransientGridHeaders()
        ' Unlike the source-option handlers, this call runs whether or not HighlightOn is set.
        ToggleHighlightTwice()
    End Sub 'SetLossModelFields

    ''' <summary>
    ''' Each grid's in-cell editor gets the shared mEditGrid menu, so right-clicking while a cell is
    ''' being edited shows the same menu on every grid.
    ''' </summary>
    Private Sub GRD_ControlTransientData_FirstTransient_SetupEditor(ByVal sender As Object, e As RowColEventArgs) Handles GRD_ControlTransientData_FirstTransient.SetupEditor
        GRD_ControlTransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_ControlTransientData_SecondTransient_SetupEditor(ByVal sender As Object, e As RowColEventArgs) Handles GRD_ControlTransientData_SecondTransient.SetupEditor
        GRD_ControlTransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_FailureTransientData_ClosingTransient_SetupEditor(ByVal sender As Object, e As RowColEventArgs)
        GRD_FailureTransientData_ClosingTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_FailureTransientData_OpeningTransient_SetupEditor(ByVal sender As Object, e As RowColEventArgs)
        GRD_FailureTransientData_OpeningTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_PctOpen_SetupEditor(ByVal sender As Object, e As RowColEventArgs) Handles GRD_PctOpen.SetupEditor
        GRD_PctOpen.Editor.ContextMenuStrip = mEditGrid
    End Sub

    ''' <summary>
    ''' Keeps the two tab controls in step: first page with first page, second with second. Any
    ''' other page falls back to the first page of both.
    ''' </summary>
    Private Sub TAB_Event_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_Event.Click
        If TAB_Event_FirstEvent.IsSelected Then
            TAB_ControlTransientData.SelectedTab = TAB_ControlTransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected Then
            TAB_ControlTransientData.SelectedTab = TAB_ControlTransientData_SecondTransient
        Else
            TAB_ControlTransientData.SelectedTab = TAB_ControlTransientData_FirstTransient
        End If
    End Sub

    Private Sub TAB_ControlTransientData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_ControlTransientData.Click
        If TAB_ControlTransientData_FirstTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        ElseIf TAB_ControlTransientData_SecondTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
    End Sub

    ''' <summary>
    ''' Changing the number of points rebuilds the rate table from scratch, then places the cursor
    ''' in the first cell the user can edit.
    ''' </summary>
    Private Sub CMB_NumRatePoints_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim NumRatePoints As Integer
        With GRD_RateLimits
            ' Clearing content wipes all cell text, including the headers and the 100/0 endpoints.
            ' SetUpRateLimitsGrid writes those back, but previously entered rows are lost.
            GRD_RateLimits.Clear(ClearFlags.Content)
            SetUpRateLimitsGrid()
            ' The two header rows are not data rows; for example, choosing 3 gives Rows = 5 and
            ' NumRatePoints = 3.
            NumRatePoints = .Rows - 2
            ' With several rows, editing starts at the first To cell, which is editable when
            ' either rate is applied. With one row, its To is fixed at 0, so editing starts on the
            ' closing rate, or the opening rate if only that is applied.
            If NumRatePoints > 1 Then
                If CHK_ApplyClosingRate.Checked Or CHK_ApplyOpeningRate.Checked Then
                    .StartEditing(2, 1)
                End If
            Else
                If CHK_ApplyClosingRate.Checked Then
                    .StartEditing(2, 2)
                ElseIf CHK_ApplyOpeningRate.Checked Then
                    .StartEditing(2, 3)
                End If
            End If
            ' Run after setup, because setup paints every data cell white and this overrides the
            ' cells whose rate is not applied.
            SetRateGridEditColors()

        End With 'GRD_RateLimits

    End Sub
    ''' <summary>
    ''' Builds the rate table: two fixed header rows, then one row per point, with columns From, To,
    ''' Closing and Opening.
    ''' </summary>
    Private Sub SetUpRateLimitsGrid()
        With GRD_RateLimits
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFixedOnly
            ' Only fixed cells merge, and row 0 merges adjacent equal text, so each repeated
            ' caption below spans two columns as one heading.
            .MergeRow(0) = True
            .FixedRows = 2
            .Cols = 4
            ' Example: a combo text of 4 gives 6 rows, with data in rows 2 to 5.
            .Rows = CommonNumbers.CInteger(CMB_NumRatePoints.Text, False) + 2
            'last row is not editable
            If OPT_Loss_KvConstant.Checked Then
                ' The captions say Kv only when the Kv-constant loss option is checked; every
                ' other model is labelled Cv.
                .TextMatrix(0, 0) = "% Full Kv"
                .TextMatrix(0, 1) = "% Full Kv"
                .TextMatrix(0, 2) = "Max Kv change per second"
                .TextMatrix(0, 3) = "Max Kv change per second"
            Else
                .TextMatrix(0, 0) = "% Full Cv"
                .TextMatrix(0, 1) = "% Full Cv"
                .TextMatrix(0, 2) = "Max Cv change per second"
                .TextMatrix(0, 3) = "Max Cv change per second"
            End If

            .TextMatrix(1, 0) = "From"
            .TextMatrix(1, 1) = "To"
            .TextMatrix(1, 2) = "Closing"
            .TextMatrix(1, 3) = "Opening"

            'Set the alignment of the Fixed rows and cols
            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom

            .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom

            ' The table always starts From 100 and ends To 0. Each intermediate From is copied
            ' from the To above by GRD_RateLimits_AfterEdit.
            .TextMatrix(2, 0) = "100"
            .TextMatrix(.Rows - 1, 1) = "0"


            SizeGridGeneric(GRD_RateLimits, CInt(10), 0, False, False)


            ' Header rows are painted ButtonFace, the From column Wheat, and all other data cells
            ' white. The last row's To cell is then repainted Wheat to show it is fixed.
            SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 0, 0, 1, .Cols - 1)
            SetGridCellColor(GRD_RateLimits, System.Drawing.Color.Wheat, 2, 0, .Rows - 1, 0)
            SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 1, .Rows - 1, .Cols - 1)
            SetGridCellColor(GRD_RateLimits, System.Drawing.Color.Wheat, .Rows - 1, 1, .Rows - 1, 1)
        End With 'GRD_RateLimits
    End Sub 'SetUpRateLimitsGrid

    ''' <summary>
    ''' Greys out the columns that BeforeEdit blocks and whitens those it allows, so the colours
    ''' match what can be edited.
    ''' </summary>
    Private Sub SetRateGridEditColors()
        With GRD_RateLimits
            If CHK_ApplyClosingRate.Checked = False Then
                SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 2, 2, .Rows - 1, 2)
            Else
                SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 2, .Rows - 1, 2)
            End If

            If CHK_ApplyOpeningRate.Checked = False Then
                SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 2, 3, .Rows - 1, 3)
            Else
                SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 3, .Rows - 1, 3)
            End If
            ' The To column is recoloured only when Rows > 3, and only from row 2 to Rows - 2. For
            ' example, with Rows = 5 only rows 2 and 3 change, and the last To stays Wheat as
            ' painted by setup.
            If CHK_ApplyClosingRate.Checked = False And CHK_ApplyOpeningRate.Checked = False Then
                'rates not being applied so grayout %open cells
                If .Rows > 3 Then
                    SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 2, 1, .Rows - 2, 1)
                End If
            ElseIf .Rows > 3 Then
                SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 1, .Rows - 2, 1)
            End If

        End With 'GRD_RateLimits
    End Sub

    ''' <summary>
    ''' If the list is already at index 0, the two rate cells of the first data row are blanked here
    ''' directly; the list is then set to the entry "1".
    ''' </summary>
    Private Sub BTN_ClearRateLimitTable_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        With GRD_RateLimits
            If CMB_NumRatePoints.SelectedIndex = 0 Then
                'clear the closing and opening rates the user has entered as they will not be valid.
                .TextMatrix(2, 2) = ""
                .TextMatrix(2, 3) = ""
            End If
            Change_ComboBox_ListIndex(CMB_NumRatePoints, "1", False, False, False)
        End With 'GRD_RateLimits
    End Sub

    ''' <summary>
    ''' Both rate checkboxes only recolour the grid; BeforeEdit reads their state on each edit, so
    ''' no other update is needed.
    ''' </summary>
    Private Sub CHK_ApplyClosingRate_CheckedChanged(sender As Object, e As EventArgs)
        SetRateGridEditColors()
    End Sub

    Private Sub CHK_ApplyOpeningRate_CheckedChanged(sender As Object, e As EventArgs)
        SetRateGridEditColors()
    End Sub

    ''' <summary>
    ''' Each row's To is also the next row's From. For example, entering To = 60 in row 2 writes 60
    ''' into the From cell of row 3, keeping the bands contiguous.
    ''' </summary>
    Private Sub GRD_RateLimits_AfterEdit(ByVal sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        Select Case e.Col
            Case 1
                With GRD_RateLimits
                    'copy the value across to the end during editing so that it looks like the dialog has been changed dynamicly
                    '  when it is tabbed off "From" is updated
                    .TextMatrix(e.Row + 1, 0) = .TextMatrix(e.Row, e.Col)
                End With
        End Select
    End Sub 'GRD_RateLimits_AfterEdit

    ''' <summary>
    ''' Editing rules: From (column 0) is never edited directly and the last To stays 0. Closing and
    ''' Opening each need their checkbox, and To needs at least one of the two checkboxes. For
    ''' example, with only Closing applied, columns 1 and 2 are editable and column 3 is not.
    ''' </summary>
    Private Sub GRD_RateLimits_BeforeEdit(sender As Object, e As RowColEventArgs)
        If e.Col < 1 Or (e.Col = 1 And e.Row = GRD_RateLimits.Rows - 1) Then
            e.Cancel = True
        ElseIf Not CHK_ApplyClosingRate.Checked And e.Col = 2 Then
            e.Cancel = True
        ElseIf Not CHK_ApplyOpeningRate.Checked And e.Col = 3 Then
            e.Cancel = True
        ElseIf Not CHK_ApplyClosingRate.Checked And Not CHK_ApplyOpeningRate.Checked And e.Col = 1 Then
            'if neither opening or closing rates are being applied grayed out (not editable)
            e.Cancel = True
        Else
            'edit permitted
        End If
    End Sub

    ''' <summary>
    ''' Rejects bad input by cancelling the edit after showing a message, so the cell keeps its
    ''' previous value.
    ''' </summary>
    Private Sub GRD_RateLimits_ValidateEdit(sender As Object, e As ValidateEditEventArgs)
        Dim RetMsg As String
        Dim NewValue As Single
        ' Only data cells outside the From column are checked, and the fixed last To cell is
        ' excluded.
        If e.Row >= 2 And e.Col >= 1 Then
            With GRD_RateLimits
                If e.Row <> .Rows - 1 Or e.Col <> 1 Then
                    ' An empty entry is accepted without any checks.
                    If Len(.EditText) > 0 Then
                        'verify that the numbers in the cells are valid numbers, real not integer
                        If Not Single.TryParse(.EditText, NewValue) Then
                            'This is not a number
                            RetMsg = "Only real numbers are allowed. "
                            RetMsg += " Please enter a new value."
                            ShowMessage(RetMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                            e.Cancel = True
                            Exit Sub
                        Else
                            Select Case e.Col
                                ' A To value must be below its own row's From and above zero; for
                                ' example, with From 100, To 100 and To 0 are rejected and To 40
                                ' is accepted. Only the row's own From is compared here.
                                Case 1
                                    If .Rows = 3 Then
                                        'since there is only one row, there is no number to compare against.
                                        Exit Sub
                                    ElseIf CommonNumbers.CSingle(.EditText, False, False) >= CommonNumbers.CSingle(.TextMatrix(e.Row, 0), False, False) Then
                                        'the To Percent value must be less than the From Percent value so display error message
                                        '  and don't allow the change to be accepted
                                        RetMsg = "The To Percent value must be less than the From Percent value. "
                                        RetMsg += " Please enter a new value."
                                        ShowMessage(RetMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                        e.Cancel = True
                                        Exit Sub
                                    ElseIf CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
                                        'the To Percent value must be greater than zero
                                        RetMsg = "The Percentage values entered must be greater than zero. "
                                        RetMsg += " Please enter a new value."
                                        ShowMessage(RetMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                                Case 2
                                    ' Closing and opening rates must be strictly positive, so 0
                                    ' and negative values are refused.
                                    If CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
                                        RetMsg = "The closing rates must be greater than zero. "
                                        RetMsg += " Please enter a new value."
                                        ShowMessage(RetMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                                Case 3
                                    If CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
                                        RetMsg = "The opening rates must be greater than zero. "
                                        RetMsg += " Please enter a new value."
                                        ShowMessage(RetMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                            End Select
                        End If
                    End If
                    ' Reached only when every check has passed, which explicitly accepts the edit.
                    e.Cancel = False
                End If
            End With 'GRD_RateLimits
        End If
    End Sub 'GRD_RateLimits_ValidateEdit

    ''' <summary>
    ''' CheckedChanged also fires when an option is cleared. Returning early means the failure-rate
    ''' update runs only for the option that became selected.
    ''' </summary>
    Private Sub OPT_FailureInlet_OpenFully_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_FailureInlet_OpenFully.CheckedChanged
        If Not OPT_FailureInlet_OpenFully.Checked Then
            Exit Sub
        End If

        'enable or disable failure rates as appropriate
        EnableRatesBasedOnTypesAndFailureActions()
    End Sub

    Private Sub OPT_FailureInlet_Close_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_FailureInlet_Close.CheckedChanged
        If Not OPT_FailureInlet_Close.Checked Then
            Exit Sub
        End If

        'enable or disable failure rates as appropriate
        EnableRatesBasedOnTypesAndFailureActions()
    End Sub

    Private Sub OPT_FailureOutlet_OpenFully_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_FailureOutlet_OpenFully.CheckedChanged
        If Not OPT_FailureOutlet_OpenFully.Checked Then
            Exit Sub
        End If

        'enable or disable failure rates as appropriate
        EnableRatesBasedOnTypesAndFailureActions()
    End Sub

    Private Sub OPT_FailureOutlet_Close_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not OPT_FailureOutlet_Close.Checked Then
            Exit Sub
        End If

        'enable or disable failure rates as appropriate
        EnableRatesBasedOnTypesAndFailureActions()
    End Sub

    'design alert checkbox code
    Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)

        ' A negative index does not refer to any list item, so nothing is done.
        If e.Index < 0 Then
            Exit Sub
        End If

        ' The item's Value holds the design alert set ID. ItemCheck is raised before the box
        ' changes, so the new state is read from e.NewValue rather than from the list.
        Dim DASetID As Integer = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        Dim Marked As Boolean = CBool(e.NewValue)
        Dim ndx As Integer = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(DASetID)
        'if ndx = 0 then this is a heading not an item.
        If ndx > 0 Then
            ' Only real alerts with an index above 0 update the junction; headings just trigger
            ' the tab check below.
            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(ndx, Marked)
        End If
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs)
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' The ListSelect codes -1, 0 and 1 select all, none or invert in these three buttons. Each
    ''' button then recomputes the tab state.
    ''' </summary>
    Private Sub BTN_DAAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'mark all checkboxes for this junction
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'clear all checkboxes for this junction
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'toggle all checkboxes for this junction
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Opens the manager modally, then rebuilds the checklist and re-checks the alerts the current
    ''' junction uses, since the list may have changed in the dialog.
    ''' </summary>
    Private Sub BTN_DAManager_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim n As Integer
        Dim ListNdx As Integer
        Dim DADialog As New DesignAlertMgr_Form

        'show the Design Alert Manager form and hide the object list
        DADialog.HideObjectList = True
        DADialog.ShowDialog(Me)

        'after return from form, clear old list box and repopulate on current junction
        ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 23, True)

        'select the checked items from the list on this junction
        If CurrentJctIndex > 0 Then
            ' Each of the junction's entries 1 to n is an alert value that is looked up in the
            ' list. The loop is skipped when CurrentJctIndex is not positive.
            n = JctObj(CurrentJctIndex).NumDesignAlerts
            For i = 1 To n
                'see if this junction has this designalert turned ON
                'if so, it will have an index from the designalert list
                'if not, it will return -1
                ListNdx = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(i))
                'if designalert is ON for this junction, mark the checkbox
                If ListNdx >= 0 Then
                    LST_DesignAlerts.SetItemChecked(ListNdx, True)
                End If
            Next i
        End If
        CheckDesignAlertsOnTab()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        DADialog.Dispose()
    End Sub

    ''' <summary>
    ''' For a flow control valve, the head/pressure choice is shown and the setpoint row is moved
    ''' down (Top 58/72) to make room; FRM_Stag is hidden. For any other type, the choice is hidden,
    ''' the row moves up (Top 28/44) and FRM_Stag is shown.
    ''' </summary>
    Private Sub ArrangeSetpointFrame()

        If OPT_ValveType_FCV.Checked Then
            OPT_ControlType_Head.Visible = True
            OPT_ControlType_Pressure.Visible = True
            LBL_Control.Top = 58
            TXT_Control.Top = 72
            CMB_ControlUnits.Top = 72
            FRM_Stag.Visible = False
        Else
            OPT_ControlType_Head.Visible = False
            OPT_ControlType_Pressure.Visible = False
            LBL_Control.Top = 28
            TXT_Control.Top = 44
            CMB_ControlUnits.Top = 44
            FRM_Stag.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the checkbox state into the stored default and writes it straight to the INI file, so
    ''' the choice persists beyond this form.
    ''' </summary>
    Private Sub BTN_AlwaysControlDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If CHK_AlwaysControl.Checked Then
            ComponentData.ParameterData.ControlValveDefaultAlwaysControl = True
        Else
            ComponentData.ParameterData.ControlValveDefaultAlwaysControl = False
        End If
        FileIO_Mod.Write_INI_ControlValveDefaultAlwaysControl()

    End Sub

    ''' <summary>
    ''' When Cv is the transient parameter, Absolute is forced and Relative is disabled. Unchecking
    ''' Cv only re-enables Relative and does not restore the earlier choice. The transient headers
    ''' are rebuilt in either case.
    ''' </summary>
    Private Sub OPT_TransientParameter_Cv_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_TransientParameter_Cv.Checked Then
            OPT_AbsoluteTransient_Absolute.Checked = True
            'change automatically because this is the only option when the transient parameter is Cv
            OPT_AbsoluteTransient_Relative.Enabled = False
        Else
            OPT_AbsoluteTransient_Relative.Enabled = True
        End If
        LoadTransientGridHeaders()

    End Sub 'OPT_TransientParameter_Cv_CheckedChanged

End Class
