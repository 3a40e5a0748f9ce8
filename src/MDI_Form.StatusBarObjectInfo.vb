' Keeps the properties panel, the workspace status bar and several dependent views in step with
' the diagram selection and the model's contents. UpdateStatusBarObjectInfo counts the selected
' pipes, junctions and annotations, then loads the properties panel for a single object or for
' several annotations, or clears it. It then sets the pipe and junction counts and tooltips in the
' status bar, refreshes annotation anchors and z-order, and reloads the sizing panel and layers
' when the model's counts have changed. It relies on shared fields that persist between calls:
' LastCaption and the PrevMax* counters. The ResizeImage pair fits tab icons into 16x16, and the
' remaining menu handlers rotate the selection, open modal dialogs, or re-sync the analysis toggle
' buttons with their mode fields.
Option Compare Text

Imports DevExpress.Utils
Imports DevExpress.XtraBars

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ForceRefresh reloads the properties panel even when the selected object's name equals
    ''' LastCaption. PreventLayerAddRemoveUpdate skips only the LayerAddOrRemoveItems call when the
    ''' model counts have changed; the rest of the refresh still runs.
    ''' </summary>
    Friend Sub UpdateStatusBarObjectInfo _
        (Optional ByVal ForceRefresh As Boolean = False,
         Optional ByVal PreventLayerAddRemoveUpdate As Boolean = False)
        Dim DocHead As String
        Dim ObjectDataSet As System.Data.DataSet
        Dim DisplayJunctionImage As Bitmap
        DocHead &= "<body  style=""font-family: 'Verdana'; overflow:auto; font-size: x-small; border-style: outset; border-width: 1px; width: 100%; padding: 0px; margin: 4px"">"
        Dim docFoot As String = "</body></html>"
        Dim NumDisplayedPipes As Integer
        Dim NumDisplayedJunctions As Integer
        Dim i As Integer
        Dim NumSelectedJunctions As Integer
        Dim NumSelectedPipes As Integer
        Dim NumSelectedControls As Integer

        NumSelectedControls = 0
        NumSelectedPipes = 0
        NumSelectedJunctions = 0
        DisplayJunctionImage = Nothing
        Dim TypeHashtable As New Hashtable

        Dim GoObjCast As Northwoods.Go.GoObject
        Dim SelectedItemEnum As Northwoods.Go.GoCollectionEnumerator
        ' The enumerator is advanced by hand, once per pass of the counted loop below, so each
        ' MoveNext lines up with one item of Selection.
        SelectedItemEnum = FORMWorkspace.DiagramWS.Selection.GetEnumerator
        Dim o As Integer

        Dim AnnotationList As New List(Of Annotation)

        ' Items of any other type are neither counted nor stored. When several items are
        ' recognized, GoObjCast ends up holding the last one, which matters only in the
        ' single-item branch.
        For o = 0 To FORMWorkspace.DiagramWS.Selection.Count - 1 'Loop thru all selected objects
            SelectedItemEnum.MoveNext()

            If TypeOf SelectedItemEnum.Current Is AFTView_Pipe Then
                NumSelectedPipes += 1
                GoObjCast = SelectedItemEnum.Current

            ElseIf TypeOf SelectedItemEnum.Current Is AFTView_Junction Then   'Add 12/5/14 to handle junction bubbles
                NumSelectedJunctions += 1
                GoObjCast = SelectedItemEnum.Current


            ElseIf TypeOf SelectedItemEnum.Current Is AFTDiagramImage Then   'Special case when junction bubble is selected and moved - BOTH tank and bubble are selected
                ' A diagram image adds to the junction count like a junction itself, so selecting
                ' a junction together with its image gives a count of two and leads to the
                ' cleared-panel branch.
                NumSelectedJunctions += 1
                GoObjCast = SelectedItemEnum.Current

            ElseIf TypeOf SelectedItemEnum.Current Is AFTView_Annotation _
                  And Not TypeOf SelectedItemEnum.Current Is Graphics.AFTView_GraphAnnotation Then
                ' Graph annotations are excluded by the condition above, so only plain annotations
                ' are counted and their AFTAnnotation objects are gathered for the properties
                ' panel.
                NumSelectedControls += 1
                AnnotationList.Add(DirectCast(SelectedItemEnum.Current, AFTView_Annotation).AFTAnnotation)
                GoObjCast = SelectedItemEnum.Current
            End If 'item goobj is pipe/tank/control(ann)
        Next o

        'BEGIN check for single object selection to show properties form
        If NumSelectedPipes + NumSelectedJunctions + NumSelectedControls = 1 And Not GoObjCast Is Nothing Then
            ' Reached when exactly one recognized item is selected, for example one pipe with no
            ' junctions or annotations, giving 1 + 0 + 0 = 1.
            Dim DisplayString As String = ""
            Dim DisplayName As String = ""
            ' Any exception while reading the object is swallowed, leaving DisplayName at "" and
            ' the image and data set unset, so the code below still runs with empty values.
            Try
                If TypeOf GoObjCast Is AFTView_Pipe Then
                    ObjectDataSet = ObjectData(DirectCast(GoObjCast, AFTView_Pipe).AFTPipe, PopUpConstants.popupAllData, True)
                    DisplayName = DirectCast(GoObjCast, AFTView_Pipe).AFTPipe.NumberAndName(True, 1, False)
                    DisplayString = DirectCast(GoObjCast, AFTView_Pipe).AFTLabel.Text
                    DisplayJunctionImage = FORMWorkspace.ToolboxPipe.Image
                ElseIf TypeOf GoObjCast Is AFTDiagramImage Then
                    ' A diagram image is resolved through its Parent to the owning junction, so
                    ' selecting the image shows the same data, name and icon as selecting the
                    ' junction.
                    ObjectDataSet = ObjectData(DirectCast(DirectCast(GoObjCast, AFTDiagramImage).Parent, AFTView_Junction).AFTJunction,
                                                      PopUpConstants.popupAllData, True)
                    DisplayName = DirectCast(DirectCast(GoObjCast, AFTDiagramImage).Parent, AFTView_Junction).AFTJunction.NumberAndName(True, 1, False)
                    DisplayString = DirectCast(DirectCast(GoObjCast, AFTDiagramImage).Parent, AFTView_Junction).AFTLabel.Text
                    DisplayJunctionImage = DirectCast(DirectCast(GoObjCast, AFTDiagramImage).Parent, AFTView_Junction).Image.Image
                ElseIf TypeOf GoObjCast Is AFTView_Junction Then
                    ObjectDataSet = ObjectData(DirectCast(GoObjCast, AFTView_Junction).AFTJunction, PopUpConstants.popupAllData, True)
                    DisplayName = DirectCast(GoObjCast, AFTView_Junction).AFTJunction.NumberAndName(True, 1, False)
                    DisplayString = DirectCast(GoObjCast, AFTView_Junction).AFTLabel.Text
                    DisplayJunctionImage = DirectCast(GoObjCast, AFTView_Junction).Image.Image
                ElseIf TypeOf GoObjCast Is AFTView_Annotation Or TypeOf GoObjCast Is Graphics.AFTView_GraphAnnotation Then
                    ' An annotation gets only a display name; its properties come from
                    ' AnnotationList rather than from ObjectDataSet.
                    DisplayName = "Annotation " & DirectCast(GoObjCast, AFTView_Annotation).AFTAnnotation.ID
                End If
            Catch ex As Exception

            End Try

            Try
                ' The icon is letterboxed to 16x16 so it fits the properties tab image.
                If DisplayJunctionImage IsNot Nothing Then DisplayJunctionImage = ResizeImage(DisplayJunctionImage, 16, 16)
                ' Option Compare Text makes this comparison case-insensitive, so names that differ
                ' only in case are treated as the same object and the reload is skipped.
                If DisplayName = LastCaption And Not ForceRefresh Then
                    'do nothing, prevent rewrite

                Else
                    ' Annotations are loaded from the collected list, while pipes and junctions
                    ' use the name and data set built above.
                    If TypeOf GoObjCast Is AFTView_Annotation OrElse NumSelectedControls > 0 Then
                        FORMMDI.WrkspaceObjProps1.LoadData(AnnotationList.ToArray)
                    Else
                        FORMMDI.WrkspaceObjProps1.LoadData(DisplayName, ObjectDataSet)
                    End If

                    Dim NewCaption As String = ""
                    ' The caption is cut at the first "(", for example "Annotation (multiple)"
                    ' becomes "Annotation ".
                    If DisplayName.Contains("(") Then
                        NewCaption = DisplayName.Substring(0, DisplayName.IndexOf("("))
                    Else
                        NewCaption = DisplayName
                    End If
                    FORMMDIControls.tbProperties.Text = NewCaption
                    ' The form's own caption follows the tab text only while the properties tab is
                    ' the selected top page.
                    If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDIControls.Text = NewCaption

                    If DisplayJunctionImage Is Nothing Then
                        FORMMDIControls.tbProperties.Image = My.Resources.aft16_text_columns
                    Else
                        FORMMDIControls.tbProperties.Image = DisplayJunctionImage
                    End If

                    ' LastCaption stores the full DisplayName, not the trimmed caption, so the
                    ' comparison above is made against untrimmed names.
                    LastCaption = (DisplayName)

                End If

                If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDI.DockLayer.DockPanelScenario.Text = _
                "Properties - " & FORMMDIControls.tbProperties.Text
            Catch ex As Exception

            End Try


        ElseIf (NumSelectedPipes + NumSelectedJunctions) = 0 And NumSelectedControls > 0 And Not GoObjCast Is Nothing Then

            ' Reached only when no pipes or junctions and more than one annotation are selected,
            ' because a single annotation is handled by the branch above. There is no LastCaption
            ' check here, so the panel reloads on every call.
            Dim DisplayString As String = ""
            Dim DisplayName As String = ""
            DisplayName = "Annotation (multiple)"
            If DisplayJunctionImage IsNot Nothing Then DisplayJunctionImage = ResizeImage(DisplayJunctionImage, 16, 16)

            FORMMDI.WrkspaceObjProps1.LoadData(AnnotationList.ToArray)

            Dim NewCaption As String = ""
            If DisplayName.Contains("(") Then
                NewCaption = DisplayName.Substring(0, DisplayName.IndexOf("("))
            Else
                NewCaption = DisplayName
            End If
            FORMMDIControls.tbProperties.Text = NewCaption
            If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDIControls.Text = NewCaption

            If DisplayJunctionImage Is Nothing Then
                FORMMDIControls.tbProperties.Image = My.Resources.aft16_text_columns
            Else
                FORMMDIControls.tbProperties.Image = DisplayJunctionImage
            End If

            LastCaption = (DisplayName)

            If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDI.DockLayer.DockPanelScenario.Text = _
           "Properties - " & FORMMDIControls.tbProperties.Text


        ElseIf NumSelectedPipes + NumSelectedJunctions + NumSelectedControls = 0 Then
            'nothing selected, clear properties
            If LastCaption = "Properties" Then 'do nothing, already "Undefined object"
            Else
                ' Skipped when LastCaption is already "Properties", so repeated calls with an
                ' empty selection do not hide the panel again.
                FORMMDI.WrkspaceObjProps1.HideData()
                FORMMDIControls.tbProperties.Text = "Properties"
                If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDIControls.Text = "Properties"
                FORMMDIControls.tbProperties.Image = My.Resources.aft16_text_columns
                LastCaption = ("Properties")
            End If
            If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDI.DockLayer.DockPanelScenario.Text = "Properties"
        Else 'many objects selected, clear properties
            If LastCaption = "Properties" Then 'do nothing, already "Undefined object"
            Else
                ' Any other mix, such as two pipes or a pipe plus an annotation, clears the panel
                ' exactly as an empty selection does.
                FORMMDI.WrkspaceObjProps1.HideData()
                FORMMDIControls.tbProperties.Text = "Properties"
                If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDIControls.Text = "Properties"
                FORMMDIControls.tbProperties.Image = My.Resources.aft16_text_columns
                LastCaption = ("Properties")
            End If
            If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbProperties Then FORMMDI.DockLayer.DockPanelScenario.Text = "Properties"
        End If

        'END check for single object selection to show properties form

        Select Case PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                ' An annotation-only selection counts as nothing selected here, so the status bar
                ' shows model totals from MaxPipeIndex and MaxJctIndex.
                If NumSelectedPipes + NumSelectedJunctions = 0 Then
                    'nothing selected
                    NumDisplayedPipes = MaxPipeIndex
                    NumDisplayedJunctions = MaxJctIndex
                    FORMWorkspace.SB_JunctionInfo.ImageOptions.Image = My.Resources.aft16_jctnotSelect
                    FORMWorkspace.SB_PipeInfo.ImageOptions.Image = My.Resources.aft16_PipeNotSelect

                Else
                    NumDisplayedPipes = NumSelectedPipes
                    NumDisplayedJunctions = NumSelectedJunctions
                    FORMWorkspace.SB_JunctionInfo.ImageOptions.Image = My.Resources.aft16_jctSelect
                    FORMWorkspace.SB_PipeInfo.ImageOptions.Image = My.Resources.aft16_PipeSelect
                End If

            Case Else 'no workspace selection information, use actual values
                NumDisplayedPipes = MaxPipeIndex
                NumDisplayedJunctions = MaxJctIndex
                FORMWorkspace.SB_JunctionInfo.ImageOptions.Image = My.Resources.aft16_jctnotSelect
                FORMWorkspace.SB_PipeInfo.ImageOptions.Image = My.Resources.aft16_PipeNotSelect
        End Select

        'The workspace/diagram view statusbar (bar at the bottom of workspace viewing window)
        Dim PipeInfoString As String = ""
        Dim JctInfoString As String = ""

        ' Uses the same condition as the count choice above, so the tooltip wording always matches
        ' which numbers are shown.
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW And NumSelectedPipes + NumSelectedJunctions > 0 Then
            PipeInfoString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Selected Pipes on Workspace", "", "", "", "", "", "") & " = " & ToSTR(NumDisplayedPipes)
            JctInfoString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Selected Junctions on Workspace", "", "", "", "", "", "") & " = " & ToSTR(NumDisplayedJunctions)
        Else
            PipeInfoString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipes in Model", "", "", "", "", "", "") & " = " & ToSTR(NumDisplayedPipes)
            JctInfoString = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junctions in Model", "", "", "", "", "", "") & " = " & ToSTR(NumDisplayedJunctions)
        End If

        ' A new SuperToolTip is created on each call, so items do not pile up across calls.
        FORMWorkspace.SB_PipeInfo.SuperTip = New DevExpress.Utils.SuperToolTip
        FORMWorkspace.SB_PipeInfo.SuperTip.Items.Add(PipeInfoString)
        FORMWorkspace.SB_JunctionInfo.SuperTip = New DevExpress.Utils.SuperToolTip
        FORMWorkspace.SB_JunctionInfo.SuperTip.Items.Add(JctInfoString)

        FORMWorkspace.SB_PipeInfo.Caption = ToSTR(NumDisplayedPipes) & "  "
        FORMWorkspace.SB_JunctionInfo.Caption = ToSTR(NumDisplayedJunctions) & "  "

        ' Assigns each annotation's AnchorObjectTag to itself, which runs the property setter
        ' again for annotations 1 to NumAnnotations (the collection is indexed from 1).
        For i = 1 To AnnotationMgr.NumAnnotations
            AnnotationMgr(i).AnchorObjectTag = AnnotationMgr(i).AnchorObjectTag
        Next i

        'make sure that ann, jct, pipe is in front of background image
        AnnotationMgr.SetZorders()

        'put background image in the back, because new setzorders makes it the highest zorder
        If FORMWorkspace.DiagramWS.Document.DefaultLayer.Contains(FORMWorkspace.BackgroundPicture) Then
            ' The Contains check ensures the picture is moved only when it is already in the
            ' default layer.
            FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveBefore(Nothing, FORMWorkspace.BackgroundPicture)
        End If

        'Put the full path name to the scenario file  in the status bar for workspace window
        If ScenarioMgr.ActiveScenario IsNot Nothing Then
            ' With no active scenario, the status bar text is left as it was.
            CurrentStatusBarText.Caption = ScenarioMgr.ActiveScenario.FullPath
        End If

        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            ' Object status labels are refreshed only while the View toggle for object status is
            ' pressed.
            UpdateWorkspaceLabels(0)
            SetModelDefinedStatus(0, True)
        End If

        ' Changes are detected against counts saved on the previous run. For example, pipes going
        ' from 10 to 11 with junctions unchanged takes the pipe-only branch. If only the
        ' annotation count changes, no sizing reload happens, but the saved counts, the
        ' undefined-objects lists and the layers are still updated.
        If PrevMaxPipeIndex <> MaxPipeIndex Or PrevMaxJctIndex <> MaxJctIndex Or PrevMaxAnnotationNumber <> AnnotationMgr.NumAnnotations Then
            If PrevMaxPipeIndex <> MaxPipeIndex And PrevMaxJctIndex <> MaxJctIndex Then
                'a pipe and junction "could" be added/deleted
                FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged)
                ' Each sizing-panel reload is paired with clearing the sizing undo and redo lists.
                UndoRedoManager.ClearUndoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
                UndoRedoManager.ClearRedoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
            ElseIf PrevMaxPipeIndex <> MaxPipeIndex Then
                'a pipe "could" be added/deleted
                FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspacePipeChanged)
                UndoRedoManager.ClearUndoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
                UndoRedoManager.ClearRedoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
            ElseIf PrevMaxJctIndex <> MaxJctIndex Then
                'a junction "could" be added/deleted
                FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceJctChanged)
                UndoRedoManager.ClearUndoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
                UndoRedoManager.ClearRedoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
            End If
            ' The counters are saved after the reload so the next call with unchanged counts skips
            ' this block.
            PrevMaxPipeIndex = MaxPipeIndex
            PrevMaxJctIndex = MaxJctIndex
            PrevMaxAnnotationNumber = AnnotationMgr.NumAnnotations

            FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()
            If Not (PreventLayerAddRemoveUpdate) Then
                LayerAddOrRemoveItems(False, -1)
            End If

            ' The flag is cleared even when PreventLayerAddRemoveUpdate skipped the layer update.
            ScenarioMgr.NeedToUpdateLayerInfo = False
        Else
            'no pipes or junctions have been added/deleted, do not reload the sizing panel
        End If

    End Sub
    ' subfunction to resize images preserving the aspect ratio.
    Public Function ResizeImage(ByVal SourceImage As Image, ByVal TargetWidth As Integer, ByVal TargetHeight As Integer) As Bitmap
        ' Copies the image into a Bitmap and hands it to the Bitmap overload.
        Dim bmSource As New Bitmap(SourceImage)
        Return ResizeImage(bmSource, TargetWidth, TargetHeight)
    End Function

    ' subfunction to resize images preserving the aspect ratio.
    Public Function ResizeImage(ByVal bmSource As Bitmap, ByVal TargetWidth As Integer, ByVal TargetHeight As Integer) As Bitmap
        ' The source is scaled to fit the target box while keeping its shape, and centred on a
        ' transparent 32-bit canvas. For a 32x16 source into 16x16, the source ratio is 2 and the
        ' destination ratio is 1, so the Else branch runs: NewHeight = floor(0.5*16) = 8 and NewY
        ' = floor((16-8)/2) = 4. A 16x32 source instead gives NewWidth = 8 and NewX = 4.
        Dim bmDest As New Bitmap(TargetWidth, TargetHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        ' VB's / operator divides as Double, so the ratios keep their fractions.
        Dim nSourceAspectRatio As Double = bmSource.Width / bmSource.Height
        Dim nDestAspectRatio As Double = bmDest.Width / bmDest.Height

        Dim NewX As Integer = 0
        Dim NewY As Integer = 0
        Dim NewWidth As Integer = bmDest.Width
        Dim NewHeight As Integer = bmDest.Height

        If nDestAspectRatio = nSourceAspectRatio Then
        ElseIf nDestAspectRatio > nSourceAspectRatio Then
            NewWidth = [Convert].ToInt32(System.Math.Floor(nSourceAspectRatio * NewHeight))
            NewX = [Convert].ToInt32(System.Math.Floor((bmDest.Width - NewWidth) / 2))
        Else
            NewHeight = [Convert].ToInt32(System.Math.Floor((1 / nSourceAspectRatio) * NewWidth))
            NewY = [Convert].ToInt32(System.Math.Floor((bmDest.Height - NewHeight) / 2))
        End If


        ' The Graphics object is disposed by Using. SourceOver blends the drawn image onto the
        ' transparent canvas, and the unused margins stay transparent.
        Using grDest As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmDest)
            With grDest
                .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                .PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                .CompositingMode = Drawing2D.CompositingMode.SourceOver
                .DrawImage(bmSource, NewX, NewY, NewWidth, NewHeight)
            End With
        End Using

        ' The caller receives a new bitmap sized TargetWidth by TargetHeight.
        Return bmDest
    End Function

    Friend Sub MNU_EditGroupFluid()

    End Sub

    ''' <summary>
    ''' The order is fixed: first abort any open diagram transaction, then build the comparer's
    ''' diagram representation, then rotate, then record the rotate-right undo action, and finally
    ''' run the selection update and the output-clearing check. SuppressClearOutput is set before
    ''' all of this.
    ''' </summary>
    Friend Sub MNU_ArrangeRotateObjectsRight()
        SuppressClearOutput = True
        FORMWorkspace.DiagramWS.AbortTransaction()
        WorkspaceComparer.BuildDiagramRepresentation(False)
        FORMWorkspace.DiagramWS.AFTRotateSelection(True)
        SelectedObjs.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetRotateSelRight, True, False)
        SelectionMoved(FORMWorkspace.DiagramWS)
        CheckForClearOutput(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1, UndoRedoMgr.actionListEnum.actionListUndo)
        FORMWorkspace.UndoFlag = editEnum.EditNone
        ' The save flag is downgraded to not-saved-keep-output only when an erase of output is not
        ' already required, so a pending erase is never lost.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the rotate-right handler, passing False to AFTRotateSelection and recording the
    ''' rotate-left action type.
    ''' </summary>
    Friend Sub MNU_ArrangeRotateObjectsLeft()
        SuppressClearOutput = True
        FORMWorkspace.DiagramWS.AbortTransaction()
        WorkspaceComparer.BuildDiagramRepresentation(False)
        FORMWorkspace.DiagramWS.AFTRotateSelection(False)
        SelectedObjs.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetRotateSelLeft, True, False)
        SelectionMoved(FORMWorkspace.DiagramWS)
        CheckForClearOutput(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1, UndoRedoMgr.actionListEnum.actionListUndo)
        FORMWorkspace.UndoFlag = editEnum.EditNone
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If
    End Sub

    ''' <summary>
    ''' The dialog is modal and owned by this form, and it is disposed once it closes.
    ''' </summary>
    Friend Sub MNU_DatabaseEnergyCreate()
        Dim ECObj As DBCreate_EnergyCost_Form = New DBCreate_EnergyCost_Form
        ECObj.ShowDialog(Me)
        ECObj.Dispose()
    End Sub
    Friend Sub MNU_ViewCostAppManager()
        Dim temp As DialogResult
        Dim ECmgr As CostApplicationMgr_Form = New CostApplicationMgr_Form
        ' SetupForm can set DialogResult to Cancel, in which case the manager is never shown.
        ECmgr.SetupForm(objtypesEnum.objtypeBoth, -1) 'this routine aborts the form if necessary
        If ECmgr.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        temp = ECmgr.ShowDialog(Me)
    End Sub

    Friend Sub MNU_DatabaseFittingsAndLosses()
        Dim MyForm As LibraryMgr_Form = New LibraryMgr_Form(LibraryMgr_Form.LibrarySection.Fittings)
        ' The wait cursor stays on for as long as the modal library dialog is open, and is reset
        ' when it closes.
        Me.Cursor = Cursors.WaitCursor
        MyForm.ShowDialog()
        Me.Cursor = Cursors.Default
        MyForm.Dispose()
    End Sub

    Friend Sub MNU_AnalysisTime()
        ' Does nothing unless XTSEnabled is set. When neither analysis button is checked, the
        ' event is logged and the button matching AnalysisType is checked. An AnalysisType that is
        ' neither steady nor a transient type is reset to steady without checking any button.
        If XTSEnabled = False Then
            Exit Sub
        End If

        'Verify proper form, just in case
        If FORMMenus.tb_Analysis_Transient.Checked = False And FORMMenus.tb_Analysis_Steady.Checked = False Then
            'Problem - Write to Logfile
            WriteLog()
            'press the button
            If AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                FORMMenus.tb_Analysis_Steady.Checked = True
            ElseIf (AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Or (AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                FORMMenus.tb_Analysis_Transient.Checked = True
            Else
                AnalysisType = analysisTypeEnum.analysisTypeSteady
            End If
        End If

    End Sub

    Friend Sub MNU_AnalysisGSC()
        ' The GSC button is set to match gscAccess even when one of them is already checked. For a
        ' non-steady analysis that is not set to ignore, gscAccess is forced to ignore without
        ' checking a button.
        If GSCEnabled Then

            'Verify proper form, just in case
            If FORMMenus.tb_Analysis_GSC_Ignore.Checked = False And FORMMenus.tb_Analysis_GSC_USE.Checked = False Then
                'Problem - Write to Logfile
                WriteLog()
            End If

            'press the GSC button
            If gscAccess = gscAccessEnum.gscAccessIgnore Then
                FORMMenus.tb_Analysis_GSC_Ignore.Checked = True
            ElseIf AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                FORMMenus.tb_Analysis_GSC_USE.Checked = True
            Else
                gscAccess = gscAccessEnum.gscAccessIgnore
            End If
        End If
    End Sub
End Class
