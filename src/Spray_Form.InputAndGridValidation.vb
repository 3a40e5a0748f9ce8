' Validates the spray form's inputs and grids, and marks problems in them. Text-box and combo
' events funnel into ValidateControlInputs, which gives each field an ordered list of checks. The
' event-operator combos refresh the undefined icons through EventOperatorUndefinedCheck. Pipe-data
' and constants cells are checked the same way in three places: a hover tooltip, an owner-drawn
' warning icon, and a Check routine that shows a message box and sets the caller's ByRef
' ErrorsExist flag. The three copies of each rule must change together.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports ASMEB31
Imports ASMEB313TMethod1
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Drawing
Partial Friend Class Spray_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scrolls five rows per wheel notch. Up moves only while TopRow is at least 1, and down only
    ''' while BottomRow is short of the row count.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_TransientData_SecondTransient.MouseWheel
        With GRD_TransientData_SecondTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' Acts only when OPT_ApplyTransient_None is checked, so the icons stay as they are while any
    ''' other option is selected. A SelectedIndex of -1 means no operator is selected. That puts the
    ''' undefined icon and its tooltip on the matching value box, and choosing an operator clears
    ''' it.
    ''' </summary>
    Private Sub EventOperatorUndefinedCheck()
        If OPT_ApplyTransient_None.Checked Then
            'check for any undefined input
            If CMB_EventOperator_FirstEvent.SelectedIndex = -1 Then
                ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
            Else
                HideControlUndefinedIcon(TXT_EventValue_FirstEvent)
            End If
            If CMB_EventOperator_SecondEvent.SelectedIndex = -1 Then
                ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
            Else
                HideControlUndefinedIcon(TXT_EventValue_SecondEvent)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped while LoadFlag is set. Once the user picks anything other than index 2, the item at
    ''' index 2 is dropped if it still matches GetOperatorText(2) with value 2. Items after it shift
    ''' down by one, so a selection past 2 is decremented to stay on the same item: with items a, b,
    ''' X, c and c at 3, removing X leaves c at 2. A selection of 0, 1 or -1 is reassigned
    ''' unchanged.
    ''' </summary>
    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        If CMB_EventOperator_FirstEvent.SelectedIndex <> 2 Then
            If CMB_EventOperator_FirstEvent.RENVEVIAList(2).Name = GetOperatorText(2) And CMB_EventOperator_FirstEvent.RENVEVIAList(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList(2))
                If selIndex > 2 Then
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        ' Runs whether or not an item was removed, so the icons follow the final selection.
        EventOperatorUndefinedCheck()
    End Sub
    ''' <summary>
    ''' Mirrors the first-event handler for the second event's combo: the same index-2 removal,
    ''' index shift and icon refresh.
    ''' </summary>
    Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator_SecondEvent.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        If CMB_EventOperator_SecondEvent.SelectedIndex <> 2 Then
            If CMB_EventOperator_SecondEvent.RENVEVIAList(2).Name = GetOperatorText(2) And CMB_EventOperator_SecondEvent.RENVEVIAList(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
                CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList(2))
                If selIndex > 2 Then
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        ' Opens the help entry for Layers_SettingsMoved.
        Call HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' One handler for many TextChanged, SelectedIndexChanged, CheckedChanged and EnabledChanged
    ''' events, so any edit revalidates every field. Each ValidateInput call gets its checks in
    ''' order, and each check returns a message string or Nothing.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_BackPressure.TextChanged, TXT_Elevation.TextChanged, TXT_JctNumber.TextChanged, CMB_BackPressureUnits.SelectedIndexChanged, TXT_BackTemperature.TextChanged, TXT_BackTemperature.EnabledChanged, CMB_BackTemperatureUnits.SelectedIndexChanged, TXT_SpargerHoles.TextChanged, TXT_Loss.TextChanged, OPT_Loss_CdSpray.CheckedChanged, TXT_FlowArea.TextChanged, TXT_DesignFactorJct.TextChanged, TXT_RestrictedArea.TextChanged, TXT_EventValue_FirstEvent.TextChanged, TXT_EventValue_SecondEvent.TextChanged, TXT_InitialPressure.TextChanged, CMB_InitialPressureUnits.SelectedIndexChanged, TXT_InitialTemperature.TextChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged
        ' Skipped while IsLoadingUnits is set, so unit reloads that fire these events do not
        ' validate half-updated values.
        If IsLoadingUnits Then Exit Sub
        ValidateJctNum(Me, TTP_InputInvalid)
        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Elevation),
            Function() ValidateNumericInput(TXT_Elevation)}, TTP_InputInvalid)
        ' The loss box means Cd when OPT_Loss_CdSpray is checked and K Sprinkler otherwise. Cd
        ' passes 1 with magnitudeGreaterThanOrEqualTo as its second bound, while K Sprinkler
        ' passes magnitudeNoMinimum.
        If OPT_Loss_CdSpray.Checked Then
            ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
                Function() ValidateRequiredInput(TXT_Loss),
                Function() ValidateNumericInput(TXT_Loss),
                Function() ValidateParameterMagnitude(TXT_Loss, "Cd", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)}, TTP_InputInvalid)
        Else
            ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
                Function() ValidateRequiredInput(TXT_Loss),
                Function() ValidateNumericInput(TXT_Loss),
                Function() ValidateParameterMagnitude(TXT_Loss, "K Sprinkler", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)
        End If
        ValidateInput(TXT_FlowArea, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_FlowArea),
            Function() ValidateNumericInput(TXT_FlowArea),
            Function() ValidateParameterMagnitude(TXT_FlowArea, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)
        ValidateInput(TXT_BackPressure, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_BackPressure),
            Function() ValidateNumericInput(TXT_BackPressure),
            Function() ValidateSpecWinPressure(TXT_BackPressure, CMB_BackPressureUnits, "exit pressure", True)}, TTP_InputInvalid)
        ' The required check returns Nothing while the box is disabled, so a disabled back
        ' temperature may be blank. Its EnabledChanged event is also wired above to re-run this.
        ValidateInput(TXT_BackTemperature, New List(Of Func(Of String)) From {
            Function() If(TXT_BackTemperature.Enabled, ValidateRequiredInput(TXT_BackTemperature), Nothing),
            Function() ValidateNumericInput(TXT_BackTemperature),
            Function() ValidateSpecWinTemperature(TXT_BackTemperature, CMB_BackTemperatureUnits)}, TTP_InputInvalid)
        ' Initial pressure, initial temperature, design factor and restricted area have no
        ' required check, so they may stay blank. Only a non-blank value is tested for being
        ' numeric and in range.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialPressure),
            Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)}, TTP_InputInvalid)
        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialTemperature),
            Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)}, TTP_InputInvalid)
        ValidateInput(TXT_SpargerHoles, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_SpargerHoles),
            Function() ValidateNumericInput(TXT_SpargerHoles),
            Function() ValidateParameterMagnitude(TXT_SpargerHoles, "Number of Holes", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_DesignFactorJct),
            Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)
        ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_RestrictedArea),
            Function() ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)
        ValidateInput(TXT_EventValue_FirstEvent, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_EventValue_FirstEvent),
            Function() ValidateNumericInput(TXT_EventValue_FirstEvent)}, TTP_InputInvalid)
        ValidateInput(TXT_EventValue_SecondEvent, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_EventValue_SecondEvent),
            Function() ValidateNumericInput(TXT_EventValue_SecondEvent)}, TTP_InputInvalid)
    End Sub

    ''' <summary>
    ''' Shows the hint 10 px right of and 30 px above the cursor, with HTML text and a beak.
    ''' AutoHide is off, so the hint stays until GRD_PipeData_LeaveCell calls HideHint.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)

        Dim Loc As Point = Cursor.Position

        Loc.X += 10
        Loc.Y += -30

        Dim Args As New ToolTipControllerShowEventArgs

        Args.AllowHtmlText = DefaultBoolean.True
        Args.Title = Title
        Args.ToolTip = Tip
        Args.ImageOptions.Image = Image
        Args.ShowBeak = True

        Args.AutoHide = False

        TTController.ShowHint(Args, Loc)

    End Sub

    ''' <summary>
    ''' Row 0 is skipped. Columns 2 to 4 must be numeric, but only columns 2 and 3 reject negatives,
    ''' so column 4 may hold a negative number. These rules match GRD_PipeData_DrawCell and
    ''' CheckGRD_PipeData.
    ''' </summary>
    Private Sub GRD_PipeData_EnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.MouseEnterCell
        Dim CellValue As String = GRD_PipeData.GetData(e.Row, e.Col)

        If String.IsNullOrEmpty(CellValue) = True Then
            Exit Sub
        End If

        If e.Row > 0 AndAlso (e.Col = 2 OrElse e.Col = 3 OrElse e.Col = 4) Then
            If Not IsNumeric(CellValue) Then
                ShowTooltip("", "Only real numbers are allowed for loss factors.")
            ElseIf CSingle(CellValue, False, False) < 0 And (e.Col = 2 Or e.Col = 3) Then
                ShowTooltip("", "Loss factors cannot be negative.")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by all four grids, so any hint opened on hover is closed when the mouse leaves the
    ''' cell.
    ''' </summary>
    Private Sub GRD_PipeData_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.MouseLeaveCell, GRD_TransientData_FirstTransient.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell, GRD_Constants.MouseLeaveCell
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Walks rows from 1 and every column from 2 onward, skipping blank cells. It stops at the
    ''' first bad cell, shows one message and sets ErrorsExist to True. It never sets the flag back
    ''' to False, so a True from an earlier check survives.
    ''' </summary>
    Private Sub CheckGRD_PipeData(ByRef ErrorsExist As Boolean)
        Dim ErrorMessage As String = ""

        For row As Integer = 1 To GRD_PipeData.Rows - 1
            For col As Integer = 2 To GRD_PipeData.Cols - 1
                Dim CellValue As String = GRD_PipeData.GetData(row, col)

                If String.IsNullOrEmpty(CellValue) = True Then
                    Continue For
                End If

                If Not IsNumeric(CellValue) Then
                    ErrorMessage = "Only real numbers are allowed for loss factors."
                    ErrorMessage &= " Please enter a new loss factor."
                    ErrorsExist = True
                    Common_Mod.ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                ElseIf CSingle(CellValue, False, False) < 0 And (col = 2 Or col = 3) Then
                    ErrorMessage = "Loss factors cannot be negative."
                    ErrorMessage &= " Please enter a new loss factor."
                    ErrorsExist = True
                    Common_Mod.ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Draws a 16x16 undefined icon 5 px in from the cell's right edge and centred vertically. For
    ''' a cell with top 100 and height 24, RectY is 100 + (24 - 16) / 2 = 104. The default content
    ''' is drawn first and the icon on top. Handled is set so the grid does not paint over the icon.
    ''' </summary>
    Private Sub GRD_PipeData_DrawCell(sender As Object, e As OwnerDrawCellEventArgs) Handles GRD_PipeData.OwnerDrawCell
        Dim CellValue As String = GRD_PipeData.GetData(e.Row, e.Col)

        If String.IsNullOrEmpty(CellValue) = True Then
            Exit Sub
        End If

        If e.Col = 2 Or e.Col = 3 Or e.Col = 4 Then
            If Not IsNumeric(CellValue) OrElse (CSingle(CellValue, False, False) < 0 And (e.Col = 2 Or e.Col = 3)) Then

                Dim iconSize As Size = New Size(16, 16)
                Dim RectX As Integer = e.Bounds.Right - iconSize.Width - 5
                Dim RectY As Integer = e.Bounds.Top + (e.Bounds.Height - iconSize.Height) / 2
                Dim rect As Rectangle = New Rectangle(RectX, RectY, iconSize.Width, iconSize.Height)
                e.DrawCell()
                e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rect)
                e.Handled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' The sender is the grid itself, so one method can serve more than one constants grid.
    ''' </summary>
    Private Sub GRD_Constants_EnterCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseEnterCell

        ' Only rows from 4 down and columns after 0 are checked. A value is flagged only when
        ' column 0 of its row has text and the value does not parse as a Double, so a row with an
        ' empty name column is never flagged.
        Dim CellValue As String = sender.GetData(e.Row, e.Col)

        If String.IsNullOrEmpty(CellValue) = True Then
            Exit Sub
        End If

        If e.Row >= 4 And e.Col > 0 Then
            If Not (sender.GetData(e.Row, 0) Is Nothing) AndAlso sender.GetData(e.Row, 0).ToString <> "" AndAlso Not Double.TryParse(CellValue, 0) Then
                ShowTooltip("", "Only real numbers are allowed for constants.")
            Else
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Uses the same row, name and parse rule as GRD_Constants_EnterCell, with the icon 10 px in
    ''' from the right edge. Cells that pass keep the grid's default drawing.
    ''' </summary>
    Private Sub GRD_Constants_OwnerDrawCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell

        Dim cellValue As String = sender.GetData(E.Row, E.Col)

        If String.IsNullOrEmpty(cellValue) = True Then
            Exit Sub
        End If

        'design a rectangle and draw it on the screen
        Dim iconSize As Size = New Size(16, 16)
        Dim RectX As Integer = E.Bounds.Right - iconSize.Width - 10
        Dim RectY As Integer = E.Bounds.Top + (E.Bounds.Height - iconSize.Height) / 2
        Dim rect As Rectangle = New Rectangle(RectX, RectY, iconSize.Width, iconSize.Height)

        If E.Row >= 4 And E.Col > 0 Then
            If Not (sender.GetData(E.Row, 0) Is Nothing) AndAlso sender.GetData(E.Row, 0).ToString <> "" AndAlso Not Double.TryParse(cellValue, 0) Then
                E.DrawCell()
                E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, rect)
            Else
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Checks only column 1 from row 4 down, using the same name-column rule as the hover and draw
    ''' handlers. It stops at the first failure with one message and leaves ErrorsExist untouched
    ''' when every value is valid.
    ''' </summary>
    Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean, ByVal sender As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        Dim ErrorMessage As String

        For row As Integer = 4 To sender.Rows - 1
            Dim CellValue As String = sender.GetData(row, 1)

            If String.IsNullOrEmpty(CellValue) = True Then
                Continue For
            End If

            If (Not (sender.GetData(row, 0) Is Nothing) AndAlso sender.GetData(row, 0).ToString <> "" AndAlso Not Double.TryParse(CellValue, 0)) Then
                ErrorMessage = "Only real numbers are allowed for constants."
                ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                ErrorsExist = True
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' Blank cells are allowed and any non-blank cell must be numeric, with no sign check. The
    ''' first grid is read from row 2 and the second from row 1, both from column 1. The routine
    ''' exits at the first bad cell, so the second grid is not checked when the first one already
    ''' failed.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)
        Dim ErrorMessage As String = ""

        For row As Integer = 2 To GRD_TransientData_FirstTransient.Rows - 1
            For col As Integer = 1 To GRD_TransientData_FirstTransient.Cols - 1
                Dim CellValue As String = GRD_TransientData_FirstTransient.GetData(row, col)

                If String.IsNullOrEmpty(CellValue) = False AndAlso Not IsNumeric(CellValue) Then
                    ErrorMessage = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    Common_Mod.ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            Next
        Next
        For row As Integer = 1 To GRD_TransientData_SecondTransient.Rows - 1
            For col As Integer = 1 To GRD_TransientData_SecondTransient.Cols - 1
                Dim CellValue As String = GRD_TransientData_SecondTransient.GetData(row, col)

                If String.IsNullOrEmpty(CellValue) = False AndAlso Not IsNumeric(CellValue) Then
                    ErrorMessage = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    Common_Mod.ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            Next
        Next
    End Sub

End Class
