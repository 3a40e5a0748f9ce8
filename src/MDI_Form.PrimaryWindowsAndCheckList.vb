' Brings one primary window (Workspace, Model Data, Output, Graph Results, Visual Report or
' Sizing) to the front of the MDI form, keeps the menus, title bar, status bar and graph-input
' options matched to it, and works out whether the model is ready to run. WindowPrimary is the
' main path. It records the new window in PrimaryWindowActive, clears every window toggle, presses
' the pair for the chosen window and then hands over to PrimaryWindowTools.ChangeMenus.
' UpdateCheckList derives ModelReady from mvarCheckList. OnlyObjectsIncomplete reads ModelReady,
' so it gives a current answer only after UpdateCheckList has run. Option Compare Text makes every
' string = and Select Case comparison in this file case-insensitive.
Option Compare Text
#Region "Imports"
Imports DevExpress
Imports DevExpress.XtraBars
Imports System

#End Region

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

    'Status Bar Messages



    Friend Sub SetActiveForm(Frm As System.Windows.Forms.Form)
        ' Forms are matched by their Name string, which is compared case-insensitively here. Each
        ' known form maps to a fixed dock panel in the tabbed view, and a form that matches none
        ' of the cases is silently ignored.
        Select Case Frm.Name
            Case FORMWorkspace.Name
                DockLayer.TabbedView1.ActivateDocument(DockLayer.DockPanel1)
            Case FORMInput.Name
                DockLayer.TabbedView1.ActivateDocument(DockLayer.DockPanel2)
            Case FORMOutput.Name
                DockLayer.TabbedView1.ActivateDocument(DockLayer.DockPanel3)
            Case FormGraphTabber.Name
                DockLayer.TabbedView1.ActivateDocument(DockLayer.DockPanel4)
            Case FORMVisual.Name
                DockLayer.TabbedView1.ActivateDocument(DockLayer.DockPanel5)
            Case FORMSizingPanel.Name
                DockLayer.TabbedView1.ActivateDocument(DockLayer.DockPanel6)
        End Select
    End Sub

    ''' <summary>
    ''' The whole body sits in a Try with an empty Catch. If any step throws, the remaining steps
    ''' are skipped without notice, which can leave toggles, title or status bar half updated.
    ''' </summary>
    Private Sub WindowPrimary(wndw As PrimaryWindowEnum)
        Try
            'Change the focus to the appropriate window: Workspace, Input, Output, Graph, VisualReport.

            PrimaryWindowActive = wndw
            Dim ViewMenuOutputShowData As Integer = 1
            Dim ViewMenuInputShowData As Integer = 1
            Select Case wndw
                Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                Case PrimaryWindowEnum.OUTPUT_WINDOW
                Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                Case PrimaryWindowEnum.WORKSPACE_WINDOW
            End Select

            If PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW Then
                ' Negating CInt of a Boolean gives 1 for True and 0 for False. This captures
                ' whether Show Data was enabled before it is switched off.
                ViewMenuOutputShowData = -CInt(FORMMenus.tb_View_ShowData.Enabled)
                FORMMenus.tb_View_ShowData.Enabled = False
            ElseIf PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
                ViewMenuInputShowData = -CInt(FORMMenus.tb_View_ShowData.Enabled)
                FORMMenus.tb_View_ShowData.Enabled = False
            End If
            ' All ten window toggles are cleared before the Select Case below presses exactly the
            ' two that belong to the chosen window. This keeps a single window shown as active in
            ' both toolbar sets.
            FORMMenus.tb_Window_GraphResults.Pressed = False
            FORMMenus.tb_Window_ModelData.Pressed = False
            FORMMenus.tb_Window_Output.Pressed = False
            FORMMenus.tb_Window_VisualReport.Pressed = False
            FORMMenus.tb_Window_Workspace.Pressed = False
            FORMMenus.tb_ChangeGraphResultsP.Pressed = False
            FORMMenus.tb_ChangeModelDataP.Pressed = False
            FORMMenus.tb_ChangeOutputP.Pressed = False
            FORMMenus.tb_ChangeVisualReportP.Pressed = False
            FORMMenus.tb_ChangeWorkspaceP.Pressed = False

            ' The selection page is hidden by default and shown again only for the Output window.
            ' The status bar reference is blanked so that text from the previous window does not
            ' linger.
            FORMMDIControls.tbSelection.PageVisible = False
            If CurrentStatusBarText IsNot Nothing Then CurrentStatusBarText.Caption = ""

            Select Case wndw

                Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                    FORMMenus.tb_Window_GraphResults.Pressed = True
                    FORMMenus.tb_ChangeGraphResultsP.Pressed = True

                    FORMMDIControls.MdiControlsGraph1.gp1.CustomHeaderButtons(0).Properties.Visible = True
                    FORMGraphData.mnuGenerate.Text = "Generate (Keep Formatting)"
                    FORMGraphData.mnuGenerateReset.Text = "Generate (Default Formatting)"
                    FORMMDI.GraphAnnotationProperties.Visible = False
                    ' The PFA panel and its splitter are hidden unless the PFA tab is the one
                    ' already selected in the graph specs. If that tab is selected, they keep
                    ' their current visibility.
                    If Not FORMGraphData.tab_Specs.SelectedTabPage Is FORMGraphData.tab_PFA Then
                        FORMMDIControls.MdiControlsGraph1.pnlPFA.Visible = False
                        FORMMDIControls.MdiControlsGraph1.Splitter2.Visible = False
                    End If
                    FilterGraphInputOptions(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW)
                    ' The title is built as the app name, then the prerelease tag only when
                    ' IsPrerelease is set, then " - ", the project name and the window label in
                    ' parentheses.
                    Me.Text = AFTAppName & If(IsPrerelease, " " & PrereleaseTag, "") & " - " & ProjectName & " (Graph Results)"
                    PrimaryWindowActive = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                    CurrentStatusBarText = FormGraphTabber.SBR_Text


                Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                    FORMMenus.tb_Window_ModelData.Pressed = True
                    FORMMenus.tb_ChangeModelDataP.Pressed = True

                    FORMInput.RefreshForm()
                    PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW
                    Me.Text = AFTAppName & If(IsPrerelease, " " & PrereleaseTag, "") & " - " & ProjectName & " (Model Data)"
                    CurrentStatusBarText = FORMInput.SBR_Text


                Case PrimaryWindowEnum.OUTPUT_WINDOW
                    FORMMenus.tb_Window_Output.Pressed = True
                    FORMMenus.tb_ChangeOutputP.Pressed = True

                    ' The output form is fully rebuilt only when its document is not already among
                    ' the shown primary windows. Otherwise only a repaint is done, which avoids a
                    ' costly reload when the user returns to an open tab.
                    If Not FORMMDI.DockLayer.ShownPrimaryWindows.Contains(FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW)) Then
                        FORMOutput.RefreshForm()
                    End If
                    FORMOutput.Refresh()
                    PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW
                    Me.Text = AFTAppName & If(IsPrerelease, " " & PrereleaseTag, "") & " - " & ProjectName & " (Output)"
                    CurrentStatusBarText = FORMOutput.SBR_Text

                    FORMMDIControls.tbSelection.PageVisible = True

                Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                    FORMMenus.tb_Window_VisualReport.Pressed = True
                    FORMMenus.tb_ChangeVisualReportP.Pressed = True

                    PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                    Me.Text = AFTAppName & If(IsPrerelease, " " & PrereleaseTag, "") & " - " & ProjectName & " (Visual Report)"
                    CurrentStatusBarText = FORMVisual.SBR_Text

                Case PrimaryWindowEnum.WORKSPACE_WINDOW
                    FORMMenus.tb_Window_Workspace.Pressed = True
                    FORMMenus.tb_ChangeWorkspaceP.Pressed = True


                    PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW
                    Me.Text = AFTAppName & If(IsPrerelease, " " & PrereleaseTag, "") & " - " & ProjectName & " (Workspace)"
                    CurrentStatusBarText = FORMWorkspace.SBR_Text
                    FORMGraphData.mnuGenerate.Text = "Generate"
                    FORMGraphData.mnuGenerateReset.Text = "Generate in Graph Results"

                    ' The graph definition UI is opened for the last graph annotation in the
                    ' Workspace selection, and other selected object types are skipped. For
                    ' example, with a pipe, annotation A and annotation B selected, the list holds
                    ' A and B, Count - 1 = 1, and B's UI is shown. With no annotation selected,
                    ' nothing is shown.
                    Dim MyGoAnnotations As New List(Of Graphics.AFTView_GraphAnnotation)
                    Dim MyGoCollectionEnumerator As Northwoods.Go.GoCollectionEnumerator = FORMWorkspace.DiagramWS.Selection.GetEnumerator
                    Do While MyGoCollectionEnumerator.MoveNext
                        Dim MyGoObject As Northwoods.Go.GoObject = MyGoCollectionEnumerator.Current
                        If TypeOf MyGoObject Is Graphics.AFTView_GraphAnnotation Then
                            MyGoAnnotations.Add(MyGoObject)

                        End If

                    Loop
                    If MyGoAnnotations.Count > 0 Then
                        MyGoAnnotations(MyGoAnnotations.Count - 1).ShowGraphDefinitionUI()
                    End If
                    FilterGraphInputOptions(PrimaryWindowEnum.WORKSPACE_WINDOW)


                Case PrimaryWindowEnum.SIZING_WINDOW
                    PrimaryWindowActive = PrimaryWindowEnum.SIZING_WINDOW
                    Me.Text = AFTAppName & If(IsPrerelease, " " & PrereleaseTag, "") & " - " & ProjectName & " (Sizing)"

            End Select
            ' When Output was chosen, ViewMenuInputShowData keeps its starting value of 1. When
            ' Output was not chosen, ViewMenuOutputShowData keeps its starting value of 1. In
            ' either case one of the first two branches is taken.
            If ViewMenuOutputShowData > 0 Then
                'Do nothing.
            ElseIf ViewMenuInputShowData > 0 Then
                'Do nothing.
            Else
                FORMMenus.tb_View_ShowData.Enabled = If(ViewMenuOutputShowData <> 0, ViewMenuOutputShowData, ViewMenuInputShowData)
            End If
            UpdateStatusBarObjectInfo(False, False)
            ' The enum is passed as its integer value so the menu layout is chosen for the window
            ' now recorded as active.
            PrimaryWindowTools.ChangeMenus(CInt(PrimaryWindowActive))
            If wndw = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
                ' All three tests use And rather than AndAlso, so each is evaluated. The Visual
                ' Report view is called with False only when the current image has no parameters,
                ' its control is not opened, and it is not image 2 with animation running.
                If Not Graphics.VisualOutput.NumTotalParams(Graphics.VisualOutput.CurrentVRImage) >= 1 _
                    And Not Graphics.VisualOutput.VRCtrlOpened(Graphics.VisualOutput.CurrentVRImage) _
                    And Not (Graphics.VisualOutput.CurrentVRImage = 2 And Graphics.VisualOutput.AnimateOn) Then
                    MNU_ViewVisualReport(False)
                End If
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the window context to each parameter tree on the graph data form and then adjusts
    ''' the profile animation options to match.
    ''' </summary>
    Friend Sub FilterGraphInputOptions( _
         Context As PrimaryWindowEnum)
        With FORMGraphData
            .tvw_ProfileParameters.FilterGraphInputOptions(Context)
            .tvw_TransientPipeParameters.FilterGraphInputOptions(Context)
            .tvw_TransientJunctionParameters.FilterGraphInputOptions(Context)
            .tvw_XTSParameters.FilterGraphInputOptions(Context)
            .tvw_XTSParameters.FilterGraphInputOptions(Context)
            ' In the Workspace (graph annotation) context, animation is forced to None, both
            ' animate options are disabled, a tooltip explains why and the PFA tab is hidden.
            If Context = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                .opt_ProfileAnimateNone.Checked = True
                .Opt_ProfileAnimateOutput.Enabled = False
                .Opt_ProfileAnimateSolver.Enabled = False
                .ToolTip1.ShowAlways = True
                TT.SetToolTip(.opt_ProfileAnimateNone, "Animate options are unavailable while using Graph Annotations.")
                .tab_PFA.PageVisible = False
            Else
                ' The PFA tab is shown again only when PFA is enabled and access is set to use.
                ' Otherwise it keeps whatever visibility it already had.
                If (PFAEnabled AndAlso FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUse) Then .tab_PFA.PageVisible = True
                TT.SetToolTip(.opt_ProfileAnimateNone, "")
                ResetGraphAnimationEnableState()
                ' Animate Output is re-enabled only for app number 1, or for app number 6 when XTS
                ' is enabled. For any other app number its enabled state is left unchanged.
                If GetAppNumber() = 1 Or (GetAppNumber() = 6 AndAlso XTSEnabled) Then
                    .Opt_ProfileAnimateOutput.Enabled = True
                End If
            End If
        End With
        Return
    End Sub

    Private Sub ResetGraphAnimationEnableState()


    End Sub

    ''' <summary>
    ''' Returns False when the transient stop time is not after the start time. For example, start
    ''' 10 and stop 10 gives False, while start 0 and stop 5 gives True.
    ''' </summary>
    Private Function CheckTransientControlComplete() As Boolean

        CheckTransientControlComplete = True
        With ComponentData.TransientControl
            If .StopTime <= .StartTime Then
                CheckTransientControlComplete = False

            End If
        End With


    End Function

    Private Sub StatusBarDoubleClick(o As Object, e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor
        ' A running animation is paused rather than stopped, so playback can resume from its
        ' current point.
        If FORMGraph.AnimationMode = AnimationModeEnum.AnimationModePlay Then
            FORMGraph.AnimationMode = AnimationModeEnum.AnimationModePause
        End If
        PrimaryWindowTools.ChangeMenus(PrimaryWindowActive)
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub TIM_AutoSave_Tick(eventSender As System.Object, eventArgs As System.EventArgs) Handles TIM_AutoSave.Tick
        ' The timer always ticks, but the auto-save counter advances only while the auto-save
        ' preference is on.
        If ComponentData.GeneralPref.AutoSave Then
            AutoSaveObj.Increment()
        End If

    End Sub

    Friend Sub UpdateCheckList()
        Dim i As Integer

        ' In EXE mode, errors in the loop below are skipped rather than raised, so an unexpected
        ' failure leaves ModelReady at whatever value it had reached.
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' ModelReady starts True and can only be cleared. Each False checklist entry either clears
        ' it or is excused, depending on its index and the current settings.
        ModelReady = True
        For i = 0 To UBound(mvarCheckList)
            If mvarCheckList(i) = False Then
                Select Case i
                    Case 0 ' Input
                        ModelReady = False
                    ' A False Operating Data entry never blocks readiness.
                    Case 1 'Operating Data
                    Case 2   'Graph Control
                        ModelReady = False

                    Case 3 'Computational Control
                        ModelReady = False
                    Case 4 'Automated Sizing
                        If IsAutomatedSizingUsedAny() = True Then
                            ModelReady = False

                        Else

                        End If
                    Case 5 'XTS Control
                        If AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then ' if analysisTypeSteady, No Alert

                            ModelReady = False
                            ' An incomplete XTS control during an XTS transient analysis ends the
                            ' scan at once, and later entries are not examined.
                            Exit For
                        End If
                    Case 6 'Cost Control
                        ' Cost Control blocks readiness only when no automated sizing is in use
                        ' anywhere. This is the opposite test from Automated Sizing in case 4.
                        If IsAutomatedSizingUsedAny() = False Then
                            ModelReady = False


                        Else

                        End If

                    Case 7 'Steady GSC Control
                        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                            ModelReady = False
                        End If

                End Select
            End If
        Next i
    End Sub
    Friend Sub SetToolComboIndex(ByRef Tool As System.Windows.Forms.ToolStripComboBox, ByRef Index As Integer)

    End Sub

    Friend Function OnlyObjectsIncomplete() As Boolean
        Dim i As Integer

        If ModelReady Then
            OnlyObjectsIncomplete = False
        Else
            OnlyObjectsIncomplete = True
            ' Indexes 0 to 8 are scanned and index 3 is always skipped. The result stays True only
            ' if every other False entry is one that is excused under the current settings. For
            ' example, with ModelReady False and only entries 1 and 3 False, the result is True.
            ' If entry 0 is also False, the result is False.
            For i = 0 To 8
                If Not i = 3 Then
                    If Not mvarCheckList(i) Then
                        ' GSC is excused when it is disabled or not in use, and XTS when it is
                        ' disabled or the analysis is steady. Operating data is always excused,
                        ' and cost is excused when cost calculation is off.
                        If i = 7 And (Not GSCEnabled Or Not FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                        ElseIf i = 5 And (Not XTSEnabled Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Then
                        ElseIf i = 1 Then  'Assume yes
                        ElseIf i = 6 And FORMMDI.costcalcMode = costcalcmodeEnum.costcalcDoNotCalc Then
                        Else
                            OnlyObjectsIncomplete = False
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Function

    Friend Sub SetupAllToolbarCombos()


    End Sub
    Friend Sub MNU_FileExportPDF()
        Printer_Mod.PrintReport(ExportEnum.pdf)
    End Sub
    Friend Sub MNU_ViewUndefined(ByVal CallingForm As System.Windows.Forms.Form)
        Dim i As Integer
        Dim MyString As String
        For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms

        Next frm
        ' There are three outcomes: a warning when the Workspace has no pipes or junctions, an
        ' information message when every object is defined, and otherwise the undefined-objects
        ' panel opened on the Workspace.
        If MaxPipeIndex = 0 And MaxJctIndex = 0 Then
            MyString = "There are no pipe or junction objects on the Workspace."
            ShowMessage(MyString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
        ElseIf AreAllObjDefined() Then
            Me(3) = True
            MyString = "All pipe and junction objects are defined."
            ShowMessage(MyString, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
        Else
            SetActiveForm(FORMWorkspace)

            ' Pending window messages are processed here so that the Workspace activation is
            ' applied before its panel layout is changed below.
            System.Windows.Forms.Application.DoEvents()


            PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW


            Dim MyFORMUndefineObjects As UndefinedObjects_UC = FORMWorkspace.UndefinedObjectsForm1
            FORMWorkspace.Splitter_Undefined.Visible = True
            FORMWorkspace.pnlUndefined.Visible = True
            ' The undefined panel takes a fixed width of 300, and the diagram is filled into the
            ' remaining space and brought to the front so the two do not overlap.
            FORMWorkspace.pnlUndefined.Width = 300
            FORMWorkspace.DiagramWS.Dock = System.Windows.Forms.DockStyle.Fill
            FORMWorkspace.DiagramWS.BringToFront()
            FORMWorkspace.DiagramWS.Refresh()
            ' The list boxes are loaded first because the group heights are set from the loaded
            ' contents.
            MyFORMUndefineObjects.LoadListBoxes()
            MyFORMUndefineObjects.SetStatusGroupHeights()


        End If

    End Sub

End Class
