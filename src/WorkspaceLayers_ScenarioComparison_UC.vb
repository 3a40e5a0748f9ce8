' A user control that edits one layer's scenario-comparison settings: which other scenario is
' compared with the current one, chosen either as a fixed scenario or by position relative to the
' current one, plus display options for labels and the legend. On load it fetches or creates the
' layer's spec in the shared ScenarioComparisonSpecByLayer, copies its options into the check
' boxes and radio buttons, builds the scenario grid and then applies the layer. Checking a row in
' the grid writes the chosen scenario back to the spec. EvaluateStatus then either recolours the
' workspace or restores standard colours, and LoadDifferenceObjects lists every pipe and Jct
' object that has differences. Clicking an entry in that list selects the object and centres the
' workspace on it, and LoadFlag keeps the change handlers quiet while Load is filling the
' controls.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Public Class WorkspaceLayers_ScenarioComparison_UC
    ''' <summary>
    ''' Key into ScenarioComparisonSpecByLayer, and also matched against
    ''' FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID so that colours are applied only
    ''' while this layer is the active comparison layer.
    ''' </summary>
    Private LayerID As Integer
    ''' <summary>
    ''' The same object that is stored in the shared dictionary, so edits made here persist for the
    ''' layer after this control is gone.
    ''' </summary>
    Private ScenarioSpec As LayerScenarioComparisonSpec
    ''' <summary>
    ''' Full path to scenario index for every scenario except the current one; Add throws if two
    ''' scenarios share a full path.
    ''' </summary>
    Private Scenarios As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Rebuilt only in Explicit mode; in Relative mode it stays empty after LoadScenarioGrid clears
    ''' it.
    ''' </summary>
    Private ScenarioIndexRow As New Dictionary(Of Integer, Integer)  'Key=ScenarioIndex, Value=Row
    ''' <summary>
    ''' Highlighted rows of GRD_Differences; holds at most one row because MouseDown clears it
    ''' before adding.
    ''' </summary>
    Private SelectedRows As New List(Of Integer)
    Private SelectedColor As Color = SystemColors.Highlight
    ''' <summary>
    ''' Stays True until the end of Load, so handlers that test it do not write back to the spec or
    ''' reapply the layer while controls are being set from the spec.
    ''' </summary>
    Private LoadFlag As Boolean = True
    ''' <summary>
    ''' Last grid row entered by the pointer; AfterEdit uses it, not e.Row, to decide which row
    ''' became the compared scenario.
    ''' </summary>
    Private MouseRow As Integer = 1
    Private TTController As New ToolTipController
    ''' <summary>
    ''' Zero means no data row, and MouseDown then selects nothing.
    ''' </summary>
    Private MouseRow_Differences As Integer = 0

    Public Sub New(LayerIDIn As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LayerID = LayerIDIn
    End Sub

    ''' <summary>
    ''' Order matters here: the spec must exist before the controls read it, the grid is built while
    ''' LoadFlag is still True, and ApplyLayer runs only after everything is set.
    ''' </summary>
    Private Sub WorkspaceLayers_ScenarioComparison_UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim index As Integer

        'Perform Initialization (if never before)
        If Not ScenarioComparisonSpecByLayer.ContainsKey(LayerID) Then
            ScenarioComparisonSpecByLayer.Add(LayerID, New LayerScenarioComparisonSpec)
            ScenarioComparisonSpecByLayer(LayerID).LayerID = LayerID
        End If
        ScenarioSpec = ScenarioComparisonSpecByLayer(LayerID)

        CHK_ShowDifferencesInLabels.Checked = ScenarioSpec.ShowDifferencesInLabels
        CHK_ShowDeletionsInLegend.Checked = ScenarioSpec.ShowDeletedObjects
        CHK_ShowFullScenario.Checked = ScenarioSpec.ShowFullScenarioName

        ' Setting the radio button here raises CheckedChanged, but LoadFlag makes those handlers
        ' return early, so the grid is not built twice.
        If ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit Then
            OPT_Explicit.Checked = True
        Else
            OPT_Relative.Checked = True
        End If

        ' Example image shown in PNL_GIF, docked to fill the panel and brought in front of its
        ' siblings.
        Dim imageBox As New PictureEdit
        Dim img As Image = My.Resources.ScenarioComparisonInspectionExample
        imageBox.Image = img
        imageBox.Size = img.Size()
        PNL_GIF.Controls.Add(imageBox)
        imageBox.Dock = DockStyle.Fill
        imageBox.BringToFront()

        ' In Relative mode this already calls EvaluateStatus, which may apply the layer before the
        ' final ApplyLayer below.
        LoadScenarioGrid()

        ' The current scenario is skipped, so only scenarios that can be compared are entered.
        For index = 1 To ComponentData.ScenarioMgr.NumScenarios  'Add Scenario Indices for lookup
            If index <> ComponentData.ScenarioMgr.CurrentNumber Then 'Jan.06.2014Activate command uses name key//handle time difference in creation of this item and setting of current scenario
                Scenarios.Add(ComponentData.ScenarioMgr.Scenario(index).FullPath, index)
            End If
        Next

        LoadFlag = False

        ApplyLayer()
    End Sub


    ''' <summary>
    ''' Wired to CheckedChanged despite its name; it saves the option and recolours.
    ''' </summary>
    Private Sub CHK_ShowDifferencesInLabels_Click(sender As Object, e As EventArgs) Handles CHK_ShowDifferencesInLabels.CheckedChanged
        If LoadFlag Then Return

        ScenarioSpec.ShowDifferencesInLabels = CHK_ShowDifferencesInLabels.Checked

        ApplyLayer()
    End Sub

    ''' <summary>
    ''' Resets the grid to its header row, captions it by mode, fills the rows for that mode, then
    ''' sizes the grid.
    ''' </summary>
    Private Sub LoadScenarioGrid()
        With DirectCast(GRD_SelectScenarios, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
            .Clear()
            .Rows = 1
            .ColumnCollection(0).Caption = "Selections"

            If ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit Then
                .ColumnCollection(1).Caption = "Scenarios"
            Else : .ColumnCollection(1).Caption = "Relative Scenarios"
            End If

            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
        End With

        ' Cleared on every rebuild so that row numbers from an earlier build are never reused.
        ScenarioIndexRow.Clear()
        If ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit Then
            ' Begins at scenario 1, outline level 0; the recursion adds each descendant below its
            ' parent in depth-first order.
            Dim StartingLevel As Integer = 0 : Dim StartingScenarioIndex As Integer = 1
            LoadScenarioNamesIntoGridRecursive(StartingScenarioIndex, StartingLevel)

            ' Maps each scenario index, taken from the RowData that AddGridRow stores, to its grid
            ' row.
            For index = 1 To GRD_SelectScenarios.Rows - 1
                ScenarioIndexRow.Add(GRD_SelectScenarios.RowData(index), index)
            Next
            ' The current scenario's row is always checked; this requires the current scenario to
            ' be reachable from scenario 1, or the lookup throws.
            GRD_SelectScenarios.SetCellCheck(ScenarioIndexRow(ComponentData.ScenarioMgr.CurrentNumber), 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            ' The saved compared scenario is re-checked only if it has a row; an unset index such
            ' as -1 matches none.
            If ScenarioIndexRow.ContainsKey(ScenarioSpec.ComparedScenarioIndex) Then GRD_SelectScenarios.SetCellCheck(ScenarioIndexRow(ScenarioSpec.ComparedScenarioIndex), 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
        Else
            LoadRelativeScenarioNamesIntoGrid()
        End If

        CommonControls.SizeGridGeneric(GRD_SelectScenarios, 10, 0, False, False)
    End Sub

    ''' <summary>
    ''' Appends one scenario row: the leading tab puts the name in column 1 and leaves column 0 for
    ''' the check box, and the subtotal flag plus outline level make it a collapsible tree node.
    ''' </summary>
    Private Sub AddGridRow(ByRef ScenarioName As String, ByRef ScenarioIndex As Integer, ByRef OutlineLevel As Integer)
        With GRD_SelectScenarios
            .AddItem($"{vbTab}{ScenarioName}")
            .IsSubtotal(.Rows - 1) = True
            .RowOutlineLevel(.Rows - 1) = OutlineLevel
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            ' The header is row 0, so every added row gets an unchecked box; the no-checkbox
            ' branch applies only to a row 0.
            If .Rows - 1 > 0 Then
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
            Else
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox
            End If
            ' The scenario index is kept on the row; AfterEdit and ScenarioIndexRow read it back.
            .RowData(.Rows - 1) = ScenarioIndex

            ' Blue text marks a scenario whose output file exists, and a Gainsboro background
            ' marks the current scenario.
            If ComponentData.ScenarioMgr.Scenario(ScenarioIndex).DoesOutFileExist Then GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, .Rows - 1, 1) = Color.Blue
            If ComponentData.ScenarioMgr.CurrentNumber = ScenarioIndex Then
                GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.Gainsboro
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds the scenario and marks its DoneFlag, then scans scenarios 2 to NumScenarios for those
    ''' whose Parent equals this FullPath and recurses one level deeper. Example: scenarios 2 and 3
    ''' whose parent is scenario 1 give rows 1 (level 0), 2 with its subtree (level 1), then 3
    ''' (level 1). Scenario 1 is never taken as a child.
    ''' </summary>
    Private Sub LoadScenarioNamesIntoGridRecursive(ByRef StartScenarioIndex As Integer, ByRef StartingLevel As Integer)
        With ComponentData.ScenarioMgr
            AddGridRow(.Scenario(StartScenarioIndex).Name, StartScenarioIndex, StartingLevel)
            .Scenario(StartScenarioIndex).DoneFlag = -1
            Dim StartingScenarioPath As String = .Scenario(StartScenarioIndex).FullPath

            For index = 2 To .NumScenarios
                If .Scenario(index).Parent = StartingScenarioPath Then
                    LoadScenarioNamesIntoGridRecursive(index, StartingLevel + 1)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Builds six fixed rows: Parent, Previous Sibling, Current, First Child, Last Child and Next
    ''' Sibling, in rows 1 to 6 at outline levels 0, 1, 1, 2, 2, 1. These row numbers are hard-coded
    ''' below and in AfterEdit.
    ''' </summary>
    Private Sub LoadRelativeScenarioNamesIntoGrid()
        Dim ScenarioData As Dictionary(Of LayerScenarioComparisonSpec.RelativeScenarioTypes, System.Tuple(Of String, Integer))
        ScenarioData = ScenarioSpec.GetRelativeScenarioNamesAndIndices

        AddRelativeScenarioRow($"Parent {AddParen(ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.Parent).Item1, False)}", 0)
        AddRelativeScenarioRow($"Previous Sibling {AddParen(ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.PrevSib).Item1, False)}", 1)
        AddRelativeScenarioRow($"Current Scenario {AddParen(ComponentData.ScenarioMgr.CurrentPathName, False)}", 1)
        AddRelativeScenarioRow($"First Child {AddParen(ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.FirstChild).Item1, False)}", 2)
        AddRelativeScenarioRow($"Last Child {AddParen(ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.LastChild).Item1, False)}", 2)
        AddRelativeScenarioRow($"Next Sibling {AddParen(ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.NextSib).Item1, False)}", 1)

        'Note that Current is never undefined.
        If ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.Parent).Item1 = "N/A" Then SetRowUnavailable(1)
        ' A name of "N/A" marks a missing relative. Its row is greyed and italicised, and
        ' AfterEdit reads the italic flag to leave it out of the count of available scenarios.
        If ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.PrevSib).Item1 = "N/A" Then SetRowUnavailable(2)
        If ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.FirstChild).Item1 = "N/A" Then SetRowUnavailable(4)
        If ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.LastChild).Item1 = "N/A" Then SetRowUnavailable(5)
        If ScenarioData(LayerScenarioComparisonSpec.RelativeScenarioTypes.NextSib).Item1 = "N/A" Then SetRowUnavailable(6)

        ' Row 3, the current scenario, is always checked and shaded.
        GRD_SelectScenarios.SetCellCheck(3, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
        GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 3, 0, 3, GRD_SelectScenarios.Cols - 1) = Color.Gainsboro

        ' Restores the check on the saved relative choice; Undefined matches no case, so only row
        ' 3 stays checked.
        Select Case ScenarioSpec.RelativeScenario
            Case LayerScenarioComparisonSpec.RelativeScenarioTypes.FirstChild : GRD_SelectScenarios.SetCellCheck(4, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            Case LayerScenarioComparisonSpec.RelativeScenarioTypes.LastChild : GRD_SelectScenarios.SetCellCheck(5, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            Case LayerScenarioComparisonSpec.RelativeScenarioTypes.NextSib : GRD_SelectScenarios.SetCellCheck(6, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            Case LayerScenarioComparisonSpec.RelativeScenarioTypes.Parent : GRD_SelectScenarios.SetCellCheck(1, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            Case LayerScenarioComparisonSpec.RelativeScenarioTypes.PrevSib : GRD_SelectScenarios.SetCellCheck(2, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
        End Select
        ' Relative mode evaluates status right after the grid is loaded, whereas Explicit mode
        ' leaves that to its callers.
        EvaluateStatus()
    End Sub

    ''' <summary>
    ''' Italic text is the marker AfterEdit tests; the colours only make it visible. The check box
    ''' stays usable.
    ''' </summary>
    Private Sub SetRowUnavailable(Row As Integer)
        Dim LightColor As Color = SystemColors.ControlLight
        Dim DarkColor As Color = SystemColors.ControlDark

        With GRD_SelectScenarios
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontItalic, Row, 0, Row, .Cols - 1) = True
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, Row, 0, Row, .Cols - 1) = LightColor
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, Row, 0, Row, .Cols - 1) = DarkColor
        End With
    End Sub

    ''' <summary>
    ''' Same row layout as AddGridRow, but without RowData, output-file colouring or a scenario
    ''' lookup.
    ''' </summary>
    Private Sub AddRelativeScenarioRow(Name As String, level As Integer)
        With GRD_SelectScenarios
            .AddItem($"{vbTab}{Name}")
            .IsSubtotal(.Rows - 1) = True
            .RowOutlineLevel(.Rows - 1) = level
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            If .Rows - 1 > 0 Then
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
            Else : .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox
            End If
            If Name = "Current Scenario" Then
                GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.Gainsboro
                GRD_SelectScenarios.SetCellCheck(.Rows - 1, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a check-box edit, enforces the check rules for the active mode, stores the chosen
    ''' scenario in the spec, then re-evaluates.
    ''' </summary>
    Private Sub frmgrdAfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectScenarios.AfterEdit
        If ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit Then
            ' The current scenario's check is forced back on and a tooltip explains why.
            If Me.GRD_SelectScenarios.RowData(e.Row) = ComponentData.ScenarioMgr.CurrentNumber Then
                ShowTooltip("", "This is the Current Scenario. It cannot be unchecked.")
                Me.GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, e.Row, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
            Else    'An Explicit Scenario has just been selected.
                ' The row under the mouse, if it is now checked, becomes the compared scenario.
                ' Example: current in row 2 and compared in row 5; checking row 7 sets
                ' ComparedScenarioIndex to RowData(7), and the loop then unchecks row 5, leaving
                ' rows 2 and 7.
                If GRD_SelectScenarios.GetCellCheck(MouseRow, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    ScenarioSpec.ComparedScenarioIndex = GRD_SelectScenarios.RowData(MouseRow)
                End If
                For index = 1 To Me.GRD_SelectScenarios.Rows - 1
                    If Me.GRD_SelectScenarios.GetCellCheck(index, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ' Unchecks every row other than the compared and current ones, so at most
                        ' two rows stay checked; ContainsKey covers an unset compared index.
                        If (Not ScenarioIndexRow.ContainsKey(ScenarioSpec.ComparedScenarioIndex) OrElse ScenarioIndexRow(ScenarioSpec.ComparedScenarioIndex) <> index) AndAlso ScenarioIndexRow(ComponentData.ScenarioMgr.CurrentNumber) <> index Then
                            Me.GRD_SelectScenarios.SetCellCheck(index, 0, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If
                    End If
                Next
            End If
        Else    'Relative Scenario Comparison
            ' Row 3 is the current scenario and cannot be unchecked.
            If e.Row = 3 Then
                GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, e.Row, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
            Else
                ' Maps the fixed row positions to relative types; any row outside 1 to 6 other
                ' than 3 becomes Undefined.
                If GRD_SelectScenarios.GetCellCheck(MouseRow, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    Select Case MouseRow
                        Case 1 : ScenarioSpec.RelativeScenario = LayerScenarioComparisonSpec.RelativeScenarioTypes.Parent
                        Case 2 : ScenarioSpec.RelativeScenario = LayerScenarioComparisonSpec.RelativeScenarioTypes.PrevSib
                        Case 4 : ScenarioSpec.RelativeScenario = LayerScenarioComparisonSpec.RelativeScenarioTypes.FirstChild
                        Case 5 : ScenarioSpec.RelativeScenario = LayerScenarioComparisonSpec.RelativeScenarioTypes.LastChild
                        Case 6 : ScenarioSpec.RelativeScenario = LayerScenarioComparisonSpec.RelativeScenarioTypes.NextSib
                        Case Else : ScenarioSpec.RelativeScenario = LayerScenarioComparisonSpec.RelativeScenarioTypes.Undefined
                    End Select
                End If

                'Enforce single check
                For Row = 1 To Me.GRD_SelectScenarios.Rows - 1
                    ' Single-check rule: keep only row 3 and the row just clicked.
                    If Not Row = 3 And Not Row = MouseRow Then
                        Me.GRD_SelectScenarios.SetCellCheck(Row, 0, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End If
        End If

        ' Counts checked rows that are not italic. Fewer than two means only the current scenario
        ' remains, so the comparison is cleared. Example: checking an "N/A" Parent row gives a
        ' count of 1, so RelativeScenario becomes Undefined.
        Dim ScenarioAvailable As Integer = 0
        For index As Integer = 1 To GRD_SelectScenarios.Rows - 1
            If GRD_SelectScenarios.GetCellCheck(index, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked AndAlso Not GRD_SelectScenarios.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontItalic, index, 0) = True Then ScenarioAvailable += 1
        Next

        If ScenarioAvailable < 2 Then
            If ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit Then
                ScenarioSpec.ComparedScenarioIndex = -1
            Else : ScenarioSpec.RelativeScenario = LayerScenarioComparisonSpec.RelativeScenarioTypes.Undefined
            End If
        End If

        EvaluateStatus()
    End Sub

    ''' <summary>
    ''' PIC_Undefined must be updated first, because LoadDifferenceObjects reads its visibility.
    ''' When the spec is defined, ApplyLayer recolours the workspace and reloads the differences;
    ''' otherwise standard colours come back and the list reads "Undefined".
    ''' </summary>
    Private Sub EvaluateStatus()
        PIC_Undefined.Visible = Not ScenarioSpec.Defined

        If Not PIC_Undefined.Visible Then
            ApplyLayer()
        Else
            ScenarioSpec.RestoreStandardLayerColors()
            LoadDifferenceObjects()
        End If
    End Sub

    ''' <summary>
    ''' Focuses the grid on hover and records the row. The hint stays up only over the current
    ''' scenario's row, so its "cannot be unchecked" tooltip is not hidden at once.
    ''' </summary>
    Private Sub GRD_SelectScenarios_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectScenarios.MouseEnterCell
        If Not GRD_SelectScenarios.Focused Then GRD_SelectScenarios.Focus()
        MouseRow = e.Row
        If Not GRD_SelectScenarios.RowData(e.Row) = ComponentData.ScenarioMgr.CurrentNumber Then
            TTController.HideHint()
        End If
    End Sub

    ''' <summary>
    ''' After a collapse, the collapsed node's first cell is selected.
    ''' </summary>
    Private Sub GRD_SelectScenarios_AfterCollapse(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectScenarios.AfterCollapse
        GRD_SelectScenarios.Select(eventArgs.Row, 0)
    End Sub


    ''' <summary>
    ''' Double-clicking toggles the collapsed state of the grid's current row.
    ''' </summary>
    Private Sub GRD_SelectScenarios_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles GRD_SelectScenarios.DoubleClick
        With GRD_SelectScenarios
            Dim row As Integer = .Row
            If .IsCollapsed(row) Then
                .IsCollapsed(row) = False
            Else
                .IsCollapsed(row) = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows the hint 10 px right of and 30 px above the cursor; with AutoHide off it stays until a
    ''' mouse-leave or mouse-enter handler calls HideHint.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing, Optional ByVal Animated As Boolean = False)
        Dim Position As Point = Cursor.Position
        Position.X += 10 : Position.Y -= 30

        Dim Config As New ToolTipControllerShowEventArgs
        Config.AllowHtmlText = False
        Config.Title = Title
        Config.ToolTip = Tip
        Config.ImageOptions.Image = Image
        Config.ShowBeak = True
        Config.AutoHide = False
        TTController.ShowHint(Config, Position)
    End Sub

    Private Sub PIC_GridInfo_MouseHover(sender As Object, e As EventArgs) Handles PIC_GridInfo.MouseHover
        ' Opening the flyout only when it is closed avoids re-showing it on every hover event.
        If Not FLY_Help.IsPopupOpen Then
            FLY_Help.ShowBeakForm()
        End If
    End Sub

    Private Sub PIC_HelpCompareMode_MouseHover(sender As Object, e As EventArgs) Handles PIC_HelpCompareMode.MouseHover
        ShowTooltip("Scenario Comparison Mode", $"The scenario to compare may be selected Specifically or Relatively.{vbNewLine}{vbNewLine}Specific Mode will always compare the exact selected scenario to the Current Scenario as different scenarios are loaded and the layer is active.{vbNewLine}Relative Mode will compare the scenario at the relative position as different scenarios are loaded and the layer is active. This means that the comparison scenario will change relative to the Current Scenario as different scenarios are loaded.")
    End Sub

    Private Sub PIC_HelpDifferences_MouseHover(sender As Object, e As EventArgs) Handles PIC_HelpDifferences.MouseHover
        ShowTooltip("Jumping to Objects with Differences", "Click on a row in the grid below to select and jump to the given object. This is helpful for large models. The Workspace remains fully functional while this Layer Setup form is open.")
    End Sub

    Private Sub PIC_GridInfo_MouseLeave(sender As Object, e As EventArgs) Handles PIC_GridInfo.MouseLeave
        TTController.HideHint()
    End Sub

    Private Sub PIC_HelpCompareMode_MouseLeave(sender As Object, e As EventArgs) Handles PIC_HelpCompareMode.MouseLeave
        TTController.HideHint() : FLY_Help.HideBeakForm()
    End Sub

    Private Sub PIC_HelpDifferences_MouseLeave(sender As Object, e As EventArgs) Handles PIC_HelpDifferences.MouseLeave
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Entering the control's own surface dismisses any hint or flyout still open.
    ''' </summary>
    Private Sub WorkspaceLayers_ScenarioComparison_UC_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        TTController.HideHint() : FLY_Help.HideBeakForm()
    End Sub

    ''' <summary>
    ''' Clears all object selections, then opens the compare dialog modally. A positive compared
    ''' index presets sibling mode with that scenario; anything else opens custom mode with -1. The
    ''' form is disposed after it closes.
    ''' </summary>
    Private Sub BTN_ScenarioComnpareTool_Click(sender As Object, e As EventArgs) Handles BTN_ScenarioComnpareTool.Click
        Dim CompScen As Integer
        'Get the Compared Scenario
        If ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit Then
            CompScen = ScenarioSpec.ComparedScenarioIndex
        Else : CompScen = ScenarioSpec.RelativeScenarioIndex
        End If

        SelectedObjs.ClearAllSelections()
        If CompScen > 0 Then
            Dim ComparisonTool As New ScenarioCompare_Form
            ComparisonTool.AncestralDataSelect.SetupSelectionFor(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeSibling, CompScen)
            ComparisonTool.ShowDialog()
            ComparisonTool.Dispose()
        Else    'Open to Custom blank
            Dim ComparisonTool As New ScenarioCompare_Form
            ComparisonTool.AncestralDataSelect.SetupSelectionFor(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeCustom, -1)
            ComparisonTool.ShowDialog()
            ComparisonTool.Dispose()
        End If
    End Sub

    Private Sub OPT_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Relative.CheckedChanged
        ' Both radio buttons raise CheckedChanged when either changes, so only the newly checked
        ' one acts.
        If Not OPT_Relative.Checked Then Exit Sub
        If LoadFlag Then Exit Sub
        ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Relative

        ' The Relative grid load already runs EvaluateStatus; ApplyLayer then reapplies colours if
        ' this layer is active.
        LoadScenarioGrid()
        ApplyLayer()
    End Sub

    Private Sub OPT_Explicit_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Explicit.CheckedChanged
        If Not OPT_Explicit.Checked Then Exit Sub
        If LoadFlag Then Exit Sub
        ScenarioSpec.ComparisonType = LayerScenarioComparisonSpec.ComparisonMode.Explicit

        LoadScenarioGrid()
        ' The Explicit grid load does not evaluate status, so it is done here.
        EvaluateStatus()
    End Sub

    ''' <summary>
    ''' Rebuilds the differences list, hidden while it is filled. SortedDictionary orders objects by
    ''' index, pipes before Jct objects, and objects with zero differences are left out. Example:
    ''' pipe counts {7: 2, 3: 0, 1: 1} give rows "P1 1" and "P7 2".
    ''' </summary>
    Private Sub LoadDifferenceObjects()
        GRD_Differences.Rows = 1
        GRD_Differences.Visible = False
        Dim PipeDiffsByObject As New SortedDictionary(Of Integer, Integer)
        Dim JctDiffsByObject As New SortedDictionary(Of Integer, Integer)

        If PIC_Undefined.Visible Then
            GRD_Differences.AddItem("Undefined")
        Else
            With ScenarioComparisonSpecByLayer(LayerID)
                'Pipes
                For Each PipeIndex As Integer In .PipeDifferencesPerObject.Keys
                    If .PipeDifferencesPerObject(PipeIndex).Count > 0 Then
                        PipeDiffsByObject.Add(PipeIndex, .PipeDifferencesPerObject(PipeIndex).Count)
                    End If
                Next

                'Joints
                For Each JctIndex As Integer In .JctDifferencesPerObject.Keys
                    If .JctDifferencesPerObject(JctIndex).Count > 0 Then
                        JctDiffsByObject.Add(JctIndex, .JctDifferencesPerObject(JctIndex).Count)
                    End If
                Next

                For Each PipeIndex As Integer In PipeDiffsByObject.Keys
                    GRD_Differences.AddItem($"P{PipeIndex}{vbTab}{.PipeDifferencesPerObject(PipeIndex).Count}")
                Next
                For Each JctIndex As Integer In JctDiffsByObject.Keys
                    GRD_Differences.AddItem($"J{JctIndex}{vbTab}{.JctDifferencesPerObject(JctIndex).Count}")
                Next

                ' Still only the header row after both loops means no object differs.
                If GRD_Differences.Rows = 1 Then GRD_Differences.AddItem("None")
            End With
        End If

        'Procedure for sizing GRD_Differences to avoid horizontal scrollbar
        If GRD_Differences.ScrollBarsVisible = ScrollBars.Vertical Then GRD_Differences.ColWidth(0) = Math.Floor(GRD_Differences.Width / 2) - 24 Else GRD_Differences.ColWidth(0) = Math.Floor(GRD_Differences.Width / 2) - 4
        GRD_Differences.Visible = True
    End Sub

    ''' <summary>
    ''' Parses the row's tag: "P7" gives "7", which is passed through PipeIndexFromTag and negated;
    ''' any other prefix goes through JctIndexFromTag. Placeholder rows are ignored. The workspace
    ''' view is then saved, and the workspace is re-centred on the selection and redrawn.
    ''' </summary>
    Private Sub GRD_Differences_Click(sender As Object, e As EventArgs) Handles GRD_Differences.Click
        Dim ObjectTag As String
        Dim ObjectIndex As Integer

        Dim SelectedRow As Integer = GRD_Differences.Selection.r1
        If SelectedRow > 0 AndAlso (GRD_Differences.TextMatrix(SelectedRow, 0) = "None" Or GRD_Differences.TextMatrix(SelectedRow, 0) = "Undefined") Then Exit Sub
        If GRD_Differences.TextMatrix(SelectedRow, 0).StartsWith("P") Then
            ObjectTag = GRD_Differences.TextMatrix(SelectedRow, 0).Split(vbTab)(0).Substring(1)
            SelectObjectGraphics(-PipeIndexFromTag(ObjectTag), False)
        Else
            ObjectIndex = GRD_Differences.TextMatrix(SelectedRow, 0).Split(vbTab)(0).Substring(1)
            SelectObjectGraphics(JctIndexFromTag(ObjectIndex), False)
        End If

        FORMWorkspace.SaveLastWorkspaceView(False)
        FORMWorkspace.SaveLastViewFlag = False

        ChangeWorkspaceCenter(ObjSelectEnum.ObjSelectWorkspaceSelected)
        FORMWorkspace.Refresh()
    End Sub

    ''' <summary>
    ''' Paints rows listed in SelectedRows with the highlight colour and white text, and resets
    ''' every other row to black on white.
    ''' </summary>
    Friend Sub SetSelectedRowsHighlight()
        With GRD_Differences
            For Index As Integer = 1 To .Rows - 1
                If SelectedRows.Contains(Index) Then
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, Index, 0, Index, .Cols - 1) = SelectedColor
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, Index, 0, Index, .Cols - 1) = Color.White
                Else
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, Index, 0, Index, .Cols - 1) = Color.White
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, Index, 0, Index, .Cols - 1) = Color.Black
                End If
            Next
        End With
    End Sub

    Private Sub GRD_Differences_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Differences.MouseEnterCell
        MouseRow_Differences = e.Row
    End Sub

    Private Sub GRD_Differences_MouseDown(sender As Object, e As MouseEventArgs) Handles GRD_Differences.MouseDown
        SelectedRows.Clear()
        ' Single selection: only a data row, 1 to Rows-1, is recorded and painted.
        If MouseRow_Differences > 0 And MouseRow_Differences < GRD_Differences.Rows Then SelectedRows.Add(MouseRow_Differences) : SetSelectedRowsHighlight()
    End Sub

    Private Sub OPT_ShowAllPipeResults_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowAllPipeResults.CheckedChanged
        ' A row whose next row is deeper is a parent node and is expanded, while other rows are
        ' unhidden. The loop stops at Rows-2 because it looks one row ahead.
        For Index As Integer = 1 To GRD_SelectScenarios.Rows - 2
            If GRD_SelectScenarios.RowOutlineLevel(Index) < GRD_SelectScenarios.RowOutlineLevel(Index + 1) Then
                GRD_SelectScenarios.IsCollapsed(Index) = False
            Else
                GRD_SelectScenarios.RowHidden(Index) = False
            End If
        Next
    End Sub

    Private Sub OPT_CollapsePipeResults_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CollapsePipeResults.CheckedChanged
        ' Same walk as the show-all handler, but it collapses the parent nodes.
        For Index As Integer = 1 To GRD_SelectScenarios.Rows - 2
            If GRD_SelectScenarios.RowOutlineLevel(Index) < GRD_SelectScenarios.RowOutlineLevel(Index + 1) Then
                GRD_SelectScenarios.IsCollapsed(Index) = True
            Else
                GRD_SelectScenarios.RowHidden(Index) = False
            End If
        Next
    End Sub

    Private Sub GRD_Differences_MouseEnter(sender As Object, e As EventArgs) Handles GRD_Differences.MouseEnter
        GRD_Differences.Focus()
    End Sub

    Private Sub GRD_SelectScenarios_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectScenarios.BeforeEdit
        'Disable editing of Second Column.
        If e.Col = 1 Then e.Cancel = True
    End Sub

    Private Sub CHK_ShowDeletionsInLegend_Click(sender As Object, e As EventArgs) Handles CHK_ShowDeletionsInLegend.Click
        ScenarioSpec.ShowDeletedObjects = CHK_ShowDeletionsInLegend.Checked
        ApplyLayer()
    End Sub

    ''' <summary>
    ''' Acts only when this layer is the active comparison layer. Above 200 combined max indices,
    ''' the processing label is shown, and DoEvents lets it paint before the colour pass; the
    ''' differences list is then refreshed.
    ''' </summary>
    Private Sub ApplyLayer()
        If FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID > -1 AndAlso FORMMDI.WorkspaceLayers.CurrentScenarioComparisonLayerID = LayerID Then
            If MaxPipeIndex + MaxJctIndex > 200 Then LBL_Processing.Visible = True
            Application.DoEvents()

            ScenarioSpec.ApplyColors()
            LoadDifferenceObjects()
            LBL_Processing.Visible = False
        End If
    End Sub

    Private Sub CHK_ShowFullScenario_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFullScenario.CheckedChanged
        ScenarioSpec.ShowFullScenarioName = CHK_ShowFullScenario.Checked
        ApplyLayer()
    End Sub

End Class
