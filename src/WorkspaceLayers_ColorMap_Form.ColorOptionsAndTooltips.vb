' Handles the color map panel's controls: what gets colored, how many conditions, row edits in the
' color map grid, parameter choice, label resets and hover tooltips. Most edits change
' LocalColorMapInfo, then call ColorMapConfigurationChanged to rebuild and apply the map, then
' reload GRD_ColorMap from it. LoadFlag is raised around code-driven writes to
' CMB_NumberOfConditions so its TextChanged handler exits early. Grid row 0 is a header, so grid
' row n holds color map entry n - 1, and the condition count is kept from 2 to 160.
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils

Partial Friend Class WorkspaceLayers_ColorMap_Form
    Inherits System.Windows.Forms.UserControl

    Friend Enum DesignRequirementTypeEnum
        DesReqsPipes
        DesReqsJcts
        DesReqsPmps
        DesReqsValves
    End Enum

    Private Sub BTN_RemoveColor_RemoveSetting_Click(sender As Object, e As EventArgs) Handles BTN_RemoveColor_RemoveSetting.Click

        'Make sure a row on the grid is selected
        If (GRD_ColorMap.Selection.TopRow <= 0) Or (GRD_ColorMap.Selection.TopRow >= GRD_ColorMap.Rows) Then
            ShowMessage("No row is selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Else

            ' Subtracting 1 turns the grid row into the color map's index, since the header takes
            ' row 0.
            LocalColorMapInfo.UserEditColorMap(Graphics.ColorMapInfo.UserEditType.RemoveRow, GRD_ColorMap.Selection.TopRow - 1, Nothing)
            ' LoadFlag makes the TextChanged handler exit, so showing the new count does not clamp
            ' it or rebuild the map.
            LoadFlag = True
            CMB_NumberOfConditions.Text = LocalColorMapInfo.NumberOfConditions
            LoadFlag = False
            LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
            ColorMapConfigurationChanged()

            ' With every condition removed, the map goes back to automatic mode and the edit
            ' indicator is hidden. The combo shows the minimum of 2 without raising its handler.
            If LocalColorMapInfo.ColorMap.Count = 0 Then
                'Clear the color map if all conditions were removed by the user
                LocalColorMapInfo.UserInputExists = False
                PIC_UserDefined.Visible = False


                LoadFlag = True
                CMB_NumberOfConditions.Text = "2"
                LoadFlag = False

            End If


            EnableOrDisableButtons()
            ' Calling the LostFocus handler directly repaints the selected-row highlight, which
            ' the grid reload clears.
            GRD_ColorMap_LostFocus(Nothing, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' An automatic map is rebuilt from the current settings, while a map the user edited is kept
    ''' as it is. Either way, the indicator picture tracks UserInputExists and the result is pushed
    ''' to the workspace.
    ''' </summary>
    Private Sub ColorMapConfigurationChanged()
        If Not LocalColorMapInfo.UserInputExists Then
            AutoColorMapRoutine()
        End If
        PIC_UserDefined.Visible = LocalColorMapInfo.UserInputExists

        LocalColorMapInfo.ApplyMapOrAnimationToWorkspace()
    End Sub
    Private Sub OPT_ColorPipes_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ColorPipes.CheckedChanged
        ' CheckedChanged fires on both the radio button being cleared and the one being set. The
        ' Checked test lets only the newly set one act, and the ColorOption test skips a rebuild
        ' when nothing changed.
        If LoadFlag Then Exit Sub

        If OPT_ColorPipes.Checked And LocalColorMapInfo.ColorOption <> Graphics.ColorMapInfo.ColorOptions.Pipes Then
            LocalColorMapInfo.ColorOption = Graphics.ColorMapInfo.ColorOptions.Pipes
            ColorMapConfigurationChanged()
        End If
    End Sub
    Private Sub OPT_ColorLabels_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ColorLabels.CheckedChanged
        If LoadFlag Then Exit Sub

        If OPT_ColorLabels.Checked And LocalColorMapInfo.ColorOption <> Graphics.ColorMapInfo.ColorOptions.Labels Then
            LocalColorMapInfo.ColorOption = Graphics.ColorMapInfo.ColorOptions.Labels
            ColorMapConfigurationChanged()
        End If
    End Sub
    Private Sub OPT_ColorBoth_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ColorBoth.CheckedChanged
        If LoadFlag Then Exit Sub

        If OPT_ColorBoth.Checked And LocalColorMapInfo.ColorOption <> Graphics.ColorMapInfo.ColorOptions.Both Then
            LocalColorMapInfo.ColorOption = Graphics.ColorMapInfo.ColorOptions.Both
            ColorMapConfigurationChanged()
        End If
    End Sub
    Private Sub ComboBoxNumberofConditions_TextChanged(sender As Object, e As EventArgs) Handles CMB_NumberOfConditions.TextChanged
        If LoadFlag Then Exit Sub
        ' Text that is not numeric, such as an empty box while typing, is ignored until it becomes
        ' a number.
        If Not IsNumeric(CMB_NumberOfConditions.Text) Then Exit Sub

        Dim NumberOfConditions As Integer = CMB_NumberOfConditions.Text

        ' Out-of-range text is corrected under LoadFlag, so the corrected write does not re-enter
        ' this handler. For example, typing 500 becomes "160" and typing 1 becomes "2". The
        ' corrected text is then stored as the count.
        LoadFlag = True

        If NumberOfConditions > 160 Then CMB_NumberOfConditions.Text = "160"
        If NumberOfConditions < 2 Then CMB_NumberOfConditions.Text = "2"

        LoadFlag = False

        LocalColorMapInfo.NumberOfConditions = CMB_NumberOfConditions.Text
        ColorMapConfigurationChanged()
    End Sub
    Private Sub BTN_AddRow_Click(sender As Object, e As EventArgs) Handles BTN_AddRow.Click

        ' 161 rows means the header plus 160 conditions, the same upper limit that the condition
        ' count combo enforces.
        If GRD_ColorMap.Rows = 161 Then

            ShowMessage("The maximum number of conditions is 160.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        LoadFlag = True
        ' The count shown in the combo is read back from LocalColorMapInfo after the add, with
        ' LoadFlag up so the combo's handler stays quiet.
        LocalColorMapInfo.UserEditColorMap(Graphics.ColorMapInfo.UserEditType.AddRow, 0, Nothing)
        CMB_NumberOfConditions.Text = LocalColorMapInfo.NumberOfConditions
        LoadFlag = False
        ColorMapConfigurationChanged()
        LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
        EnableOrDisableButtons()
        GRD_ColorMap_LostFocus(Nothing, Nothing)

    End Sub
    Private Sub BTN_ReverseColorSpread_Click(sender As Object, e As EventArgs) Handles BTN_ReverseColorSpread.Click
        ' The map is rebuilt, applied and reloaded into the grid after reversing, in the same
        ' order as adding a row.
        LocalColorMapInfo.UserEditColorMap(Graphics.ColorMapInfo.UserEditType.ReverseColors, 0, Nothing)
        ColorMapConfigurationChanged()
        LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
        EnableOrDisableButtons()
        GRD_ColorMap_LostFocus(Nothing, Nothing)

    End Sub
    Private Sub GRD_ColorMap_MouseEnter(sender As Object, e As EventArgs) Handles GRD_ColorMap.MouseEnter
        ' Focus is taken only when no cell editor is open, so hovering does not end an edit in
        ' progress.
        If Not GRD_ColorMap.Focused And GRD_ColorMap.Editor Is Nothing Then
            GRD_ColorMap.Focus()
        End If
    End Sub
    Private Sub GRD_ColorMap_LostFocus(sender As Object, e As EventArgs) Handles GRD_ColorMap.LostFocus
        ' Painting columns 0 to 2 of the selected row in the selection color keeps the row visibly
        ' marked after the grid loses its own focus highlight.
        If GRD_ColorMap.Selection.TopRow > 0 Then
            'Chagne the background color of the selected row
            GRD_ColorMap.Cell(CellPropertySettings.flexcpBackColor, GRD_ColorMap.Selection.TopRow, 0, GRD_ColorMap.Selection.TopRow, 2) = GRD_ColorMap.BackColorSel

        End If
    End Sub
    Private Sub GRD_ColorMap_GotFocus(sender As Object, e As EventArgs) Handles GRD_ColorMap.GotFocus
        ' On regaining focus, the selection moves to column 3 and the painted columns go back to
        ' the normal back color. This undoes what the LostFocus handler painted.
        If GRD_ColorMap.Selection.TopRow > 0 Then
            GRD_ColorMap.Select(GRD_ColorMap.Selection.TopRow, 3) 'to prevent confusing the user about which "cell" is in focus
            'Chagne the background color of the selected row
            GRD_ColorMap.Cell(CellPropertySettings.flexcpBackColor, GRD_ColorMap.Selection.TopRow, 0, GRD_ColorMap.Selection.TopRow, 2) = GRD_ColorMap.BackColor

        End If
    End Sub
    Private Sub CHK_ShowValueOnWorkspace_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowValueOnWorkspace.CheckedChanged
        ' Only pipe text parameters are reapplied after the flag changes.
        LocalColorMapInfo.AddValueToWorkspace = CHK_ShowValueOnWorkspace.Checked
        LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypePipe)
    End Sub
    Private Sub PIC_UserDefined_MouseHover(sender As Object, e As EventArgs) Handles PIC_UserDefined.MouseHover
        ShowTooltip("User Defined Color Map", $"The automatically generated color map was edited.{vbCrLf}Grid values will no longer be automatically updated when selections change, until Generate is clicked.", CType(PIC_UserDefined.Image, Bitmap))
    End Sub
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
        ' The hint is placed 10 pixels right of and 30 pixels above the cursor.
        Dim desiredLocation As Point = Cursor.Position
        desiredLocation.X = desiredLocation.X + 10
        desiredLocation.Y = desiredLocation.Y - 30

        Dim ShowEventArgs = New ToolTipControllerShowEventArgs
        With ShowEventArgs
            .AllowHtmlText = DevExpress.Utils.DefaultBoolean.True 'need this to format tooltip text
            .Title = Title
            .ToolTip = Tip
            .ImageOptions.Image = Image
            .ShowBeak = True
            ' With AutoHide off, the hint stays until HideHint is called from a MouseLeave or the
            ' form's MouseEnter handler.
            .AutoHide = False
        End With

        TTController.ShowHint(ShowEventArgs, desiredLocation)
    End Sub
    Private Sub PIC_UserDefined_MouseLeave(sender As Object, e As EventArgs) Handles PIC_UserDefined.MouseLeave
        TTController.HideHint()
    End Sub
    Private Sub PIC_GridInfo_MouseHover(sender As Object, e As EventArgs) Handles PIC_GridInfo.MouseHover
        ShowTooltip("Color Map Grid", $"The Maximum, Minimum, and Number of Conditions are used to find the best regular interval of values for the chosen parameter.{vbCrLf & vbCrLf}{vbCrLf}Each pipe value is evaluated against the conditions, from top to bottom.{vbCrLf & vbCrLf}The first condition that is satisfied will be the color that is applied to the pipe.{vbCrLf & vbCrLf}If the pipe does not satisfy any condition, the current layer color is applied.{vbCrLf}")

    End Sub
    ''' <summary>
    ''' Moving onto the form background or GroupBox2 closes any hint that was left open, since hints
    ''' do not hide by themselves.
    ''' </summary>
    Private Sub WorkspaceLayers_ColorMap_Form_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter, GroupBox2.MouseEnter
        TTController.HideHint()

    End Sub
    Private Sub BTN_DefaultLocation_Click(sender As Object, e As EventArgs) Handles BTN_DefaultLocation.Click
        Dim Msg As New Text.StringBuilder
        Msg.Append("All current text locations will be reset to ").Append(AFTAppName).AppendLine(" default values.").AppendLine("Do you want to continue?")

        Dim Clicked = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)

        ' Label locations change only on Yes. Both loops then mark every pipe label and every
        ' junction label, by index from 1 up to their maximum, as default and refresh it.
        If Clicked = MsgBoxResult.Yes Then


            For PipeIndex = 1 To MaxPipeIndex

                PipeObj(PipeIndex).WSLabelDefaultLocation = True
                PipeObj(PipeIndex).UpdateLabel(True)
            Next

            For JctIndex = 1 To MaxJctIndex

                JctObj(JctIndex).WSLabelDefaultLocation = True
                JctObj(JctIndex).UpdateJctLabel(True)
            Next
        End If
    End Sub
    Private Sub GRD_AvailableParameters_DoubleClick(sender As Object, e As EventArgs) Handles GRD_AvailableParameters.DoubleClick
        ' Row data is a "|"-separated string. A row without a "|" has no parameter ID and is
        ' ignored; otherwise the second field is the ID, so "X|12" gives "12".
        If GRD_AvailableParameters.RowData(GRD_AvailableParameters.Row).ToString.Split("|").Length = 1 Then
            Exit Sub
        End If

        LBL_SelectedParam.Text = GRD_AvailableParameters.TextMatrix(GRD_AvailableParameters.Row, 1)
        CurrentParamID = GRD_AvailableParameters.RowData(GRD_AvailableParameters.Row).ToString.Split("|")(1)

        ' The chosen parameter's name and ID are set before ColorMapParamChanged runs.
        ColorMapParamChanged()

    End Sub

    Private Sub GRD_AvailableParameters_MouseEnter(sender As Object, e As EventArgs) Handles GRD_AvailableParameters.MouseEnter
        ' Hovering gives this grid focus, like the color map grid, but without checking for an
        ' open editor.
        GRD_AvailableParameters.Focus()
    End Sub
End Class
