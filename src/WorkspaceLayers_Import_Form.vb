' A five-page import wizard lets the user pick scenarios from a tree grid and import their visual
' settings as workspace layers. Load fills the grid recursively from scenario 1 downward. Next and
' Previous change ActivePage, and ActivePageChanged then shows the matching panel. Entering page 4
' runs a preview pass (TransferSettingsForImport, then ImportLayersFromAssistant(True)) into
' PreviewInfo. The import button repeats the transfer with a real import, stores its counts in
' FinalInfo and jumps to page 5. HasStringRebuildOccurred records that a preview ran, so
' cancelling afterwards reloads the active scenario.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Public Class WorkspaceLayers_Import_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True at the start of the Load handler and back to False at its end.
    ''' </summary>
    Dim LoadFlag As Boolean = False
    ''' <summary>
    ''' Set on every entry to page 4 and never cleared in this form; the cancel handler reads it to
    ''' add a warning and reload the active scenario.
    ''' </summary>
    Dim HasStringRebuildOccurred As Boolean = False

    Dim ActivePage As Integer 'track which page of the import assistant is curently visible (changeable with next/previous buttons)
    ''' <summary>
    ''' Counts returned by the real import: index 0 standard layers, 1 visual report layers, 2 color
    ''' map layers, 3 presets; SetResultsPage reads these four.
    ''' </summary>
    Dim FinalInfo(4) As Integer
    ''' <summary>
    ''' Same layout as FinalInfo, filled by the preview pass; it starts as all zeros, so the import
    ''' button is refused until a preview finds at least one layer.
    ''' </summary>
    Dim PreviewInfo(4) As Integer

    Private Sub WorkspaceLayers_Import_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'LOAD FORM
        LoadFlag = True
        Size = New Size(692, 472) 'min size
        CommonControls.SetFonts(Me)

        'initialize which page is active, and ActivePageChanged routine handles moving the panels to correct location on form
        ActivePage = 1
        ' Page 1 shows the intro panel and disables Previous.
        ActivePageChanged()

        'Load/initialize Scenario information
        ComponentData.ScenarioMgr.UpdateCurrentScenario(True, True, False)

        'setup the grid of available Scenarios for input
        Dim smallestCount As Integer = 1
        Dim currentStartingLevel As Integer = 0 'starting scenarioindex/start level
        ' Scenario 1 is the root at outline level 0; every scenario reachable through Parent links
        ' is added beneath it.
        LoadScenarioListRecursive(smallestCount, currentStartingLevel)

        'initialize selected counts
        UpdateSelectedScenariosCount()

        LoadFlag = False
    End Sub

    Private Sub BTN_CancelImport_Click(sender As Object, e As EventArgs) Handles BTN_CancelImport.Click
        Dim messageText As String
        messageText = "Are you sure you would like to cancel " + "Workspace Layers Import? " &
            "Some visual data/settings may be lost."
        ' The reload warning only appears once a preview pass has run.
        If HasStringRebuildOccurred Then messageText = messageText & vbNewLine &
            vbNewLine & "The active scenario will need to be reloaded after scenario import analysis has occurred."
        Dim retVal_cancel As DialogResult = MessageBox.Show(Me, messageText, "Cancel Import",
                                                           MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If retVal_cancel = System.Windows.Forms.DialogResult.Yes Then
            ' Reloads the active scenario from its own path before closing.
            If HasStringRebuildOccurred Then ScenarioMgr.LoadNewScenario(ScenarioMgr.ActiveScenario.FullPath,
                                                                         False,
                                                                         False,
                                                                         False) 'reload the current Scenario
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub BTN_ImportLayers_Click(sender As Object, e As EventArgs) Handles BTN_ImportLayers.Click
        'Perform the layers import
        'Transfer settings from this form to the layers import tools
        'Call stringbuilder routines

        If PreviewInfo(0) + PreviewInfo(1) + PreviewInfo(2) = 0 Then
            ' The guard uses the last preview's totals, not the current checkboxes, and presets
            ' alone (index 3) do not count toward the sum.
            Dim strMessage As String
            strMessage = "No layers will be created with the current Scenario selections. Some Scenarios may not " &
               "have visual settings to import into Workspace Layers." & vbNewLine & vbNewLine &
               "Please update your selections and re-analyze, or cancel Layers Import."
            MessageBox.Show(Me, strMessage, "Workspace Layers Import Assistant", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Both buttons stay disabled from here on, so the import cannot be started twice or
        ' cancelled partway; page 5 offers only Done.
        BTN_CancelImport.Enabled = False
        BTN_ImportLayers.Enabled = False

        ' ClearBeforeImport is only ever set True here, never reset to False, so an earlier True
        ' value stays in effect.
        If CHK_Clear.Checked = True Then
            Workspace_Layers_Module.ClearBeforeImport = True
        End If

        'Transfer selected Scenario settings and call import
        TransferSettingsForImport()
        ' The scenario list is rebuilt from the grid first, because the user may have gone back
        ' and changed checkboxes after the preview.
        FinalInfo = ImportLayersFromAssistant(False)

        'Set Results Page and change active
        SetResultsPage()

        ' Jumps straight to page 5 instead of stepping with Next, since Next is disabled on page
        ' 4.
        ActivePage = 5
        ActivePageChanged()
    End Sub

    ''' <summary>
    ''' Runs the same path as the real import, but with True passed to ImportLayersFromAssistant,
    ''' and keeps the counts in PreviewInfo for display.
    ''' </summary>
    Private Sub GetImportPreview()
        TransferSettingsForImport()
        PreviewInfo = ImportLayersFromAssistant(True)
        SetPreviewPage()
    End Sub

    Private Sub SetResultsPage()
        'Sets results page information pulled from import assistant form to correct display labels
        'labels updated post-import
        LBL_NumStandard.Text = FinalInfo(0) & " Standard Layers"

        LBL_VRLayers.Text = FinalInfo(1) & " Visual Report Layers"
        LBL_ColorMaps.Text = FinalInfo(2) & " Color Map Layers"
        ' The total excludes presets; for example, counts 3, 2 and 1 with 4 presets show "6 Total
        ' Layers" and "4 Layer Presets".
        LBL_TotalLayers.Text = CStr(FinalInfo(0) + FinalInfo(1) + FinalInfo(2)) & " Total Layers"
        LBL_NumPresets.Text = FinalInfo(3) & " Layer Presets"
    End Sub

    Private Sub SetPreviewPage()
        'Sets preview page information pulled from import assistant form to correct display labels
        'labels updated pre-import
        LBL_PreviewStandard.Text = PreviewInfo(0) & " Standard Layers"

        LBL_PreviewVR.Text = PreviewInfo(1) & " Visual Report Layers"
        LBL_PreviewColorMaps.Text = PreviewInfo(2) & " Color Map Layers"
        ' Same arithmetic as the results page, applied to PreviewInfo.
        LBL_PreviewTotal.Text = CStr(PreviewInfo(0) + PreviewInfo(1) + PreviewInfo(2)) & " Total Layers"
        LBL_PreviewPresets.Text = PreviewInfo(3) & " Layer Presets"
    End Sub

    ''' <summary>
    ''' Hides all five panels, then shows only the active one at (9, 45). Page 4 recomputes the
    ''' preview on every entry, so each visit from page 3 reflects the current selection.
    ''' </summary>
    Private Sub ActivePageChanged()
        'initialize which page is active, and Active Page Changed routine handles moving the panels to correct location on form
        If ActivePage = 4 Then
            'Pull results if needed

            GetImportPreview()
            HasStringRebuildOccurred = True
        End If

        PNL_IntroPage.Visible = False
        PNL_ImportInfoPage.Visible = False
        PNL_ScenarioSelectionPage.Visible = False
        PNL_ReviewPage.Visible = False
        PNL_ImportPreviewPage.Visible = False

        Select Case ActivePage
            Case 1
                'Intro Page
                PNL_IntroPage.Location = New System.Drawing.Point(9, 45)
                PNL_IntroPage.Visible = True
                LBL_ImportPage.Text = "Introduction: Layers Import Assistant"

                BTN_Previous.Enabled = False
                BTN_Next.Enabled = True
            Case 2
                'Import Information Helper Page
                PNL_ImportInfoPage.Location = New System.Drawing.Point(9, 45)
                PNL_ImportInfoPage.Visible = True
                LBL_ImportPage.Text = "Import Assistant Help && Recommendations"

                BTN_Previous.Enabled = True
                BTN_Next.Enabled = True
            Case 3
                'Scenario Selection Page
                PNL_ScenarioSelectionPage.Location = New System.Drawing.Point(9, 45)
                PNL_ScenarioSelectionPage.Visible = True
                LBL_ImportPage.Text = "Scenario Import Selection"

                BTN_Previous.Enabled = True
                BTN_Next.Enabled = True
            Case 4
                'Import Preview Page
                PNL_ImportPreviewPage.Location = New System.Drawing.Point(9, 45)
                PNL_ImportPreviewPage.Visible = True
                LBL_ImportPage.Text = "Scenario Import Preview"

                BTN_Previous.Enabled = True
                ' Page 4 is the last page reachable with Next.
                BTN_Next.Enabled = False
            Case 5
                'Review Page
                PNL_ReviewPage.Location = New System.Drawing.Point(9, 45)
                PNL_ReviewPage.Visible = True
                LBL_ImportPage.Text = "Review and Complete Import"

                ' Page 5 hides all navigation and Cancel, leaving Done as the only way to finish.
                BTN_Previous.Visible = False
                BTN_Next.Visible = False
                BTN_CancelImport.Visible = False
                ' Done takes Cancel's horizontal position plus 15 and keeps its own vertical
                ' position.
                BTN_Done.Location = New System.Drawing.Point(BTN_CancelImport.Location.X + 15, BTN_Done.Location.Y)
                BTN_Done.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Depth-first. It adds this scenario's row, then scans scenarios 2 to NumScenarios for those
    ''' whose Parent equals this scenario's FullPath, and recurses one level deeper for each. For
    ''' example, if scenario 3's parent is scenario 1 and scenario 5's parent is scenario 3, the
    ''' rows come out as 1 (level 0), 3 (level 1), 5 (level 2). Every call scans the whole scenario
    ''' list.
    ''' </summary>
    Private Sub LoadScenarioListRecursive(ByRef StartScenarioIndex As Integer, ByRef StartingLevel As Integer)
        'Recursive function to initialize grid rows, starting with top parent and working down recursively with children
        Dim i As Integer

        With ScenarioMgr
            Dim newName As String = .Scenario(StartScenarioIndex).Name
            ' The row is added before its children, so each child row appears directly under its
            ' parent.
            AddGridRow(newName, StartScenarioIndex, StartingLevel)

            .Scenario(StartScenarioIndex).DoneFlag = True

            Dim startParent As String = .Scenario(StartScenarioIndex).FullPath
            'find children of this parent, and recurse to that level
            For i = 2 To .NumScenarios
                ' The scan starts at 2, so scenario 1 is never added as anyone's child.
                If .Scenario(i).Parent = startParent Then
                    Dim nextLevel As Integer = StartingLevel + 1
                    LoadScenarioListRecursive(i, nextLevel)
                End If
            Next i
        End With
    End Sub

    Private Sub AddGridRow(ByRef ScenarioName As String, ByRef ScenarioIndex As Integer, ByRef OutlineLevel As Integer)
        'Adds values for a new row for a single Scenario in the Scenario Selection grid

        With GRD_SelectScenarios
            ' The tab character places the name in column 1 and leaves column 0 for the checkbox.
            .AddItem(Chr(9) & ScenarioName)

            ' Marking every row as a subtotal with an outline level makes the grid draw a
            ' collapsible tree.
            .IsSubtotal(.Rows - 1) = True 'all rows get treated as parents
            .RowOutlineLevel(.Rows - 1) = OutlineLevel

            .Cell(CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 0) = AlignmentSettings.flexAlignCenterCenter
            .Cell(CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignLeftCenter
            .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignLeftCenter
            ' The row at index 0 gets no checkbox. Every loop over the grid starts at row 1, so
            ' row 0 is never counted, shown as selected, or imported.
            If .Rows - 1 > 0 Then
                .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = CellCheckedSettings.flexUnchecked
            Else
                .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = CellCheckedSettings.flexNoCheckbox
            End If

            ' RowData stores the scenario index, which TransferSettingsForImport and OwnerDrawCell
            ' read back.
            .RowData(.Rows - 1) = ScenarioIndex

            ' Scenarios that have an output file are drawn in blue.
            If ScenarioMgr.Scenario(ScenarioIndex).DoesOutFileExist Then GRD_SelectScenarios.Cell(
                                                      CellPropertySettings.flexcpForeColor, .Rows - 1, 1) =
                                                      Color.Blue 'indicate in a special color that this Scenario has been solved
        End With
    End Sub

    Private Sub TransferSettingsForImport()
        ' Replaces the list on each call, so it holds only the currently checked rows' scenario
        ' indexes, in grid order.
        ScenariosToImport = New List(Of Integer)

        For i = 1 To GRD_SelectScenarios.Rows - 1
            If GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, i, 0) = CheckEnum.Checked Then
                ScenariosToImport.Add(CType(GRD_SelectScenarios.RowData(i), Integer))
            End If
        Next
    End Sub

    Private Sub UpdateSelectedScenariosCount()
        'updates the label text of number of Scenarios selected
        Dim selectedcount As Integer = 0
        Dim totalcount As Integer = 0

        For i = 1 To GRD_SelectScenarios.Rows - 1
            totalcount += 1

            If GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, i, 0) = CheckEnum.Checked Then
                selectedcount += 1
            End If
        Next

        LBL_NumSelected.Text = CStr(selectedcount) & " of " & CStr(totalcount) & " selected."
        ' Assumes seven layers per scenario; for example, 3 checked rows read "Up to 21 total
        ' layers…". With none checked, the text reads "0 total layers" without "Up to".
        LBL_NumCreatedLayers.Text = CStr(selectedcount * 7) &
            " total layers will be created with the selected Scenarios."
        If selectedcount > 0 Then
            LBL_NumCreatedLayers.Text = "Up to " & LBL_NumCreatedLayers.Text &
                vbNewLine & "(Not all may be created depending on available data.)"
        End If
    End Sub

    Private Sub BTN_All_Click(sender As Object, e As EventArgs) Handles BTN_All.Click
        'check all
        CommonControls.GridSelect(-1, GRD_SelectScenarios, True)
        ' Each selection button refreshes the counts right after changing the checkboxes.
        UpdateSelectedScenariosCount()
    End Sub

    Private Sub BTN_None_Click(sender As Object, e As EventArgs) Handles BTN_None.Click
        'uncheck all
        CommonControls.GridSelect(0, GRD_SelectScenarios, True)
        UpdateSelectedScenariosCount()
    End Sub

    Private Sub BTN_Invert_Click(sender As Object, e As EventArgs) Handles BTN_Invert.Click
        'invert selected
        CommonControls.GridSelect(1, GRD_SelectScenarios, True)
        UpdateSelectedScenariosCount()
    End Sub

    Private Sub BTN_ShowAll_Click(sender As Object, e As EventArgs) Handles BTN_ShowAll.Click
        ' While EXE_Mode is true, errors inside this loop are skipped; otherwise they are raised.
        If EXE_Mode Then On Error Resume Next
        'unhide all/collapse all (after having hidden rows)
        With GRD_SelectScenarios
            Dim i As Integer
            For i = 1 To .Rows - 1
                ' Restores rows hidden by the show-selected button, expands every node and clears
                ' row selection.
                .RowHidden(i) = False
                .IsCollapsed(i) = False
                .IsSelected(i) = False
            Next i
        End With
    End Sub

    Private Sub BTN_ShowSelected_Click(sender As Object, e As EventArgs) Handles BTN_ShowSelected.Click
        If EXE_Mode Then On Error Resume Next
        'hide all unchecked
        With GRD_SelectScenarios
            Dim i As Integer
            For i = 1 To .Rows - 1
                ' Only hides rows and never unhides any, so the show-all button is needed to bring
                ' rows back.
                If Not (.Cell(CellPropertySettings.flexcpChecked, i, 0) = CheckEnum.Checked) Then
                    .RowHidden(i) = True
                End If
            Next i
        End With
    End Sub

    Private Sub BTN_Previous_Click(sender As Object, e As EventArgs) Handles BTN_Previous.Click
        ' Prevents ActivePage from going below 1.
        If ActivePage = 1 Then Exit Sub

        ActivePage -= 1
        ActivePageChanged()
    End Sub

    Private Sub BTN_Next_Click(sender As Object, e As EventArgs) Handles BTN_Next.Click
        ' Prevents ActivePage from going above 5.
        If ActivePage = 5 Then Exit Sub

        ActivePage += 1
        ActivePageChanged()
    End Sub

    Private Sub BTN_Done_Click(sender As Object, e As EventArgs) Handles BTN_Done.Click
        'close form
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BTN_ExpandAll_Click(sender As Object, e As EventArgs) Handles BTN_ExpandAll.Click
        CommonControls.ExpandEntireGrid(GRD_SelectScenarios)
    End Sub

    Private Sub BTN_Collapse_Click(sender As Object, e As EventArgs) Handles BTN_Collapse.Click
        CommonControls.CollapseEntireGrid(GRD_SelectScenarios)
    End Sub

    Private Sub BTN_Expand_Click(sender As Object, e As EventArgs) Handles BTN_Expand.Click
        If EXE_Mode Then On Error Resume Next
        With GRD_SelectScenarios
            ' Acts on the current row only; its children keep their own collapsed state.
            Dim CurrRow As Integer = .Row
            If .IsCollapsed(CurrRow) Then .IsCollapsed(CurrRow) = False
        End With
    End Sub

    Private Sub GRD_SelectScenarios_DoubleClick(eventSender As Object, eventArgs As EventArgs) _
        Handles GRD_SelectScenarios.DoubleClick
        With GRD_SelectScenarios
            Dim CurrRow As Integer = .Row
            ' Double-clicking toggles the current row between collapsed and expanded.
            If .IsCollapsed(CurrRow) Then 'expand
                .IsCollapsed(CurrRow) = False
            Else 'collapse
                .IsCollapsed(CurrRow) = True
            End If
        End With
    End Sub

    Private Sub GRD_SelectScenarios_MouseDown(sender As Object, e As Windows.Forms.MouseEventArgs) _
        Handles GRD_SelectScenarios.MouseDown
        ' Recounts the selection on every mouse press in the grid.
        UpdateSelectedScenariosCount()
    End Sub

    Private Sub GRD_SelectScenarios_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs) _
        Handles GRD_SelectScenarios.OwnerDrawCell
        ' The row whose RowData equals the current scenario number is shaded; row 0 is otherwise
        ' left at its own style.
        If GRD_SelectScenarios.RowData(e.Row) = ScenarioMgr.CurrentNumber Then
            e.Style.BackColor = Color.Gainsboro 'current Scenario has a light gray color
        ElseIf e.Row <> 0 Then
            e.Style.BackColor = Color.White '(default)
        End If
    End Sub

    Private Sub GRD_SelectScenarios_MouseEnterCell(sender As Object, e As RowColEventArgs) _
        Handles GRD_SelectScenarios.MouseEnterCell
        'cell mouseover
        With GRD_SelectScenarios
            ' Focusing the grid on hover lets it receive mouse-wheel events without a click.
            If Not .Focused Then .Focus()
        End With
    End Sub

    Private Sub GRD_SelectScenarios_MouseWheel(sender As Object, e As Windows.Forms.MouseEventArgs) _
        Handles GRD_SelectScenarios.MouseWheel
        'This code scrolls down when the mouse wheel is moved down
        With GRD_SelectScenarios
            ' Scrolls five rows per wheel event: up while TopRow is at least 1, and down while
            ' BottomRow is below the row count.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
End Class
