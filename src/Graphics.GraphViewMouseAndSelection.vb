' Places a graph annotation's chart, placeholder icon and replot button as live WinForms controls
' over the Go workspace diagram, and drives selecting and dragging the annotation through those
' controls. Paint works out the controls' pixel bounds from document coordinates, the diagram's
' DocScale and its scroll offsets, and hides the controls while the annotation is moved,
' generated, scrolled or panned. Mouse events on the chart do the diagram's work here: mouse-down
' selects the annotation and records a reference point, mouse-move shifts the selection by scaled
' deltas, and mouse-up ends the drag and opens the context menu. OnGotSelection and
' OnLostSelection share UnlockPipes and UnlockJcts to freeze the pipes and junctions named by the
' graph definition and later restore them. The ManuallySelecting and DeselectingOtherGAs flags
' keep OnGotSelection from running while the selection helpers rearrange the selection.
Option Compare Text

Imports Northwoods.Go
Imports EGIS.ShapeFileLib
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Nodes
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraNavBar
Imports ParametricDataDotNetStandard
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Media.Media3D

Partial Module Graphics

    Partial Class AFTView_GraphAnnotation
        Inherits AFTView_Annotation

        'Class that handles the user-defined output graph for display in the workspace. 
        Friend Sub ShowGraphDefinitionUI()
            ' Opens the graph list tab and selects it, then hands the property panel and graph
            ' controls over to this annotation.
            FORMMDIControls.tbGraphList.Visible = True
            FORMMDIControls.tbGraphList.PageVisible = True
            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbGraphList
            FORMMDIControls.MdiControlsGraph1.gp1.CustomHeaderButtons(0).Properties.Visible = False 'graph parameters button (expand arrow)
            FORMMDI.GraphAnnotationProperties.Visible = True
            FORMMDIControls.MdiControlsGraph1.pnlPFA.Visible = True
            FORMMDIControls.MdiControlsGraph1.Splitter2.Visible = True
            ' Both divisions give Doubles that are converted to Integer heights, so a 500-pixel
            ' container yields 62 for TabTop (62.5 rounds to even) and 167 for pnlPFA.
            FORMMDIControls.MdiControlsGraph1.TabTop.Height = FORMMDIControls.MdiControlsGraph1.Height / 8
            FORMMDIControls.MdiControlsGraph1.pnlPFA.Height = FORMMDIControls.MdiControlsGraph1.Height / 3
            ' The property panel gets a one-element array holding only this annotation, so it
            ' edits this graph alone.
            FORMMDI.GraphAnnotationProperties.Initialize(New Annotation() {AFTAnnotation})
            FORMMDI.FilterGraphInputOptions(PrimaryWindowEnum.WORKSPACE_WINDOW)
            ' Under a read-only lock both panels are disabled after they have been shown and
            ' filled, so the settings can be seen but not changed.
            If ComponentData.Lock.GetIsReadOnly Then
                FORMMDI.GraphAnnotationProperties.Enabled = False
                FORMMDIControls.MdiControlsGraph1.Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' Font built for the last DocScale that Paint saw; its size is kept at docScale * 10
        ''' points, so a zoom change shows up as a size mismatch.
        ''' </summary>
        Private ScaledButtonFont As Font

        Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
            ' Document coordinates become control pixels by multiplying by DocScale and
            ' subtracting the scroll offset; the button, chart and icon below are all placed this
            ' way.
            Dim docScale As Single = FORMWorkspace.DiagramWS.DocScale
            Dim horizontalScroll As Integer = FORMWorkspace.DiagramWS.HorizontalScrollBar.Value
            Dim verticalScroll As Integer = FORMWorkspace.DiagramWS.VerticalScrollBar.Value
            Dim ButtonXLocation As Integer
            Dim ButtonYLocation As Integer

            'button position and size
            If AFTAnnotation IsNot Nothing AndAlso Not GraphAnnotationData.ReplotAfterRun Then
                ' The button sits 25 document units in from the left and up from the bottom.
                ' Example: Left 200, docScale 0.5, horizontal scroll 40 gives Floor(225 * 0.5 -
                ' 40) = Floor(72.5) = 72.
                ButtonXLocation = CInt(Math.Floor(((Me.Left + 25) * docScale) - horizontalScroll))
                ButtonYLocation = CInt(Math.Floor(((Me.Bottom - ButtonBaseSize.Height - 25) * docScale) - verticalScroll))
                ' The button's size is scaled from ButtonBaseSize with rounding, while its
                ' position uses Floor.
                Me.Button.Size = New Size(CInt(Math.Round(ButtonBaseSize.Width * docScale)), CInt(Math.Round(ButtonBaseSize.Height * docScale)))
                ' A new font is created only when the zoom has changed, so repeated paints at one
                ' scale reuse the same Font.
                If ScaledButtonFont Is Nothing OrElse ScaledButtonFont.Size <> docScale * 10.0! Then
                    ' Only a font made here is disposed; the first one is the shared GraphAxesFont.
                    Dim oldFont As Font = ScaledButtonFont
                    ScaledButtonFont = New Font(Button.Font.FontFamily, docScale * 10.0!)
                    Me.Button.Font = ScaledButtonFont
                    ' The old font is disposed only after the button holds the new one, so the
                    ' button never refers to a disposed font.
                    If oldFont IsNot Nothing Then oldFont.Dispose()
                End If
                Me.Button.Location = New Point(ButtonXLocation, ButtonYLocation)
                ' When ReplotAfterRun is False the button is shown here and stays visible unless
                ' the hide check or the branch for existing series turns it off.
                Me.Button.Visible = True
            End If

            MyBase.Paint(g, view)
            ' And binds tighter than Or, so GraphAnnotationMoving hides the controls only while
            ' this annotation is in the selection; each of the other conditions hides them whether
            ' or not it is selected.
            If FORMWorkspace.DiagramWS.Selection.Contains(Me) And GraphAnnotationMoving Or Generating Or FORMWorkspace.DiagramWS.Scrolling Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModePan _
                Or (FORMWorkspace.WorkspaceMode = CodeBase.workspaceModeEnum.workspaceModeGraphAnnotate AndAlso FORMWorkspace.GoCurrentAnnotation Is Me) _
                Or AFTAnnotation Is Nothing Then
                'Do not draw icons or buttons during a move, generation, scroll, or while the global move is occurring in the workspace
                UndefinedIcon.Visible = False
                Chart.Visible = False
                Button.Visible = False
                Return
            End If

            ' With no series the icon is shown here, and so is the button when ReplotAfterRun is
            ' set; the Series.Count branch further down decides their final visibility.
            If Chart.Series.Count = 0 Then UndefinedIcon.Visible = True
            If Chart.Series.Count = 0 And GraphAnnotationData.ReplotAfterRun Then Button.Visible = True
            Chart.Visible = True
            ' With RefreshGraph set, the graph is regenerated during painting, before the controls
            ' are attached and positioned.
            If RefreshGraph Then GenerateGraph()
            ' The controls are children of the diagram control and are added on the first paint
            ' that reaches here; on later paints these checks find them already present.
            If Not FORMWorkspace.DiagramWS.Controls.Contains(Chart) Then FORMWorkspace.DiagramWS.Controls.Add(Chart)
            If Not FORMWorkspace.DiagramWS.Controls.Contains(UndefinedIcon) Then
                FORMWorkspace.DiagramWS.Controls.Add(UndefinedIcon)
                UndefinedIcon.BringToFront()
            End If
            If Not FORMWorkspace.DiagramWS.Controls.Contains(Button) Then
                FORMWorkspace.DiagramWS.Controls.Add(Button)
                Button.BringToFront()
            End If

            ' The chart is inset 20 document units from the top-left, and its size is reduced by
            ' 40 plus the right or bottom padding. Example: Width 300, Padding.Right 0, docScale
            ' 1.5 gives Floor(260 * 1.5) = 390 pixels wide.
            Dim ChartXLocation As Integer = CInt(Math.Floor(((Me.Left + Me.Padding.Left + 20) * docScale) - horizontalScroll))
            Dim ChartYLocation As Integer = CInt(Math.Floor(((Me.Top + Me.Padding.Top + 20) * docScale) - verticalScroll))
            Dim ChartWidth As Integer = CInt(Math.Floor((Me.Width - 40 - Me.Padding.Right) * docScale))
            Dim ChartHeight As Integer = CInt(Math.Floor((Me.Height - 40 - Me.Padding.Bottom) * docScale))
            Chart.Location = New Point(ChartXLocation, ChartYLocation)
            Chart.Size = New Size(ChartWidth, ChartHeight)

            If Chart.Series.Count = 0 Then
                ' the graph should be empty, setup the error tooltip and draws the icon
                Dim message As String
                ' The conditions are checked in order, so missing output is reported before a
                ' missing definition, and a generation problem is reported only when both exist
                ' and ReplotAfterRun is True.
                If Not ComponentData.OutputData.IsThereOutput Then
                    message = "Error: There is no Output. Run the model to plot the graph."
                ElseIf GraphInstruction Is Nothing Then
                    message = "Error: The graph has not been configured. Select a graph definition."
                ElseIf Not GraphAnnotationData.ReplotAfterRun Then 'a case where GraphDefinition = nothing would already be caught, but this case is if they click get from a full model
                    message = "The graph is ready to replot. Click the Replot button."
                Else
                    message = "Error: There was a problem generating the graph."
                End If
                GraphTT.SetToolTip(UndefinedIcon, message)

                ' The chart variables are reused for the icon: its size is the resource image size
                ' times DocScale, and it sits 48 units left of the annotation's right edge and 28
                ' below its top.
                ChartWidth = CInt(Math.Floor((My.Resources.aft16_AnalysisSetup_Undefined.Width) * docScale))
                ChartHeight = CInt(Math.Floor((My.Resources.aft16_AnalysisSetup_Undefined.Height) * docScale))
                ChartXLocation = CInt(Math.Floor(((Me.Right - 48) * docScale) - horizontalScroll))
                ChartYLocation = CInt(Math.Floor(((Me.Top + 28) * docScale) - verticalScroll))
                ' A freshly scaled image is made on every paint; the previous one is disposed only
                ' when it is a different object, so the image in use is never disposed.
                Dim oldImage As Image = UndefinedIcon.Image
                UndefinedIcon.Image = ResizeImage(My.Resources.aft16_AnalysisSetup_Undefined, New Size(ChartWidth, ChartHeight), Drawing2D.InterpolationMode.HighQualityBicubic, True)
                If oldImage IsNot Nothing AndAlso oldImage IsNot UndefinedIcon.Image Then oldImage.Dispose()
                UndefinedIcon.Size = New Size(ChartWidth, ChartHeight)
                UndefinedIcon.Location = New Point(ChartXLocation, ChartYLocation)
                UndefinedIcon.Visible = True
                ' With no series, the net result is that the button stays visible only when
                ' ReplotAfterRun is False, which matches the replot message.
                If GraphAnnotationData.ReplotAfterRun Then
                    Button.Visible = False
                End If
            Else
                ' Once a series exists, the chart stands alone and both the icon and the button
                ' are hidden.
                UndefinedIcon.Visible = False
                Button.Visible = False
            End If
            'Make sure the scroll bars stay on top
            FORMWorkspace.DiagramWS.HorizontalScrollBar.BringToFront()
            FORMWorkspace.DiagramWS.VerticalScrollBar.BringToFront()
        End Sub

        Private Sub Chart_MouseDown(sender As Object, e As MouseEventArgs) Handles Chart.MouseDown
            ' X and Y keep the press point in chart-control pixels, and Chart_MouseMove measures
            ' its drag deltas from it.
            Me.X = e.X
            Me.Y = e.Y
            ' With Ctrl held alone the selection is extended or toggled; the graph UI and
            ' OnGotSelection run only if the annotation ended up selected.
            FORMWorkspace.EnactAnnotationSelection(Me, IsCtrlDown())
            If AFTAnnotation.Selected Then
                ShowGraphDefinitionUI()
                Me.OnGotSelection(FORMWorkspace.DiagramWS.Selection)
            End If
            MouseDown = True
            ' GraphAnnotationMoving makes Paint hide the chart, icon and button until
            ' Chart_MouseUp clears it.
            GraphAnnotationMoving = True
        End Sub
        Private Sub Chart_MouseUp(ByVal sender As Object, e As MouseEventArgs) Handles Chart.MouseUp
            MouseDown = False
            GraphAnnotationMoving = False
            ' Invalidating the diagram repaints it, so Paint shows the controls again at their new
            ' positions.
            FORMWorkspace.DiagramWS.Invalidate()
            If e.Button = MouseButtons.Right Then
                'enable/disable various menu options depending on the state of the program at the time of right-click
                Menu.Items(0).Enabled = Chart.Series.Count <> 0
                ' Item 1 needs both a graph definition and model output, items 0 and 3 need a
                ' plotted series, and item 5 needs only a graph definition.
                Menu.Items(1).Enabled = GraphInstruction IsNot Nothing And ComponentData.OutputData.IsThereOutput
                Menu.Items(5).Enabled = GraphInstruction IsNot Nothing
                For Each item As ToolStripItem In CType(Menu.Items(2), ToolStripMenuItem).DropDownItems
                    ' Handlers are detached before the old items are cleared, and each rebuilt
                    ' item gets one LoadGraphListItem handler, so repeated right-clicks do not
                    ' stack handlers.
                    RemoveHandler item.Click, AddressOf LoadGraphListItem
                Next
                CType(Menu.Items(2), ToolStripMenuItem).DropDownItems.Clear()
                ' Submenu 2 lists every graph list item by name; when the list is empty it stays
                ' disabled and empty.
                Menu.Items(2).Enabled = FORMMDI.GraphList.NumberOfGraphListItems > 0
                If Menu.Items(2).Enabled Then
                    With CType(Menu.Items(2), ToolStripMenuItem).DropDownItems
                        Dim allGraphNames As List(Of String) = FORMMDI.GraphList.GetAllGraphListItemNames()
                        For Each graphListItemName As String In allGraphNames
                            .Add(graphListItemName)
                            AddHandler .Item(.Count - 1).Click, AddressOf LoadGraphListItem
                        Next
                    End With
                End If
                Menu.Items(3).Enabled = Chart.Series.Count <> 0
                ' Item 4 also requires ResetUserScale to be False.
                Menu.Items(4).Enabled = (Chart.Series.Count <> 0) AndAlso Not GraphAnnotationData.ResetUserScale
                ' The menu opens at the cursor's screen position rather than at the chart-relative
                ' coordinates in e.
                Me.Menu.Show(Cursor.Position)
            End If
        End Sub
        Private Sub Chart_MouseMove(sender As Object, e As MouseEventArgs) Handles Chart.MouseMove
            ' Moves happen only between Chart_MouseDown and Chart_MouseUp.
            If MouseDown Then
                ' Pixel deltas are divided by DocScale to get document units. Example: a 10-pixel
                ' drag at docScale 2 moves the objects 5 units.
                Dim deltaX As Single = (e.X - X) * (1 / FORMWorkspace.DiagramWS.DocScale)
                Dim deltaY As Single = (e.Y - Y) * (1 / FORMWorkspace.DiagramWS.DocScale)
                ' The reference point moves on every mouse move, so each delta is measured from
                ' the previous move.
                X = e.X
                Y = e.Y
                ' This annotation moves only if it is movable and selected; every other movable
                ' selected object is shifted by the same delta, so they keep their relative
                ' positions.
                If Movable Then
                    If FORMWorkspace.DiagramWS.Selection.Contains(Me) Then
                        DoMove(FORMWorkspace.DiagramWS, Location, New PointF(Left + deltaX, Top + deltaY))
                    End If
                End If
                For Each s As GoObject In FORMWorkspace.DiagramWS.Selection
                    If s.Movable And s IsNot Me Then
                        s.DoMove(FORMWorkspace.DiagramWS, s.Location, New PointF(s.Left + deltaX, s.Top + deltaY))
                    End If
                Next
            End If
        End Sub

        Private Sub UndefinedIcon_MouseEnter(sender As Object, e As EventArgs) Handles UndefinedIcon.MouseEnter
            ' The help cursor marks the icon, whose tooltip gives the reason the graph is empty.
            FORMWorkspace.DiagramWS.Cursor = Cursors.Help
        End Sub
        ''' <summary>
        ''' Also handles Chart.MouseEnter, so leaving the icon and entering the chart both reset the
        ''' cursor: the move cursor when this annotation is selected, the default cursor otherwise.
        ''' </summary>
        Private Sub UndefinedIcon_MouseLeave(sender As Object, e As EventArgs) Handles UndefinedIcon.MouseLeave, Chart.MouseEnter
            If FORMWorkspace.DiagramWS.Selection.Contains(Me) Then
                FORMWorkspace.DiagramWS.Cursor = FORMWorkspace.CursorMove
            Else
                FORMWorkspace.DiagramWS.Cursor = Cursors.Default
            End If
        End Sub

        Public Overrides Sub OnGotSelection(ByVal sel As GoSelection)
            ' ClickSelect and SelectJustMe set ManuallySelecting and DeselectingOtherGAs while
            ' they change the diagram selection; the early return skips this work then, and those
            ' callers call OnGotSelection themselves once the selection is final.
            If ManuallySelecting Or DeselectingOtherGAs OrElse GraphAnnotationData Is Nothing Then Return
            MyBase.OnGotSelection(sel)
            ' Constituent objects are highlighted only when exactly one graph annotation is
            ' selected; when several are selected, every object that is not a graph annotation is
            ' dropped from the selection instead.
            If GraphAnnotationData.HighlightConstituentObjects AndAlso FORMWorkspace.DiagramWS.Selection.Contains(Me) AndAlso NumGraphAnnotationsSelected() = 1 Then
                'Highlight Constituent Objects selected. Select only the graph definition objects if not already selected.
                Dim objIndices As Tuple(Of List(Of Integer), List(Of Integer)) = GetObjectIndicesInGraphDefinition()
                'get the pipes and nodes in the graph and add to selection
                For Each pipeIndex In objIndices.Item1
                    ' An index that is out of range or has no object is skipped, and the
                    ' remaining indices in the list are still processed.
                    If pipeIndex >= PipeObj.Count OrElse PipeObj(pipeIndex) Is Nothing Then Continue For
                    If Not FORMWorkspace.DiagramWS.Selection.Contains(PipeObj(pipeIndex).GoPipe) Then FORMWorkspace.DiagramWS.Selection.Add(PipeObj(pipeIndex).GoPipe)
                    PipeObj(pipeIndex).Selected = True
                    ' Only pipes that were movable are recorded before being frozen, so
                    ' OnLostSelection restores movability for those alone and an already immovable
                    ' pipe stays immovable. A repeated index is recorded once, because on its
                    ' second pass Movable is already False.
                    If PipeObj(pipeIndex).GoPipe.Movable Then UnlockPipes.Add(pipeIndex)
                    PipeObj(pipeIndex).GoPipe.Movable = False
                Next
                For Each jctIndex In objIndices.Item2
                    ' Junctions go through the same steps as pipes: skip, select, record and
                    ' freeze.
                    If jctIndex >= JctObj.Count OrElse JctObj(jctIndex) Is Nothing Then Continue For
                    If Not FORMWorkspace.DiagramWS.Selection.Contains(JctObj(jctIndex).GoJunction) Then FORMWorkspace.DiagramWS.Selection.Add(JctObj(jctIndex).GoJunction)
                    JctObj(jctIndex).Selected = True
                    If JctObj(jctIndex).GoJunction.Movable Then UnlockJcts.Add(jctIndex)
                    JctObj(jctIndex).GoJunction.Movable = False
                Next
                FORMWorkspace.DiagramWS.Invalidate()
            ElseIf NumGraphAnnotationsSelected() > 1 Then
                'Selecting more than one GA. Deselect the other objects.
                DeselectAllNonGraphAnnotations()
            End If
            ' This runs for any selection that got past the early return, whether or not
            ' constituents were highlighted.
            If ComponentData.OutputData.IsThereOutput And GraphUIDefinition IsNot Nothing Then FORMGraphData.GraphParamsLoad(GraphUIDefinition.GetProperties) 'since the parameters can persist across GAs, their values may differ between graphs
            ' The chart is raised first, then the icon, then the button, which leaves the button
            ' on top.
            Chart.BringToFront()
            UndefinedIcon.BringToFront()
            Button.BringToFront()
            GraphAnnotationData.Selected = True
            SetSelectedArrays()
            UpdateStaticEditMenus()
        End Sub

        Public Overrides Sub OnLostSelection(ByVal sel As GoSelection)
            ' After the base handling, movability is restored for the pipes and junctions that
            ' OnGotSelection froze, skipping indices that are now out of range or empty.
            MyBase.OnLostSelection(sel)

            For Each pipeIndex In UnlockPipes
                If pipeIndex < PipeObj.Count AndAlso PipeObj(pipeIndex) IsNot Nothing Then PipeObj(pipeIndex).GoPipe.Movable = True
            Next
            For Each jctIndex In UnlockJcts
                If jctIndex < JctObj.Count AndAlso JctObj(jctIndex) IsNot Nothing Then JctObj(jctIndex).GoJunction.Movable = True
            Next
            ' The lists are cleared so the next selection starts a fresh record.
            UnlockPipes.Clear()
            UnlockJcts.Clear()
        End Sub

        ''' <summary>
        ''' Gets the indices of the Pipes, Nodes and Junctions within a Graph Annotation
        ''' </summary>
        Friend Function GetObjectIndicesInGraphDefinition() As Tuple(Of List(Of Integer), List(Of Integer))
            ' Item1 holds pipe indices and Item2 junction indices; with no graph instruction both
            ' lists are returned empty.
            Dim pipeInstructions As New List(Of Integer)
            Dim nodeInstructions As New List(Of Integer)
            If GraphInstruction Is Nothing Then
                'no graph definition, so the lists stay empty
            ElseIf TypeOf GraphInstruction Is AFTGraphFunctions.AFTGraphInstruction_PumpvSystem Then
                ' A pump-versus-system graph yields junctions only: each tag key other than
                ' 99999999 is converted with JctIndexFromTag, and the pipe list stays empty.
                Dim instruction As AFTGraphFunctions.AFTGraphInstruction_PumpvSystem = CType(GraphInstruction, AFTGraphFunctions.AFTGraphInstruction_PumpvSystem)
                For Each PumpCurveStationTag In instruction.PumpCurveSetByTag.Keys
                    If PumpCurveStationTag = 99999999 Then
                        'this is the performance curve
                        Continue For
                    Else
                        'this key will work whether the system curve key is an int for node name, or string for just the pipes in the system, so PipeIndicesInSystem type (which is evaluated during the instruction generation) is not needed here
                        nodeInstructions.Add(JctIndexFromTag(PumpCurveStationTag))
                    End If
                Next
            Else
                ' Any instruction that is not PumpvSystem is cast to AFTGraphInstruction_Standard,
                ' and CType throws InvalidCastException for any other type.
                Dim instruction As AFTGraphFunctions.AFTGraphInstruction_Standard = CType(GraphInstruction, AFTGraphFunctions.AFTGraphInstruction_Standard)
                If instruction.GraphType = GraphTypeEnum.Profile Then
                    ' Profile graphs append the indices of every group's flow path, so an object
                    ' shared by two groups appears twice in the result.
                    For Each Group In instruction.ProfilePlotFlowPathByGroupName.Keys
                        pipeInstructions.AddRange(instruction.ProfilePlotFlowPathByGroupName(Group).PipeIndices)
                        nodeInstructions.AddRange(instruction.ProfilePlotFlowPathByGroupName(Group).JctIndices)
                    Next
                Else
                    ' Other graph types take the keys of PipeStationsByIndex and a new copy of
                    ' JctIndices, so changing the returned lists does not alter the instruction.
                    pipeInstructions = New List(Of Integer)(instruction.PipeStationsByIndex.Keys)
                    nodeInstructions = New List(Of Integer)(instruction.JctIndices)
                End If
            End If
            Return Tuple.Create(pipeInstructions, nodeInstructions)
        End Function

        Private Shared Function IsCtrlDown() As Boolean
            ' ModifierKeys returns the combined modifier flags, so Ctrl held together with Shift
            ' or Alt gives a different value and returns False.
            Return CInt(Control.ModifierKeys) = Keys.ControlKey Or CInt(Control.ModifierKeys) = Keys.Control
        End Function

        Private Sub SelectJustMe()
            ' DeselectingOtherGAs suppresses OnGotSelection while the selection is changed here
            ' and is cleared before the single explicit OnGotSelection call at the end.
            DeselectingOtherGAs = True
            ' The objects to remove are copied first, because removing them from the Selection
            ' while enumerating it would change the collection being iterated.
            Dim selectionCopy As New List(Of GoObject)
            For Each o As GoObject In FORMWorkspace.DiagramWS.Selection
                If Not o Is Me Then selectionCopy.Add(o)
            Next
            For Each o As GoObject In selectionCopy
                FORMWorkspace.DiagramWS.Selection.Remove(o)
                ' Graph annotations are tested first because they also derive from
                ' AFTView_Annotation; for them the Selected flag is cleared on GraphAnnotationData
                ' rather than on AFTAnnotation.
                If TypeOf (o) Is AFTView_GraphAnnotation Then
                    CType(o, AFTView_GraphAnnotation).GraphAnnotationData.Selected = False
                    CType(o, AFTView_GraphAnnotation).RemoveSelectionHandles(FORMWorkspace.DiagramWS.Selection)
                ElseIf TypeOf (o) Is AFTView_Annotation Then
                    CType(o, AFTView_Annotation).AFTAnnotation.Selected = False
                    CType(o, AFTView_Annotation).RemoveSelectionHandles(FORMWorkspace.DiagramWS.Selection)
                End If
            Next
            ' This annotation is added only if it is absent, so the method works whether or not it
            ' was already selected.
            If Not FORMWorkspace.DiagramWS.Selection.Contains(Me) Then FORMWorkspace.DiagramWS.Selection.Add(Me)
            ShowGraphDefinitionUI()
            DeselectingOtherGAs = False
            Me.OnGotSelection(FORMWorkspace.DiagramWS.Selection)
        End Sub

        Private Sub DeselectAllNonGraphAnnotations()
            ' As in SelectJustMe, objects are collected before removal; only Selection membership
            ' changes, and the removed objects' Selected flags are left unchanged.
            Dim ObjectsToDeselect As New List(Of GoObject)
            For Each FO As GoObject In FORMWorkspace.DiagramWS.Selection
                If Not TypeOf FO Is AFTView_GraphAnnotation Then
                    ObjectsToDeselect.Add(FO)
                End If
            Next
            For Each FO As GoObject In ObjectsToDeselect
                FORMWorkspace.DiagramWS.Selection.Remove(FO)
            Next
        End Sub

        Private Sub ClickSelect()
            ' There are three cases. An empty selection gets this annotation added, a Ctrl-click
            ' toggles it in or out, and a plain click on an unselected annotation makes it the
            ' only selection; a plain click on an annotation that is already selected changes
            ' nothing.
            If NumGraphAnnotationsSelected() = 0 AndAlso SelectedObjs.NumTotalSelected() = 0 Then
                'No graph annotations selected and nothing else is selected. Script line will select this GA
                ManuallySelecting = True
                ' ManuallySelecting is held around the Add, and OnGotSelection then runs once,
                ' explicitly, after the graph UI is shown.
                FORMWorkspace.DiagramWS.Selection.Add(Me)
                GraphAnnotationData.Selected = True
                ManuallySelecting = False
                ShowGraphDefinitionUI()
                Me.OnGotSelection(FORMWorkspace.DiagramWS.Selection)
            ElseIf IsCtrlDown() Then
                If FORMWorkspace.DiagramWS.Selection.Contains(Me) Then
                    ' Removing the annotation here clears only its Selected flag; the graph UI is
                    ' left as it is.
                    FORMWorkspace.DiagramWS.Selection.Remove(Me)
                    GraphAnnotationData.Selected = False
                Else
                    ManuallySelecting = True
                    'Another GA is selected already and this GA is not. Script line will add this GA to the selection
                    FORMWorkspace.DiagramWS.Selection.Add(Me)
                    GraphAnnotationData.Selected = True
                    ManuallySelecting = False
                    ShowGraphDefinitionUI()
                    Me.OnGotSelection(FORMWorkspace.DiagramWS.Selection)
                End If
            ElseIf Not FORMWorkspace.DiagramWS.Selection.Contains(Me) Then
                'One graph annotation is selected and this GA is not. Script line will deselect the others and select this GA.
                SelectJustMe()
            End If
        End Sub

    End Class
End Module
