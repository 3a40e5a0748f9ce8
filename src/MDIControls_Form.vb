''' <summary>
''' Keeps the side panel's top tabs, bottom overview tab and a two-column selection summary grid in
''' step with the rest of the program. Each top-tab change updates the shared dock panel's caption
''' and image and this form's icon. Tab changes, form and tab-strip resizes and load all end in
''' resizeme, which stretches the graph control past its parent's edges. The overview and checklist
''' buttons together decide whether the split container's second panel is collapsed, and
''' ShowMapOrChecklist points the overview map at the diagram of the active primary window.
''' </summary>
Friend Class MDIControls_Form

    ''' <summary>
    ''' Icon last built from the selected top tab's image, kept so it can be disposed when a later
    ''' tab replaces it.
    ''' </summary>
    Private TopTabIcon As Icon = Nothing
    ''' <summary>
    ''' Clone of the selected tab's image now shown on the dock panel, held for the same
    ''' dispose-on-replace reason.
    ''' </summary>
    Private TopTabImage As Bitmap = Nothing


    Private Sub tabTop_Resize(sender As Object, e As EventArgs) Handles tabTop.Resize
        resizeme()
    End Sub

    ''' <summary>
    ''' Runs in separately guarded stages (caption and bookkeeping, then icon and dock image), so an
    ''' exception in one stage still lets the later stages and the final resize run.
    ''' </summary>
    Private Sub tabTop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabTop.SelectedPageChanged
        Try
            If FormGraphGuide Is Nothing Then
                'ok
            Else
                ' The graph guide stays active only while the graph list tab is selected.
                If tabTop.SelectedTabPage Is tbGraphList Then
                    'ok
                Else
                    FormGraphGuide.DeactivateGuide()
                End If
            End If

            FORMMDI.DeactivateHelperForms(True)

            ' With no page selected, the scenario tab is recorded as the last active side tab and
            ' the form text is left as it was.
            If tabTop.SelectedTabPage Is Nothing Then
                FORMMDI.LastActiveSideTab = tbScenario
            Else
                Text = tabTop.SelectedTabPage.Text

                If (tabTop.SelectedTabPage Is tbGraphList) Then

                    FORMMDI.DockLayer.DockPanelScenario.Text = " Graph List Manager"
                    ' Graph data is re-initialised only when its specs tab is not already visible;
                    ' the graph is then repainted either way.
                    If FORMGraphData.tab_Specs.Visible Then
                        'ok
                    Else
                        FORMGraphData.ReInit(True)
                    End If
                    FORMGraph.Invalidate()
                ElseIf (tabTop.SelectedTabPage Is tbScenario) Then
                    FORMMDI.DockLayer.DockPanelScenario.Text = " Scenario Manager"
                ElseIf (tabTop.SelectedTabPage Is tbLayers) Then
                    FORMMDI.DockLayer.DockPanelScenario.Text = "Layer Presets"

                ElseIf tabTop.SelectedTabPage Is tbProperties Then
                    ' Example: tbProperties text "Pipe 3" gives the caption " Properties - Pipe
                    ' 3", while text already beginning with "Properties" is not prefixed again.
                    If FORMMDIControls.tbProperties.Text.StartsWith("Properties") Then
                        FORMMDI.DockLayer.DockPanelScenario.Text = " " & tabTop.SelectedTabPage.Text
                    Else
                        FORMMDI.DockLayer.DockPanelScenario.Text = " Properties - " & FORMMDIControls.tbProperties.Text
                    End If
                Else
                    FORMMDI.DockLayer.DockPanelScenario.Text = " " & tabTop.SelectedTabPage.Text
                End If
                FORMMDI.LastActiveSideTab = tabTop.SelectedTabPage
            End If
            FORMMDI.DockLayer.DockPanelScenario.Invalidate()

        Catch ex As Exception

        End Try
        Try
            If tabTop.SelectedTabPage Is Nothing Then
            ElseIf (tabTop.SelectedTabPage.Image Is Nothing) Then

            Else
                ' Cloning leaves the tab its own bitmap; the clone serves both as the icon source
                ' and as the dock panel image.
                Dim img As Bitmap = tabTop.SelectedTabPage.Image.Clone
                If img Is Nothing Then
                    'ok
                Else
                    ' Each new icon or image is assigned before the old one is disposed, so the
                    ' form and dock panel never point at a disposed object.
                    Dim newIcon As Icon = IconFromBitmap(img)
                    Me.Icon = newIcon
                    If TopTabIcon IsNot Nothing Then TopTabIcon.Dispose()
                    TopTabIcon = newIcon
                    FORMMDI.DockLayer.DockPanelScenario.Appearance.Image = img
                    If TopTabImage IsNot Nothing Then TopTabImage.Dispose()
                    TopTabImage = img
                    FORMMDI.DockLayer.DockPanelScenario.Appearance.Options.UseImage = True
                End If
            End If
        Catch ex As Exception

        End Try
        Try

        Catch ex As Exception

        End Try
        resizeme()
    End Sub

   

    ''' <summary>
    ''' The checklist page and split container take the lighter MDI colour; everything else follows
    ''' this form's back colour.
    ''' </summary>
    Private Sub MDIControls_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged
        Me.Label1.BackColor = Me.BackColor
        tabTop.BackColor = Me.BackColor
        tabBottom.BackColor = Me.BackColor
        tbChecklist.BackColor = FORMMDI.MDIBackColorLight

        tabTop.BackColor = Me.BackColor
        tbOverview.BackColor = Me.BackColor
        tbProperties.BackColor = Me.BackColor
        tbLayers.BackColor = Me.BackColor
        tbScenario.BackColor = Me.BackColor
        tabTop.BackColor = Me.BackColor
        SplitContainer1.BackColor = FORMMDI.MDIBackColorLight


        ' Item(0) throws if a docked panel has no child control; the catch lets the remaining
        ' recolouring go on.
        Try

            MdiControlsGraph1.DockPanel1.Controls.Item(0).BackColor = Me.BackColor
            MdiControlsGraph1.Dockpanel2.Controls.Item(0).BackColor = Me.BackColor
            MdiControlsGraph1.dockpanel3.Controls.Item(0).BackColor = Me.BackColor
        Catch ex As Exception

        End Try

        'CF 122707 - Changed certain items to be consistent with the Overview color mode
        FormOverview.BackColor = Me.BackColor

        MdiControlsGraph1.BackColor = Me.BackColor


        SetFormStyles(FormOverview, 0)
    End Sub
    ''' <summary>
    ''' Set on the first overview display so that ZoomToFit runs only once for this form.
    ''' </summary>
    Dim OverViewShown As Boolean = False
    Private Sub MDIControls_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The second panel starts hidden; ShowMapOrChecklist reopens it when the overview is
        ' switched on.
        SplitContainer1.Panel2Collapsed = True

        SetFonts(Me)



        resizeme()

        Dim bm As Bitmap = My.Resources.aft16_chartcontrol
        ' White pixels become transparent so the chart icon blends with the tab.
        bm.MakeTransparent(Color.White)
        tbGraphList.Image = bm

        Dim bm1 As Bitmap = My.Resources.aft16_time
        tbTransientObject.Image = bm1

        ' The initial icon comes from the scenario tab image; if that image is missing, Clone
        ' throws and the default icon stays.
        Try
            Dim img As Bitmap = tbScenario.Image.Clone
            Me.Icon = IconFromBitmap(img)
        Catch ex As Exception

        End Try

        ' The checklist page is hidden, and its button opens the setup menus instead (see
        ' rbCheckList_ItemClick).
        rbCheckList.Caption = "Analysis Setup..."
        tbChecklist.PageVisible = False
        SetUpSelectionGrid()

    End Sub

    Private Sub MDIControls_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resizeme()
    End Sub

    ''' <summary>
    ''' Makes the graph control 2 pixels wider and 6 taller than its parent at (-1,-1), pushing its
    ''' border out of view; e.g. a 300x400 parent gives 302x406. Does nothing until the control is
    ''' parented.
    ''' </summary>
    Sub resizeme()
        If MdiControlsGraph1.Parent Is Nothing Then Exit Sub


        MdiControlsGraph1.Size = New Size(MdiControlsGraph1.Parent.Width + 2, MdiControlsGraph1.Parent.Height + 6)
        MdiControlsGraph1.Top = -1
        MdiControlsGraph1.Left = -1

    End Sub


    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Focus goes back to the top tab strip after the splitter is dragged.
        tabTop.Focus()
        If tabTop.SelectedTabPage Is tbGraphList Then
            'The control was getting partially white on the bottom when it was undocked
            tabTop.SelectedTabPage = tbScenario
            tabTop.SelectedTabPage = tbGraphList
        End If
    End Sub

    Private Sub tbChecklist_Resize(sender As Object, e As EventArgs) Handles tbChecklist.Resize
        ' Same overhang as resizeme: the group box reaches one pixel past each side of the
        ' checklist page.
        GroupControl1.Top = -1
        GroupControl1.Left = -1
        GroupControl1.Width = tbChecklist.Width + 2
        GroupControl1.Height = tbChecklist.Height + 2
    End Sub

    Private Sub tbTransientObject_VisibleChanged(sender As Object, e As EventArgs) Handles tbTransientObject.VisibleChanged
        ' Keeps the transient page hidden whenever something makes it visible.
        If tbTransientObject.PageVisible Then
            tbTransientObject.PageVisible = False
        End If
    End Sub

    Private Sub tbPipeAnimation_VisibleChanged(sender As Object, e As EventArgs) _
        Handles tbPipeAnimation.VisibleChanged
        ' The animation bar on the visual form follows the visibility of the pipe animation page.
        FORMVisual.barAnimate.Visible = tbPipeAnimation.PageVisible
    End Sub

    Private Sub rbOverview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles rbOverview.DownChanged
        ' Runs on every change of the button's down state, not only on clicks.
        ShowMapOrChecklist()
        If rbOverview.Down Then
            tabBottom.SelectedTabPage = tbOverview
        End If

    End Sub

    Friend Sub tb_View_ShowMap_Click()
        ' Flips the overview button, then calls its handler directly with no event args.
        rbOverview.Down = Not rbOverview.Down
        rbOverview_ItemClick(rbOverview, Nothing)
    End Sub


    Private Sub rbCheckList_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles rbCheckList.DownChanged

        ' Acts as a one-shot button: it opens either the undefined-items view or analysis setup,
        ' pops back up, then refreshes menus for the active primary window.
        If rbCheckList.Down Then

            If FORMMDI.ModelDefinedOtherThanPipesJcts Then
                FORMMDI.MNU_ViewUndefined(FORMMDI)
            Else
                FORMMDI.MNU_Analysis_AnalysisSetup()
            End If
            rbCheckList.Down = False

            ChangeMenus(FORMMDI.PrimaryWindowActive)
        End If
    End Sub


    Sub ShowMapOrChecklist()

        If rbOverview.Down Then
            tbOverview.PageVisible = True
            SplitContainer1.Panel2Collapsed = False
            If OverViewShown Then
                'ok
            Else
                FormOverview.ZoomToFit()
                OverViewShown = True
            End If

        Else
            tbOverview.PageVisible = False

            ' The second panel collapses only when neither the overview nor the checklist button
            ' is down.
            If Not rbCheckList.Down Then SplitContainer1.Panel2Collapsed = True
        End If

        If tabTop.SelectedTabPage Is tbGraphList Then
            'The control was getting partially white on the bottom when it was undocked
            tabTop.SelectedTabPage = tbScenario
            tabTop.SelectedTabPage = tbGraphList
        End If

        ' Any primary window other than the visual report falls back to the workspace diagram.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
            FormOverview.DiagramMap.Observed = FORMVisual.DiagramVR
            FormOverview.Text = "Visual Report Overview"
        Else
            FormOverview.DiagramMap.Observed = FORMWorkspace.DiagramWS
            FormOverview.Text = "Workspace Overview"

        End If

    End Sub

    Private Sub rbModuleSelect_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbModuleSelect.ItemClick
        ' The module menu opens at the current mouse position.
        FORMMDI.MNU_OptionsModules(Cursor.Position)
    End Sub

    ''' <summary>
    ''' Fills rows 0-6 of column 1 in the same order as the labels written by SetUpSelectionGrid;
    ''' values arrive as already formatted strings.
    ''' </summary>
    Friend Sub LoadSelectionData(gridName As String, count As String, countNumeric As String, max As String, min As String, sum As String, mean As String)
        GRD_Selection(0, 1) = gridName
        GRD_Selection(1, 1) = count
        GRD_Selection(2, 1) = countNumeric
        GRD_Selection(3, 1) = max
        GRD_Selection(4, 1) = min
        GRD_Selection(5, 1) = sum
        GRD_Selection(6, 1) = mean
        ' Clears any cell selection, then forces an immediate repaint.
        GRD_Selection.Select(-1, -1)
        GRD_Selection.Invalidate()
        GRD_Selection.Update()
    End Sub

    ''' <summary>
    ''' Column 0 holds fixed labels and column 1 holds placeholders ("None" and dashes) until
    ''' LoadSelectionData supplies real values.
    ''' </summary>
    Private Sub SetUpSelectionGrid()

        GRD_Selection.Styles.Normal.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        GRD_Selection.Select(-1, -1)
        GRD_Selection.Item(0, 0) = "Grid"
        GRD_Selection.Item(1, 0) = "Count"
        GRD_Selection.Item(2, 0) = "Numeric Count"
        GRD_Selection.Item(3, 0) = "Max"
        GRD_Selection.Item(4, 0) = "Min"
        GRD_Selection.Item(5, 0) = "Sum"
        GRD_Selection.Item(6, 0) = "Mean"

        GRD_Selection.Item(0, 1) = "None"
        GRD_Selection.Item(1, 1) = "-"
        GRD_Selection.Item(2, 1) = "-"
        GRD_Selection.Item(3, 1) = "-"
        GRD_Selection.Item(4, 1) = "-"
        GRD_Selection.Item(5, 1) = "-"
        GRD_Selection.Item(6, 1) = "-"

    End Sub

End Class
