' Shows the workspace display colors and font in an options panel and lets the user change them.
' On load, the grid gets one row per color setting, and each row is tagged with an index into
' ColorsDefined. The colors are then copied from WorkspacePref into that array, and FillGridColors
' paints each row's swatch. Color edits go through the shared color dialog and change only the
' array until TransferColorAndFontData writes them back, whereas an accepted font choice goes into
' WorkspacePref at once. The mouse-down Y position kept in TopCoord lets the double-click and
' button handlers ignore actions that start on the header row.
Imports C1.Win.C1FlexGrid

Partial Friend Class OptionsWkspColors_UC

    ''' <summary>
    ''' Each constant is an index into ColorsDefined and is also stored as the row data of its grid
    ''' row. The displayed row order (symbols first, grid last) therefore differs from index order,
    ''' and lookups go through get_RowData rather than the row number.
    ''' </summary>
    Private Const JCT_NUMBER As Integer = 0
    Private Const PIPE_NUMBER As Integer = 1
    Private Const UNDEFINED_NUMBER As Integer = 2
    Private Const SELECTION As Integer = 3
    Private Const PIPE_COLOR As Integer = 4
    Private Const WORKSPACE_BACKGROUND As Integer = 5
    Private Const CLOSED_JCT As Integer = 6
    Private Const GRID As Integer = 7
    Private Const WORKSPACE_BACKGROUND_CHILD As Integer = 8
    Private Const WORKSPACE_BACKGROUND_GRANDCHILD As Integer = 9
    Private Const WORKSPACE_BACKGROUND_GEN3 As Integer = 10
    Private Const WORKSPACE_BACKGROUND_GEN4 As Integer = 11
    Private Const WORKSPACE_BACKGROUND_OPTIMIZED As Integer = 12

    ''' <summary>
    ''' VB array bounds are inclusive, so ColorsDefined(NUMCOLORS) has 13 slots, 0 through 12, which
    ''' covers the highest index, WORKSPACE_BACKGROUND_OPTIMIZED. Adding a color needs a new
    ''' constant and a larger value here.
    ''' </summary>
    Private Const NUMCOLORS As Integer = 12
    Private ColorsDefined(NUMCOLORS) As Color
    ''' <summary>
    ''' Y coordinate of the last mouse-down in the grid. BeforeMouseDown sets it, and the
    ''' double-click and color-button paths read it.
    ''' </summary>
    Private TopCoord As Single

    Private Sub OptionsWkspColors_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call CommonControls.SetFonts(Me)
        Call LoadOptionsWorkspaceColors()
    End Sub

    Private Sub LoadOptionsWorkspaceColors()

        Dim GridColors = GRD_ColorsDefined

        With GridColors
            ' Clearing and resetting to one row leaves only the header, so rows are appended fresh
            ' each time this runs.
            .Clear()
            .Rows = 1
            .Cols = 2

            .Row = 0
            .Col = 0
            .Text = "Parameter"
            .set_FixedAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)

            .Col = 1
            .Text = "Color"
            .set_FixedAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)

            ' Each AddItem appends a row with the label in column 0 and an empty column 1, split
            ' by the tab. The next set_RowData tags that new last row with its color index.
            .AddItem("Pipe and Junction Symbols" & vbTab)
            .set_RowData(.Rows - 1, CLOSED_JCT)

            .AddItem("Junction Labels" & vbTab)
            .set_RowData(.Rows - 1, JCT_NUMBER)

            .AddItem("Pipe Labels" & vbTab)
            .set_RowData(.Rows - 1, PIPE_NUMBER)

            .AddItem("New Layer Default Pipe Color" & vbTab)
            .set_RowData(.Rows - 1, PIPE_COLOR)

            .AddItem("Selected Items" & vbTab)
            .set_RowData(.Rows - 1, SELECTION)

            .AddItem("Undefined Numbers" & vbTab)
            .set_RowData(.Rows - 1, UNDEFINED_NUMBER)

            ' Below BASIC_SCENARIOS a single background row is shown, and the button that copies
            ' the base background to the other generations is hidden. All 13 array entries are
            ' still loaded and later written back, so hidden colors keep their stored values.
            If ComplexityLevel < ComplexityLevels.BASIC_SCENARIOS Then
                .AddItem("Workspace Background" & vbTab)
                .set_RowData(.Rows - 1, WORKSPACE_BACKGROUND)
                BTN_SetBackgroundSame.Visible = False
            Else
                .AddItem("Workspace Background Base Scenario" & vbTab)
                .set_RowData(.Rows - 1, WORKSPACE_BACKGROUND)

                .AddItem("Workspace Background Children" & vbTab)
                .set_RowData(.Rows - 1, WORKSPACE_BACKGROUND_CHILD)

                .AddItem("Workspace Background Grandchildren" & vbTab)
                .set_RowData(.Rows - 1, WORKSPACE_BACKGROUND_GRANDCHILD)

                .AddItem("Workspace Background 3rd Generation" + vbTab)
                .set_RowData(.Rows - 1, WORKSPACE_BACKGROUND_GEN3)

                .AddItem("Workspace Background 4th Generation +" + vbTab)
                .set_RowData(.Rows - 1, WORKSPACE_BACKGROUND_GEN4)
            End If

            ' The optimized-case row is added only when IsAutomatedSizingUsedAny returns True, but
            ' its color is loaded and saved either way.
            If IsAutomatedSizingUsedAny() Then
                .AddItem("Workspace Background Optimized Case" + vbTab)
                .set_RowData(.Rows - 1, WORKSPACE_BACKGROUND_OPTIMIZED)
            End If

            .AddItem("Grid" & vbTab)
            .set_RowData(.Rows - 1, GRID)

        End With

        ' The array must be filled before FillGridColors, which reads it through each row's data.
        With WorkspacePref
            ColorsDefined(JCT_NUMBER) = .JctLabelColor
            ColorsDefined(PIPE_NUMBER) = .PipeLabelColor
            ColorsDefined(UNDEFINED_NUMBER) = .UndefinedColor
            ColorsDefined(SELECTION) = .SelectColor
            ColorsDefined(PIPE_COLOR) = .PipeColor
            ColorsDefined(CLOSED_JCT) = .ClosedJctColor
            ColorsDefined(WORKSPACE_BACKGROUND) = .WorkspaceBaseColor
            ColorsDefined(WORKSPACE_BACKGROUND_CHILD) = .WorkspaceChildColor
            ColorsDefined(WORKSPACE_BACKGROUND_GRANDCHILD) = .WorkspaceGrandChildColor
            ColorsDefined(WORKSPACE_BACKGROUND_GEN3) = .WorkspaceGen3Color
            ColorsDefined(WORKSPACE_BACKGROUND_GEN4) = .WorkspaceGen4Color
            ColorsDefined(WORKSPACE_BACKGROUND_OPTIMIZED) = .WorkspaceOptimizedColor
            ColorsDefined(GRID) = .GridColor
        End With

        Call FillGridColors()
        Call SizeGridGeneric(GRD_ColorsDefined, WORKSPACE_BACKGROUND_GEN3, 0, False, False)

        With WorkspacePref
            ' The size is appended with default formatting here, while BTN_Fonts_Click formats it
            ' with "##0.#".
            LBL_Font.Text = .WkspFont.Name & " " & .WkspFont.Size & " pt."
            If .WkspFont.Bold = True Then LBL_Font.Text = LBL_Font.Text & " Bold"
            If .WkspFont.Italic = True Then LBL_Font.Text = LBL_Font.Text & " Italic"
            LBL_Font.Font = .WkspFont
        End With

    End Sub

    ''' <summary>
    ''' Repaints column 1 of every data row from ColorsDefined, hiding the grid while it does so. It
    ''' then puts the cursor and scroll position back to the top-left cell.
    ''' </summary>
    Private Sub FillGridColors()

        Dim k As Integer
        With GRD_ColorsDefined
            .Visible = False
            .Col = 1
            ' The loop starts at 1 so the header row is never painted.
            For k = 1 To .Rows - 1
                .Row = k
                ' Color's <> operator compares the known/named state as well as ARGB. Only an
                ' entry equal to Color.White in that sense takes the Else branch, which converts a
                ' fixed OLE value instead of assigning the color directly.
                If ColorsDefined(.get_RowData(k)) <> Color.White Then
                    .CellBackColor = ColorsDefined(.get_RowData(k))
                Else
                    .CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFFFF)
                End If
            Next k
            .Col = 0
            .Row = 0
            .TopRow = 0
            .LeftCol = 0
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Copies the base background into the four generation entries and the optimized entry, then
    ''' repaints. Nothing reaches WorkspacePref until TransferColorAndFontData runs.
    ''' </summary>
    Private Sub BTN_SetBackgroundSame_Click(sender As Object, e As EventArgs) Handles BTN_SetBackgroundSame.Click
        ColorsDefined(WORKSPACE_BACKGROUND_CHILD) = ColorsDefined(WORKSPACE_BACKGROUND)
        ColorsDefined(WORKSPACE_BACKGROUND_GRANDCHILD) = ColorsDefined(WORKSPACE_BACKGROUND)
        ColorsDefined(WORKSPACE_BACKGROUND_GEN3) = ColorsDefined(WORKSPACE_BACKGROUND)
        ColorsDefined(WORKSPACE_BACKGROUND_GEN4) = ColorsDefined(WORKSPACE_BACKGROUND)
        ColorsDefined(WORKSPACE_BACKGROUND_OPTIMIZED) = ColorsDefined(WORKSPACE_BACKGROUND)
        Call FillGridColors()
    End Sub

    Private Sub GRD_ColorsDefined_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_ColorsDefined.BeforeEdit
        ' Only column 1 of data rows may edit, and then only as an ellipsis button whose click
        ' raises CellButtonClick. The header row and the label column cancel the edit.
        If e.Col = 1 And e.Row > 0 Then
            GRD_ColorsDefined.ComboList = "..."
        Else
            GRD_ColorsDefined.ComboList = ""
            e.Cancel = True
        End If
    End Sub

    Private Sub GRD_ColorsDefined_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_ColorsDefined.BeforeMouseDown
        TopCoord = e.Y
        With GRD_ColorsDefined
            ' A press left of column 0's width highlights the whole row with no focus rectangle. A
            ' press in the color column shows only a light focus rectangle, so the cell's own back
            ' color stays visible.
            If e.X < .get_ColWidth(0) Then
                .HighLight = HighLightEnum.Always
                .FocusRect = FocusRectEnum.None
            Else
                .HighLight = HighLightEnum.Never
                .FocusRect = FocusRectEnum.Light
            End If
        End With
    End Sub

    Private Sub GRD_ColorsDefined_CellButtonClick(sender As Object, e As RowColEventArgs) Handles GRD_ColorsDefined.CellButtonClick
        If e.Col = 1 Then BTN_SetColors_Click(BTN_SetColors, New System.EventArgs)
    End Sub

    Private Sub GRD_ColorsDefined_DoubleClick(sender As Object, e As EventArgs) Handles GRD_ColorsDefined.DoubleClick

        With GRD_ColorsDefined
            If .Row = 0 Then Exit Sub
            ' A press that started within the header height is ignored; for example, with a 20 px
            ' header, a press at Y = 12 exits here.
            If TopCoord < .get_RowHeight(0) Then Exit Sub
            If .Col = 1 Then
                .Col = 0
                .Select(.Row, .Col)
            End If
            .HighLight = HighLightEnum.Always
            .FocusRect = FocusRectEnum.None
        End With

        BTN_SetColors_Click(BTN_SetColors, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Seeds the shared color dialog on the main form with the selected row's current color. OK
    ''' stores the choice and repaints; Cancel leaves the array untouched.
    ''' </summary>
    Private Sub BTN_SetColors_Click(sender As Object, e As EventArgs) Handles BTN_SetColors.Click

        Try
            Dim DialogAndColor As Boolean = True
            With GRD_ColorsDefined
                ' Row 0 is the header; a value below 0 means no row is selected.
                If .Row <= 0 Then Exit Sub
                If TopCoord < .get_RowHeight(0) Then Exit Sub
                ' The selection moves back to column 0 so the row highlight shows, as it does for
                ' a click in the label column.
                If .Col = 1 Then
                    .Col = 0
                    .Select(.Row, .Col)
                End If
                .HighLight = HighLightEnum.Always
                .FocusRect = FocusRectEnum.None
            End With

            ' The row data, not the row number, picks the array slot. For example, grid row 2
            ' ("Junction Labels") holds JCT_NUMBER, which is 0.
            Dim Col As Integer = GRD_ColorsDefined.get_RowData(GRD_ColorsDefined.Row)
            If DialogAndColor = True Then
                With FORMMDI.CMDialogColor
                    .Color = ColorsDefined(Col)
                    .FullOpen = True
                    Dim DialogResult As DialogResult = .ShowDialog
                    If DialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                    ColorsDefined(Col) = .Color
                End With
            End If
            Call FillGridColors()
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Writes all 13 array entries back into WorkspacePref, then calls
    ''' LayerApplySelectedTextParameters with objtypeBoth and -1. The font is not written here
    ''' because BTN_Fonts_Click already stored it.
    ''' </summary>
    Friend Sub TransferColorAndFontData(ByRef LocalParamStruct As WorkspaceInfo)
        With WorkspacePref
            .JctLabelColor = ColorsDefined(JCT_NUMBER)
            .PipeLabelColor = ColorsDefined(PIPE_NUMBER)
            .UndefinedColor = ColorsDefined(UNDEFINED_NUMBER)
            .SelectColor = ColorsDefined(SELECTION)
            .PipeColor = ColorsDefined(PIPE_COLOR)
            .ClosedJctColor = ColorsDefined(CLOSED_JCT)
            .WorkspaceBaseColor = ColorsDefined(WORKSPACE_BACKGROUND)
            .WorkspaceChildColor = ColorsDefined(WORKSPACE_BACKGROUND_CHILD)
            .WorkspaceGrandChildColor = ColorsDefined(WORKSPACE_BACKGROUND_GRANDCHILD)
            .WorkspaceGen3Color = ColorsDefined(WORKSPACE_BACKGROUND_GEN3)
            .WorkspaceGen4Color = ColorsDefined(WORKSPACE_BACKGROUND_GEN4)
            .WorkspaceOptimizedColor = ColorsDefined(WORKSPACE_BACKGROUND_OPTIMIZED)
            .GridColor = ColorsDefined(GRID)
        End With
        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)
    End Sub

    ''' <summary>
    ''' Limits the font dialog to existing script fonts sized 6 to 42 points and seeds it with the
    ''' current workspace font. On OK, the font goes straight into WorkspacePref and the label is
    ''' rebuilt the same way as on load.
    ''' </summary>
    Private Sub BTN_Fonts_Click(sender As Object, e As EventArgs) Handles BTN_Fonts.Click
        Dim DiaRes As DialogResult
        Dim CMDialogFonts As New FontDialog
        Try
            With CMDialogFonts
                .ScriptsOnly = True
                .FontMustExist = True
                .MinSize = 6
                .MaxSize = 42
                .Font = WorkspacePref.WkspFont
                DiaRes = .ShowDialog()
                If DiaRes = System.Windows.Forms.DialogResult.OK Then
                    WorkspacePref.WkspFont = .Font
                    With LBL_Font
                        .Text = WorkspacePref.WkspFont.Name & " " & Format(WorkspacePref.WkspFont.Size, "##0.#") & " pt."
                        If WorkspacePref.WkspFont.Bold = True Then .Text = .Text & " Bold"
                        If WorkspacePref.WkspFont.Italic = True Then .Text = .Text & " Italic"
                        .Font = WorkspacePref.WkspFont
                    End With
                End If
            End With
        Catch
            ' On an exception, a Cancel result exits quietly. Otherwise a nonzero Err.Number is
            ' passed to CMDialogErrorCheck and shown, indented six spaces, in an error message.
            If DiaRes = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf Err.Number <> 0 Then
                Dim msg As New System.Text.StringBuilder
                msg.AppendLine("The following error occurred while selecting fonts:")
                msg.AppendLine()
                msg.Append(" "c, 6).Append(CMDialogErrorCheck(Err.Number))
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            End If
        End Try
    End Sub

    Private Sub GRD_ColorsDefined_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ColorsDefined.MouseWheel
        With GRD_ColorsDefined
            ' Each wheel notch scrolls five rows. Scrolling up needs TopRow to be at least 1, and
            ' scrolling down needs BottomRow to be below the row count.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' Brings up the layers panel and tab on the main window and clicks its Global Layer Settings
    ''' button. It then closes the form that hosts this control.
    ''' </summary>
    Private Sub LBL_GlobalLayerSettings_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_GlobalLayerSettings.LinkClicked
        FORMMDI.DockLayer.DockManager1.ActivePanel = FORMMDI.DockLayer.DockPanel1
        FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbLayers
        FORMMDI.WorkspaceLayers.bbl_GlobalLayerSettings.PerformClick()
        Me.ParentForm.Close()
    End Sub

End Class
