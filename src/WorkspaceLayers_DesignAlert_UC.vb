' A user control that lets the user choose which design alert sets feed one workspace layer, lists
' the pipes and junctions those sets flag, and writes the choice into the layer's spec before
' redrawing the workspace. Load takes the spec for this layer from DesignAlertSpecByLayer, copies
' its flags to the check boxes and fills the selection grid. Filling that grid in turn rebuilds
' the violation grid and calls ApplyLayer. Check box and grid edits write back to the spec and
' call ApplyLayer again. Clicking a violation row selects and centres that object, and hovering
' over a set row shows a timed tooltip listing the objects it applies to.
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Public Class WorkspaceLayers_DesignAlert_UC
    ''' <summary>
    ''' Key into DesignAlertSpecByLayer, and the layer row that ApplyLayer looks for.
    ''' </summary>
    Private LayerID As Integer

    Private DASpec As LayerDesignAlertSpec
    Private SelectedRows As New List(Of Integer)
    Private SelectedColor As Color = SystemColors.Highlight 'default highlight color 
    ''' <summary>
    ''' Stays True until Load has copied the spec into the check boxes, so their CheckedChanged
    ''' handler does not write back or redraw during setup.
    ''' </summary>
    Private LoadFlag As Boolean = True
    ''' <summary>
    ''' Violation grid row last under the pointer, set on MouseEnterCell and read on MouseDown.
    ''' </summary>
    Private MouseRow_Differences As Integer = 0
    Private TTController As New DevExpress.Utils.ToolTipController()
    Sub New(LayerIDIn As Integer)
        InitializeComponent()
        LayerID = LayerIDIn
    End Sub
    Private Sub WorkspaceLayers_DesignAlert_UC_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A default spec is created on first use, so the lookup on the next line always succeeds.
        If Not DesignAlertSpecByLayer.ContainsKey(LayerID) Then DesignAlertSpecByLayer.Add(LayerID, New LayerDesignAlertSpec)
        DASpec = DesignAlertSpecByLayer.Item(LayerID)
        CHK_ShowConditionsInLabels.Checked = DASpec.ShowConditionsInLabels
        CHK_ShowNumbersInLabels.Checked = DASpec.ShowObjNumbers
        CHK_ShowApplied.Checked = DASpec.ShowAppliedObjs
        LoadSelectionGrid()
        ' Cleared only after the grids are built; ApplyLayer then runs a second time, after the
        ' one inside LoadSelectionGrid.
        LoadFlag = False
        ApplyLayer()
    End Sub
    Private Sub LoadSelectionGrid()
        ' With no results available, hit status is cleared so the violation grid cannot show stale
        ' hits.
        If Not OutputData.IsThereOutput Then DesignAlertMgr.ClearAllDAHitStatus(False)
        With GRD_SelectDAs
            ' Keeps only the header row, so each call rebuilds the list from scratch.
            .Rows = 1
            .ColAlignment(1) = AlignmentSettings.flexAlignCenterCenter
            ' An empty saved selection means every set starts out checked.
            Dim SelectionsBlank As Boolean = (DASpec.DesignAlertSelectedIDs.Count = 0)
            For DASetIndex = 1 To DesignAlertMgr.NumDesignAlertSets
                Dim DASetID As Integer = DesignAlertMgr.DesignAlertSet(DASetIndex).DASetID
                .AddItem("")
                ' Sets with no objects listed get a greyed row and italic text in the last column.
                If DesignAlertMgr.DesignAlertSet(DASetIndex).NumObjectsListed <= 0 Then
                    .Cell(CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = SystemColors.Control
                    .Cell(CellPropertySettings.flexcpFontItalic, .Rows - 1, .Cols - 1) = True
                End If
                ' Example: saved IDs {5} checks set 5 and leaves set 7 unchecked; with no saved
                ' IDs both are checked.
                .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = If(SelectionsBlank OrElse DASpec.DesignAlertSelectedIDs.Contains(DASetID), CheckEnum.Checked, CheckEnum.Unchecked)
                .Cell(CellPropertySettings.flexcpPicture, .Rows - 1, 1) = Graphics.ResizeImage(GetDATypePic(DesignAlertMgr.DesignAlertSet(DASetIndex).DASetObjType), New Size(16, 16), InterpolationMode.HighQualityBicubic, True)
                .Cell(CellPropertySettings.flexcpText, .Rows - 1, 2) = DesignAlertMgr.DesignAlertSet(DASetIndex).DASetName & " " & AddParen(DesignAlertMgr.DesignAlertSet(DASetIndex).DesignAlertParam(1).GetDisplayString, False)
                .Cell(CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 1) = ImageAlignEnum.CenterCenter
                .RowHeight(.Rows - 1) = 25
                ' The set ID is kept on the row; the violation grid, the tooltip and AfterEdit all
                ' read it back from here.
                .RowData(.Rows - 1) = DASetID
                ' This only adds anything when the selection was blank, so a new spec ends up
                ' listing every set after its first load.
                If Not DASpec.DesignAlertSelectedIDs.Contains(DASetID) Then
                    If .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = CheckEnum.Checked Then
                        DASpec.DesignAlertSelectedIDs.Add(DASetID)
                    End If
                End If
            Next
        End With

        LoadViolationGrid()

        ApplyLayer()
    End Sub
    ''' <summary>
    ''' Counts, for each pipe and junction, how many checked sets flag it, and lists one row per
    ''' object.
    ''' </summary>
    Private Sub LoadViolationGrid()

        With GRD_DAViolations

            .Rows = 1
            ' Hidden while rows are rebuilt and shown again at the end.
            .Visible = False

            '1)Pipe and Junction Differences:
            Dim diffPipes = New SortedDictionary(Of Integer, Integer)
            Dim diffJcts = New SortedDictionary(Of Integer, Integer)
            Dim DASetID, DAIndex As Integer
            Dim DAParam As DesignAlert
            Dim ObjIsPipes As Boolean
            ' Only the first parameter of each checked set is inspected.
            For rw As Integer = 1 To GRD_SelectDAs.Rows - 1
                If GRD_SelectDAs.GetCellCheck(rw, 0) = CheckEnum.Checked Then
                    DASetID = CInt(GRD_SelectDAs.RowData(rw))
                    DAIndex = DesignAlertMgr.GetDAIndexFromSetID(DASetID)
                    DAParam = DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1)
                    ' Any object type other than pipe is counted as a junction.
                    ObjIsPipes = (DAParam.ObjType = objtypesEnum.objtypePipe)
                    For Each objNum In DAParam.DAHitStatusDict.Keys
                        If DAParam.DAHitStatusDict(objNum).DAHitStatus Then
                            If ObjIsPipes Then
                                ' Example: pipe 12 flagged by two checked sets gives the row "P12"
                                ' with count 2.
                                If Not diffPipes.ContainsKey(objNum) Then diffPipes.Add(objNum, 1) Else diffPipes(objNum) += 1
                            Else 'Assume junctions
                                If Not diffJcts.ContainsKey(objNum) Then diffJcts.Add(objNum, 1) Else diffJcts(objNum) += 1
                            End If

                        End If
                    Next
                End If
            Next

            ' The sorted dictionaries put rows in ascending object number, pipes first. The tab
            ' puts the count in the second column.
            For Each p In diffPipes.Keys
                .AddItem("P" & p & vbTab & diffPipes.Item(p))
            Next

            For Each j In diffJcts.Keys
                .AddItem("J" & j & vbTab & diffJcts.Item(j))
            Next

            ' "No Output" takes precedence; "None" appears only when output exists and nothing was
            ' flagged. The click handler ignores both strings.
            If Not OutputData.IsThereOutput Then
                .AddItem("No Output")
            ElseIf .Rows = 1 Then
                .AddItem("None")
            End If

            ' Column 0 gets about half the grid width minus 20, minus another 20 when the vertical
            ' scrollbar shows. For example, a width of 301 gives 130 or 110.
            If GRD_DAViolations.ScrollBarsVisible = ScrollBars.Vertical Then
                .ColWidth(0) = Math.Floor(GRD_DAViolations.Width / 2) - 20 - 20
            Else
                .ColWidth(0) = Math.Floor(GRD_DAViolations.Width / 2) - 20
            End If

            .Visible = True

        End With

    End Sub
    ''' <summary>
    ''' Maps an object type to its icon. Types not listed reach End Function and return Nothing.
    ''' </summary>
    Private Function GetDATypePic(objtype As objtypesEnum) As Image
        Select Case objtype
            Case objtypesEnum.objtypePipe
                Return My.Resources.toolboxDrawpipe
            Case objtypesEnum.objtypeJct
                Return My.Resources.OptSumry_Junction_2
            Case objtypesEnum.objtypePumpSummary
                Return My.Resources.ocPumps32
            Case objtypesEnum.objtypeValveSummary
                Return My.Resources.ocValve32
            Case objtypesEnum.objtypeHexSummary
                Return My.Resources.ocHEX32
            Case objtypesEnum.objtypeTankSummary
                Return My.Resources.ocRes32
            Case objtypesEnum.objtypeForceSet
                Return My.Resources.ocForce32
        End Select
    End Function
    ''' <summary>
    ''' The grid takes focus as soon as the pointer enters it.
    ''' </summary>
    Private Sub GRD_DAViolations_MouseEnter(sender As Object, e As System.EventArgs) Handles GRD_DAViolations.MouseEnter
        GRD_DAViolations.Focus()

    End Sub
    Private Sub GRD_DAViolations_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DAViolations.MouseEnterCell
        MouseRow_Differences = e.Row
    End Sub
    ''' <summary>
    ''' A press replaces any earlier highlight with the single row under the pointer. Header row 0
    ''' and rows past the end are skipped.
    ''' </summary>
    Private Sub GRD_DAViolations_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_DAViolations.MouseDown
        SelectedRows.Clear()
        If MouseRow_Differences > 0 And MouseRow_Differences < GRD_DAViolations.Rows Then
            SelectedRows.Add(MouseRow_Differences)
            SetSelectedRowsHighlight()
        End If
    End Sub
    Private Sub GRD_DAViolations_Click(sender As Object, e As System.EventArgs) Handles GRD_DAViolations.Click
        ' Top row of the current selection.
        Dim NewRow As Integer = GRD_DAViolations.Selection.r1
        If NewRow > 0 AndAlso (GRD_DAViolations.TextMatrix(NewRow, 0) = "None" Or
           GRD_DAViolations.TextMatrix(NewRow, 0) = "No Output") Then Exit Sub
        If GRD_DAViolations.TextMatrix(NewRow, 0).StartsWith("P") Then 'Pipes
            ' Column 0 holds text such as "P12"; dropping the first letter leaves "12".
            Dim PipeIDStr As String = GRD_DAViolations.TextMatrix(NewRow, 0).Split(vbTab)(0).Substring(1)
            Dim PipeIndex As Integer = PipeIndexFromTag(CInt(PipeIDStr))
            Dim Proposed As Boolean = False
            ' Pipes are passed as a negated index and junctions as a positive one.
            SelectObjectGraphics(-PipeIndex, Proposed)
        Else 'Assume junctions
            Dim JctIDStr As String = GRD_DAViolations.TextMatrix(NewRow, 0).Split(vbTab)(0).Substring(1)
            Dim JctID As Integer = CInt(JctIDStr)
            Dim JctIndex As Integer = JctIndexFromTag(JctID)
            Dim Proposed As Boolean = False
            SelectObjectGraphics(JctIndex, Proposed)
        End If
        ' Saves the current view before the workspace is recentred on the selected object.
        FORMWorkspace.SaveLastWorkspaceView(False)
        FORMWorkspace.SaveLastViewFlag = False
        ChangeWorkspaceCenter(ObjSelectEnum.ObjSelectWorkspaceSelected)
        FORMWorkspace.Refresh()
    End Sub
    Private Sub BTN_DesignAlertMgr_Click(sender As Object, e As EventArgs) Handles BTN_DesignAlertMgr.Click
        ' The manager may have added, removed or changed sets, so the grid is rebuilt afterwards.
        FORMMDI.MNU_Tools_DesignAlerts()
        LoadSelectionGrid()
    End Sub
    ''' <summary>
    ''' Repaints every data row: rows in SelectedRows get the highlight colour with white text, and
    ''' all others get white with black text.
    ''' </summary>
    Friend Sub SetSelectedRowsHighlight()
        With GRD_DAViolations
            For Row = 1 To .Rows - 1
                If SelectedRows.Contains(Row) Then
                    .Cell(CellPropertySettings.flexcpBackColor, Row, 0, Row, .Cols - 1) = SelectedColor
                    .Cell(CellPropertySettings.flexcpForeColor, Row, 0, Row, .Cols - 1) = Color.White
                Else
                    .Cell(CellPropertySettings.flexcpBackColor, Row, 0, Row, .Cols - 1) = Color.White
                    .Cell(CellPropertySettings.flexcpForeColor, Row, 0, Row, .Cols - 1) = Color.Black
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Places the hint 10 px right of and 30 px above the cursor, with HTML text allowed. AutoHide
    ''' is off, so the hint stays until a leave handler calls HideHint.
    ''' </summary>
    Private Sub ShowTooltip(Title As String, Tip As String,
                               Optional Image As Bitmap = Nothing,
                               Optional Animated As Boolean = False)

        ' Get the position of the mouse
        Dim TipLocation = Cursor.Position

        ' Adjust the position of tooltip
        TipLocation.X += 10
        TipLocation.Y -= 30

        ' Fill in the information for the tooltip
        Dim args As New DevExpress.Utils.ToolTipControllerShowEventArgs
        args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False
        ' Show the tooltip
        TTController.ShowHint(args, TipLocation)

    End Sub
    ''' <summary>
    ''' Selection grid row under the pointer, read by the timer tick.
    ''' </summary>
    Private MouseRow As Integer = 0
    Private Sub GRD_SelectDAs_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectDAs.MouseEnterCell
        MouseRow = e.Row
        ' The timer delays the tooltip; leaving the cell or the grid stops the timer and hides the
        ' hint.
        TIM_Tooltip.Start()

    End Sub
    Private Sub GRD_SelectDAs_MouseLeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectDAs.MouseLeaveCell
        TIM_Tooltip.Stop()
        TTController.HideHint()
    End Sub
    Private Sub GRD_SelectDAs_MouseLeave(sender As Object, e As EventArgs) Handles GRD_SelectDAs.MouseLeave
        TIM_Tooltip.Stop()
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' The timer is not stopped here, so the hint is rebuilt on every tick while the pointer stays
    ''' on the row.
    ''' </summary>
    Private Sub TIM_Tooltip_Tick(sender As Object, e As EventArgs) Handles TIM_Tooltip.Tick
        If MouseRow > 0 Then
            Dim DAIndex As Integer = DesignAlertMgr.GetDAIndexFromSetID(CInt(GRD_SelectDAs.RowData(MouseRow)))
            ' A set with no objects listed gets a fixed explanatory hint instead of an object
            ' list.
            If DesignAlertMgr.DesignAlertSet(DAIndex).NumObjectsListed = 0 Then
                ShowTooltip("", "This Design Alert is not applied to any objects. It can be selected, but nothing will be evaluated until it is applied to at least one object.")
            Else
                ' Only the keys matter here; the dictionary removes duplicates and sorts the
                ' object numbers.
                Dim objnumDict As New SortedDictionary(Of Integer, Integer)
                Dim DesignAlertTemp As DesignAlert = DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(1)
                Dim Objs_Are_Pipes As Boolean = (DesignAlertTemp.ObjType = objtypesEnum.objtypePipe)
                For Each objnum In DesignAlertTemp.DAHitStatusDict.Keys
                    If Not objnumDict.ContainsKey(objnum) Then objnumDict.Add(objnum, 1)
                Next
                Dim ListOfItems As String = ""
                Dim Count As Integer = 0
                For Each objnum As String In objnumDict.Keys
                    ' The list is capped at 15 entries. For example, 20 objects give 15 lines
                    ' followed by "and 5 more...".
                    If Count = 15 Then
                        ListOfItems = ListOfItems & vbNewLine & "and " & objnumDict.Count - 15 & " more..."
                        Exit For
                    End If
                    ListOfItems = ListOfItems & vbNewLine & If(Objs_Are_Pipes, "P", "J") & objnum
                    Count += 1
                Next
                ' Removes the newline that the loop put before the first entry.
                ListOfItems = ListOfItems.Substring(vbNewLine.Length)
                ShowTooltip(If(Objs_Are_Pipes, "Pipes", "Junctions") & " Applied", ListOfItems, CType(Graphics.ResizeImage(GetDATypePic(DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType), New Size(16, 16), InterpolationMode.HighQualityBicubic, True), Bitmap), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The violation grid is rebuilt from the check boxes first, then the spec's selected IDs are
    ''' rebuilt from the same check boxes.
    ''' </summary>
    Private Sub GRD_SelectDAs_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectDAs.AfterEdit
        'Recalculate and load all differences based on new selection
        LoadViolationGrid()

        'Reload selected DA IDs
        DASpec.DesignAlertSelectedIDs.Clear()
        With GRD_SelectDAs
            For rw As Integer = 1 To .Rows - 1
                If .GetCellCheck(rw, 0) = CheckEnum.Checked Then DASpec.DesignAlertSelectedIDs.Add(CInt(.RowData(rw)))
            Next
        End With

        ' The undefined picture shows whenever no set is checked.
        PIC_Undefined.Visible = (DASpec.DesignAlertSelectedIDs.Count <= 0)


        ApplyLayer()
    End Sub
    ''' <summary>
    ''' Clears the undefined icon, then redraws only when a visible layer row of category 4 carries
    ''' this LayerID.
    ''' </summary>
    Private Sub ApplyLayer()
        FORMMDI.WorkspaceLayers.SetLayerUndefinedIcon(False)
        Dim Visible As Boolean = False
        For Each test As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
            If test.LayerCategory = 4 AndAlso test.LayerVisible AndAlso test.LayerID = LayerID Then
                Visible = True
                Exit For
            End If
        Next
        If Visible Then
            ' A defined spec colours objects and places its legend; otherwise standard pipe and
            ' junction layering returns and the legend label is hidden.
            If DASpec.Defined Then
                DASpec.ApplyColors()
                DASpec.LoadAndPlaceLegend()
            Else
                'Turn off legend
                ApplyPipeAndJunctionLayersStandard()
                LBL_DesignAlertLegend.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by all three check boxes. Each change copies all three values into the spec and
    ''' redraws.
    ''' </summary>
    Private Sub CHK_ShowDeletionsInLegend_CheckedChanged(sender As Object, e As System.EventArgs) Handles CHK_ShowConditionsInLabels.CheckedChanged, CHK_ShowNumbersInLabels.CheckedChanged, CHK_ShowApplied.CheckedChanged
        ' Skipped before the spec is loaded and while Load is still setting the boxes.
        If DASpec Is Nothing OrElse LoadFlag Then Exit Sub
        DASpec.ShowConditionsInLabels = CHK_ShowConditionsInLabels.Checked
        DASpec.ShowObjNumbers = CHK_ShowNumbersInLabels.Checked
        DASpec.ShowAppliedObjs = CHK_ShowApplied.Checked
        ApplyLayer()
    End Sub
End Class
