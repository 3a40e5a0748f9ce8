' Handlers for one form's cost, separator-type and special-condition options, its textbox
' validation, and its species grid. Each cost radio handler rereads the whole group before calling
' CheckOptimizationOnTab, so the same final selection always gives the same call. In the species
' grid, row 0 is the header, column 0 holds the row checkbox and column 3 the flowrate. The
' flowrate rule (non-empty text must parse as a number and be above zero) is applied three times:
' by owner drawing for an icon, by mouse hover for a tooltip, and by CheckGRD_Species for a
' blocking message.
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports CodeBase.HelpSource

Partial Class Separator_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm

    ''' <summary>
    ''' Enables the cost description, list and button on any change event of this radio, whether it
    ''' is being checked or unchecked.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        Me.LBL_CostDBDesc.Enabled = True
        Me.LST_CostsInfo.Enabled = True
        Me.BTN_SetJctCost.Enabled = True

        ' Branches on the group's current state rather than on the sender. Each handler therefore
        ' makes the same CheckOptimizationOnTab call for a given selection, whichever radio raised
        ' the event.
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        Me.LBL_CostDBDesc.Enabled = True
        Me.LST_CostsInfo.Enabled = True
        Me.BTN_SetJctCost.Enabled = True


        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        ' The only cost handler that disables the cost controls.
        Me.LBL_CostDBDesc.Enabled = False
        Me.LST_CostsInfo.Enabled = False
        Me.BTN_SetJctCost.Enabled = False

        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(Me.TAB_Optimization, 1, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' This and the next handler fire on both check and uncheck, so the combo's Enabled state
    ''' follows whichever of the two events is raised.
    ''' </summary>
    Private Sub OPT_SeparatorType_2PipeExternal_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_SeparatorType_2PipeExternal.CheckedChanged

        Me.CMB_SeparatorPipe.Enabled = False

    End Sub

    Private Sub OPT_SeparatorType_3PipeInternal_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_SeparatorType_3PipeInternal.CheckedChanged

        Me.CMB_SeparatorPipe.Enabled = True

    End Sub

    ''' <summary>
    ''' Both special-condition radios react to Click, not CheckedChanged, and simply rerun the
    ''' optional-data check.
    ''' </summary>
    Private Sub OPT_SpecialCondition_None_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_SpecialCondition_None.Click

        CheckOptionalDataOnTab()

    End Sub

    Private Sub OPT_SpecialCondition_NoSeparation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_SpecialCondition_NoSeparation.Click

        CheckOptionalDataOnTab()


    End Sub

    Private Sub GRD_Species_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRD_Species.MouseWheel
        With GRD_Species
            ' Scrolls five rows per wheel notch: wheel up while the top row index is at least 1,
            ' and wheel down while the last row is not yet visible.
            If e.Delta > 0 And .TopRow >= 1 Then .TopRow -= 5
            If e.Delta < 0 And .BottomRow < .Rows Then .TopRow += 5
        End With
    End Sub

    Private Sub GRD_Species_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Species.KeyDownEdit
        'Issue 631 - Now allow user to use arrow keys to navigate cells instead of using enter key only

        With GRD_Species
            ' Arrow keys and Enter move the selection during editing. At the grid edge the
            ' selection stays on the current cell and the edit is committed instead.
            If e.KeyCode = Keys.Right Then

                ' With four columns (0 to 3), Right in column 2 moves to column 3. Right in column
                ' 3 fails 3 < 3, so the edit is finished in place.
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If

            ElseIf e.KeyCode = Keys.Left Then

                ' Stops at column 1, because column 0 holds the row checkbox.
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If

            ElseIf e.KeyCode = Keys.Enter Then

                ' Enter moves down one row until the last row, where it commits the edit.
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If

            End If
        End With
    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked

        HelpLinks.Item(HelpEnum.Home).OpenHelpFile()

    End Sub

#Region " ControlValidation "
    Private Sub ValidateControlInputs() Handles TXT_Elevation.TextChanged, _
                                                TXT_JctNumber.TextChanged, _
                                                TXT_InitialPressure.TextChanged, _
                                                CMB_InitialPressureUnits.SelectedIndexChanged, _
                                                CMB_InitialTemperatureUnits.SelectedIndexChanged, _
                                                TXT_InitialTemperature.TextChanged

        ' Skips all validation while units are being loaded, so intermediate text and combo
        ' changes raise no errors.
        If IsLoadingUnits = True Then Exit Sub

        Junction_Mod.ValidateJctNum(Me, TTP_InputInvalid)

        ' Each ValidateInput call receives a list of deferred checks for one textbox and reports
        ' failures through the shared TTP_InputInvalid tooltip. Only elevation is checked as
        ' required; pressure and temperature are only checked for numeric and unit-specific
        ' validity.
        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Elevation),
                                                                        Function() ValidateNumericInput(TXT_Elevation)},
                                     TTP_InputInvalid)
        ' The pressure and temperature checks also read their unit combos, which is why unit
        ' changes trigger this handler too.
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_InitialPressure),
                                            Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)},
                                           TTP_InputInvalid)
        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_InitialTemperature),
                                               Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)},
                                              TTP_InputInvalid)

    End Sub
#End Region

#Region " Species Tab "
    '********************************************************
    '*********************  GRD_Species *********************
    '******************************************************** 

    Private Sub GRD_Species_Draw(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Species.OwnerDrawCell
        'Issue 1006
        Dim ErrorSize As New Size(16, 16)
        Dim XPos, YPos As Integer
        Dim ErrorRectangle As Rectangle
        Dim GrdString As String
        Dim GrdValue As Double

        'Get points for IR_ErrorRight()
        XPos = E.Bounds.Right - ErrorSize.Width - 5
        ' Positions the 16x16 icon 5 px in from the cell's right edge and centres it vertically.
        ' With Right 200, Top 40 and Height 21, X is 179 and Y is 40 + 5/2 = 42.5, which Integer
        ' rounding turns into 42.
        YPos = E.Bounds.Top + (E.Bounds.Height - ErrorSize.Height) / 2
        ErrorRectangle = New Rectangle(XPos, YPos, ErrorSize.Width, ErrorSize.Height)

        ' Only column 3 data rows are handled after this point. Other cells are left to the grid's
        ' own drawing.
        GrdString = sender.GetData(E.Row, E.Col)

        'Draw Cell
        If E.Col <> 3 OrElse E.Row < 1 Then Exit Sub

        ' An empty flowrate gets no icon.
        If String.IsNullOrEmpty(GrdString) = False Then
            ' Non-numeric text draws the cell first and then places the icon inside its right
            ' edge.
            If Double.TryParse(GrdString, GrdValue) = False Then
                'Draw cell if non-numeric data is found
                E.DrawCell()
                E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, ErrorRectangle)
                Exit Sub
            End If

            ' For a numeric but non-positive value, the icon moves to 5 px left of the cell's left
            ' edge instead.
            ErrorRectangle.X = E.Bounds.Left - 5
            If CommonNumbers.CSingle(GrdString) <= 0.0# Then
                'Draw cell if value is 0 or less
                E.DrawCell()
                E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, ErrorRectangle)
            Else

            End If
        Else

        End If


    End Sub
#End Region

#Region " Tooltips Messages "
    '******************************************************************************
    '************************** WONT FIX - Issue 1176 *****************************
    '******************************************************************************
    Private Sub ShowTooltip(ByVal Title As String, _
                            ByVal Tip As String, _
                            Optional ByVal Image As Bitmap = Nothing)

        ' Shows the hint 10 px right of and 30 px above the mouse pointer in screen coordinates.
        Dim ControlLoc As Point = Cursor.Position

        ControlLoc.X = ControlLoc.X + 10
        ControlLoc.Y = ControlLoc.Y - 30

        Dim TipEvent As New ToolTipControllerShowEventArgs()

        TipEvent.AllowHtmlText = DefaultBoolean.True
        TipEvent.Title = Title
        TipEvent.ToolTip = Tip
        TipEvent.ImageOptions.Image = Image
        TipEvent.ShowBeak = True
        ' With AutoHide off, the hint stays until GRD_Species_LeaveCell calls HideHint.
        TipEvent.AutoHide = False

        TTController.ShowHint(TipEvent, ControlLoc)
    End Sub

    Private Sub GRD_Species_EnterCell(ByVal sender As C1.Win.C1FlexGrid.C1FlexGrid, ByVal E As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Species.MouseEnterCell
        Dim Temp As String = sender.GetData(E.Row, E.Col)

        ' Uses the same column, row and empty-text conditions as GRD_Species_Draw, so a tooltip
        ' appears exactly on cells that carry an icon.
        If E.Col <> 3 OrElse E.Row < 1 Then Exit Sub

        If String.IsNullOrEmpty(Temp) = False Then
            ' The parsed value is discarded; only the success of the parse matters here.
            If Double.TryParse(Temp, 0) = False Then
                ShowTooltip("", "Only real numbers are allowed for flowrate.")
                Exit Sub
            End If

            If CommonNumbers.CSingle(Temp) <= 0.0# Then
                ShowTooltip("", "Flowrates cannot be zero or negative.")
                Exit Sub
            End If
        Else

        End If
    End Sub

    Private Sub GRD_Species_LeaveCell(ByVal sender As Object, ByVal E As EventArgs) Handles GRD_Species.MouseLeaveCell
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Sets ErrorsExist to True on the first bad flowrate and never sets it to False, so the caller
    ''' must initialise it.
    ''' </summary>
    Private Sub CheckGRD_Species(ByRef ErrorsExist As Object)
        Dim RowIndx As Integer
        Dim CellIsChecked As C1.Win.C1FlexGrid.CheckEnum
        Dim FlowRateStr As String

        ' Starts at row 1 to skip the header row.
        For RowIndx = 1 To GRD_Species.Rows - 1
            CellIsChecked = GRD_Species.GetCellCheck(RowIndx, 0)
            FlowRateStr = GRD_Species.GetData(RowIndx, 3)


            ' Unchecked rows are ignored whatever their flowrate holds. Checked rows with an empty
            ' flowrate also pass.
            If CellIsChecked = C1.Win.C1FlexGrid.CheckEnum.Checked Then

                'Cell is checked. If the cell data is not empty then all data must be filled in.
                If String.IsNullOrEmpty(FlowRateStr) = False Then

                    ' Each failure shows a message box and ends the loop, so at most one message
                    ' appears per call.
                    If Double.TryParse(FlowRateStr, 0) = False Then
                        ShowMessage("Only real numbers are allowed for flowrate. Please enter a new flowrate.", vbOKOnly, vbExclamation, Me)
                        ErrorsExist = True

                        Exit For
                    End If

                    If CommonNumbers.CSingle(FlowRateStr) <= 0.0# Then
                        ShowMessage("Flowrates cannot be zero or negative. Please enter a new flowrate.", vbOKOnly, vbExclamation, Me)
                        ErrorsExist = True

                        Exit For
                    End If
                End If
            Else

            End If
        Next

    End Sub
#End Region


End Class
