' Handles keyboard, selection, zoom, alignment and toolbox-icon interactions for the workspace
' diagram form. Key presses on the diagram do a filtered select-all that keeps graph annotations
' and ordinary annotations in separate groups, and nudge selected annotations one unit with the
' arrow keys. Outside EXE mode they also toggle animation and cycle the pipe draw style.
' UpdateSelectionCount tidies the diagram selection after it changes: it snaps pipes, syncs each
' annotation's VRObject copy, and drops labels and unselectable annotations, then rebuilds the
' selection arrays and the status bar. The alignment handlers all forward to AlignObjects with an
' object-type filter and an edge, while the toolbox handlers edit default junction icons and push
' them to junctions whose IconIndex is -1.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Drawing2D
Imports System.Convert
Imports Northwoods.Go
Imports EGIS.ShapeFileLib
Imports Northwoods.Go.Printing
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports RENVEVIA
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Partial Class Workspace_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both optional flags default to True; callers can pass False to skip rebuilding the selection
    ''' arrays or refreshing the status bar after the selection has been tidied.
    ''' </summary>
    Friend Sub UpdateSelectionCount(Optional UpdateStatusBar As Boolean = True, Optional UpdateSelections As Boolean = True)
        'this keeps overlapping arrows from being selected together, before these were added to the selection and actions were just applied to both.
        Try
            ' Removals and additions are collected here and applied after the loop, so the
            ' selection is not changed while it is being enumerated.
            Dim tmpRemove As New List(Of GoObject)
            Dim tmpAdd As New List(Of GoObject)
            Dim ie As GoCollectionEnumerator = DiagramWS.Selection.GetEnumerator
            ' The loop runs Selection.Count times and advances the enumerator by hand at the top
            ' of each pass, so a Continue For below still moves on to the next item.
            For i = 0 To DiagramWS.Selection.Count - 1
                ie.MoveNext()
                Select Case True
                    ' Junctions and diagram images match these empty cases and are left as they
                    ' are, so they never reach the later cases.
                    Case TypeOf ie.Current Is AFTView_Junction
                    Case TypeOf ie.Current Is AFTDiagramImage
                    Case TypeOf ie.Current Is AFTView_Pipe
                        Dim TempPipe As AFTView_Pipe = ie.Current
                        ' Each selected pipe is snapped to the grid when the selection is tidied,
                        ' using the undefined action-set type.
                        TempPipe.AFTSnapToGrid(DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
                    Case TypeOf ie.Current Is AFTDiagramLabel
                        ' Labels are always taken out of the selection.
                        tmpRemove.Add(ie.Current)
                    Case TypeOf ie.Current Is AFTView_Annotation, TypeOf ie.Current Is AFTView_GraphAnnotation
                        ' Both annotation kinds are assigned to an AFTView_Annotation variable; if
                        ' a conversion fails, control jumps to the Catch, which only beeps.
                        Dim TempAnno As AFTView_Annotation = ie.Current
                        ' An annotation with no VRObject is skipped, and its selectability and
                        ' hidden line are not processed either.
                        If TempAnno.AFTAnnotation.VRObject Is Nothing Then Continue For
                        ' The VRObject is made to mirror the workspace annotation: its location,
                        ' size, line size, both line endpoints and the lockedalign flag are copied
                        ' over.
                        TempAnno.AFTAnnotation.VRObject.Location = TempAnno.Location
                        CType(TempAnno.AFTAnnotation.VRObject, GoObject).Size = CType(TempAnno, GoObject).Size
                        CType(TempAnno.AFTAnnotation.VRObject.Line, GoObject).Size = CType(TempAnno.Line, GoObject).Size
                        CType(TempAnno.AFTAnnotation.VRObject.Line, GoStroke).SetPoints(New PointF() {CType(TempAnno.Line, GoStroke).GetPoint(0), CType(TempAnno.Line, GoStroke).GetPoint(1)})
                        TempAnno.AFTAnnotation.VRObject.Line.lockedalign = TempAnno.Line.lockedalign
                        ' An unselectable annotation loses both its box and its line from the
                        ' selection.
                        If TempAnno.Selectable = False Then
                            tmpRemove.Add(TempAnno)
                            tmpRemove.Add(TempAnno.Line)
                        End If
                        ' When LineShow is off, the hidden line is still added to the selection
                        ' next to its annotation; the Contains check keeps it from being added
                        ' twice.
                        If Not TempAnno.AFTAnnotation.LineShow Then
                            If Not DiagramWS.Selection.Contains(TempAnno.Line) Then tmpAdd.Add(TempAnno.Line)
                        End If
                    ' A line selected on its own is synced through its parent annotation, copying
                    ' the line's Location rather than its two points.
                    Case TypeOf ie.Current Is AFTDiagramAnnotationLine
                        Dim TempAnno As AFTView_Annotation = CType(ie.Current, AFTDiagramAnnotationLine).parentAnnotation
                        If TempAnno.AFTAnnotation.VRObject Is Nothing Then Continue For
                        TempAnno.AFTAnnotation.VRObject.Location = TempAnno.Location
                        CType(TempAnno.AFTAnnotation.VRObject, GoObject).Size = CType(TempAnno, GoObject).Size
                        CType(TempAnno.AFTAnnotation.VRObject.Line, GoObject).Location = CType(TempAnno.Line, GoObject).Location
                        CType(TempAnno.AFTAnnotation.VRObject.Line, GoObject).Size = CType(TempAnno.Line, GoObject).Size
                End Select
            Next
            ' Removals run before additions. For example, an unselectable annotation with LineShow
            ' off puts its line in both lists, and if that line was not already selected it ends
            ' up selected because the add comes last.
            For Each bad As GoObject In tmpRemove
                DiagramWS.Selection.Remove(bad)
            Next
            For Each bad As GoObject In tmpAdd
                DiagramWS.Selection.Add(bad)
            Next
            ' Selection handles are cleared before the arrays are rebuilt from the final
            ' selection.
            DiagramWS.AFTRemoveSelectionHandles()
            If UpdateSelections Then SelectionArraysUpdate(DiagramWS, 0)
            If UpdateStatusBar Then FORMMDI.UpdateStatusBarObjectInfo(False, False)
        Catch ex As Exception
            ' Any exception only beeps, and the steps after the failing one (handle removal, array
            ' and status-bar updates) are skipped.
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' All diagram keys are ignored while the workspace is in prepaste mode.
    ''' </summary>
    Friend Sub vw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DiagramWS.KeyDown
        If WorkspaceMode = workspaceModeEnum.workspaceModePrepaste Then Exit Sub
        If e.Control Then
            If e.KeyCode = Keys.A Then
                'select all
                Dim AnnoCount As Integer
                ' Ctrl+A keeps the two annotation groups apart. If graph annotations are already
                ' selected, ordinary annotations are made unselectable; otherwise graph
                ' annotations are. For example, with 5 annotations of which 2 are graph ones and a
                ' graph annotation selected, the 3 ordinary ones are excluded. When the graph
                ' count is 0 or equals the total, nothing is excluded.
                If NumGraphAnnotationsSelected() > 0 Then
                    AnnoCount = NumberOfGraphAnnotations(False)
                    If AnnoCount > 0 Then
                        If AnnoCount <> ComponentData.AnnotationMgr.NumAnnotations Then
                            For ii = 1 To ComponentData.AnnotationMgr.NumAnnotations
                                If TypeOf (ComponentData.AnnotationMgr(ii)) Is Annotation And TypeOf (ComponentData.AnnotationMgr(ii)) IsNot Graphics.GraphAnnotation Then ComponentData.AnnotationMgr(ii).WorkspaceAllowSelect = False
                            Next
                        End If
                    End If
                Else
                    'select graph annotations first
                    AnnoCount = NumberOfGraphAnnotations(False)
                    If AnnoCount > 0 Then
                        If AnnoCount <> ComponentData.AnnotationMgr.NumAnnotations Then
                            For ii = 1 To ComponentData.AnnotationMgr.NumAnnotations
                                If TypeOf (ComponentData.AnnotationMgr(ii)) Is GraphAnnotation Then ComponentData.AnnotationMgr(ii).WorkspaceAllowSelect = False
                            Next
                        End If
                    End If
                End If
                ' SelectAll honours the WorkspaceAllowSelect flags set just above.
                DiagramWS.SelectAll()

                ' Afterwards the flag is set back to True on every annotation (1-based), including
                ' any that were never changed.
                AnnoCount = ComponentData.AnnotationMgr.NumAnnotations
                For ii = 1 To AnnoCount
                    ComponentData.AnnotationMgr(ii).WorkspaceAllowSelect = True
                Next ii
            End If
        End If
        'note that the alt key is used to switch modes in visual studio 2010, so using alt for the arrow direction shortcut is bad.
        If EXE_Mode Then Exit Sub
        If e.Alt And Not EXE_Mode Then  'just a shortcut to debug
            ' Alt+/ toggles the animation timer on or off and repaints.
            If e.KeyCode = Keys.OemQuestion Then
                If DiagramWS.TimerAnimate.Enabled = True Then
                    DiagramWS.AnimateEnabled(False)
                    DiagramWS.Invalidate()
                Else
                    DiagramWS.AnimateEnabled(True)
                    DiagramWS.Invalidate()
                End If
            End If
            If e.KeyCode = Keys.I Then
                'grid control toggling
                ComponentData.WorkspacePref.GridSizeIndex = 2
                ComponentData.WorkspacePref.GridLineStyle = 1
                ComponentData.WorkspacePref.ShowGrid = True
                ComponentData.WorkspacePref.SnapToGrid = True
                Workspace_Mod.SetShowGrid(True, True)
                Workspace_Mod.SetSnapToState(True)
                If DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                    DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
                    ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line
                ElseIf DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal Then
                    DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric
                    ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric
                ElseIf DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line Then
                    DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal
                    ComponentData.WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal
                End If
                ' The preferences changed above only reach the diagram through this call.
                UpdateViewSettings(ComponentData.WorkspacePref, DiagramWS, Nothing, True)
                DiagramWS.Invalidate()
            End If
        End If

        ' During the first drag the arrow keys step the ISO point index (Down or Left gives -1, Up
        ' or Right gives +1). The same keys can still nudge the selection below.
        If FirstDrag Then
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Then ChangeISOPointIndex(-1)
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Right Then ChangeISOPointIndex(1)
        End If

        Dim tAn As AFTView_Annotation
        ' Arrow keys nudge only when something is selected; each press moves one unit on one axis.
        If DiagramWS.Selection.Count > 0 And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right) Then
            Dim X As Integer = 0
            Dim Y As Integer = 0
            Select Case e.KeyCode
                Case Keys.Up
                    Y = -1
                Case Keys.Down
                    Y = 1
                Case Keys.Left
                    X = -1
                Case Keys.Right
                    X = 1
            End Select

            ' Only annotation views move; other selected objects, including a selected line on its
            ' own, are skipped by this loop.
            For Each selectedItem As GoObject In DiagramWS.Selection
                If TypeOf selectedItem Is AFTView_Annotation Or TypeOf selectedItem Is AFTView_GraphAnnotation Then
                    tAn = selectedItem
                    ' The whole move for an annotation is refused if its position or either line
                    ' endpoint would go negative. For example, an annotation at X = 0 ignores Left
                    ' because 0 + -1 < 0.
                    If tAn.Position.X + X < 0 Or tAn.Position.Y + Y < 0 Then Continue For
                    If CType(tAn.Line, GoStroke).GetPoint(0).X + X < 0 Or CType(tAn.Line, GoStroke).GetPoint(1).X + X < 0 Then Continue For
                    If CType(tAn.Line, GoStroke).GetPoint(0).Y + Y < 0 Or CType(tAn.Line, GoStroke).GetPoint(1).Y + Y < 0 Then Continue For
                    tAn.Position = New PointF(tAn.Position.X + X, tAn.Position.Y + Y)
                    ' Line endpoints move only when the border shape is Line, when the line is
                    ' itself selected, or when the line is hidden; otherwise a visible, unselected
                    ' line keeps its endpoints while the box moves.
                    If tAn.BorderShape = Annotation.AnnotationShapeEnum.Line Or (tAn.Line IsNot Nothing AndAlso DiagramWS.Selection.Contains(tAn.Line)) Or Not tAn.Line.Visible Then
                        tAn.Line.SetPoint(0, New PointF(CType(tAn.Line, GoStroke).GetPoint(0).X + X, CType(tAn.Line, GoStroke).GetPoint(0).Y + Y))
                        tAn.Line.SetPoint(1, New PointF(CType(tAn.Line, GoStroke).GetPoint(1).X + X, CType(tAn.Line, GoStroke).GetPoint(1).Y + Y))
                    End If
                End If
            Next
            DiagramWS.Invalidate()
        End If
    End Sub
    Friend Sub vw_SelectionFinished(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagramWS.SelectionFinished

    End Sub
    ''' <summary>
    ''' Ends the move as the "Move Selection" transaction, then recomputes the print area.
    ''' </summary>
    Friend Sub vw_SelectionMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagramWS.SelectionMoved
        DiagramWS.FinishTransaction("Move Selection")

        DiagramWS.ResetPrintArea(False)
    End Sub
    ''' <summary>
    ''' Enter applies the typed zoom. For example, "150%" becomes "150" and DocScale becomes 1.5,
    ''' and "-80" becomes 0.8 because of Abs. Non-numeric text leaves the scale unchanged. In every
    ''' case the box is cleared, the popup hidden, and the toolbar label shows the actual scale.
    ''' </summary>
    Friend Sub txtZoom_KeyDown(sender As Object, e As KeyEventArgs) Handles txtZoom.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtZoom.Text = txtZoom.Text.Replace("%", "")
            If IsNumeric(txtZoom.Text) Then txtZoom.Text = CStr(Abs(CInt(txtZoom.Text))) : DiagramWS.DocScale = CInt(txtZoom.Text) * 0.01
            txtZoom.Text = ""
            FORMMenus.ts_Popup.Visible = False
            FORMMenus.TB_ZOOMWS.Text = CInt(DiagramWS.DocScale * 100) & "%"
            FORMMenus.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Selects everything without the annotation grouping that Ctrl+A applies.
    ''' </summary>
    Friend Sub tb_P_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DiagramWS.SelectAll()
    End Sub
    ''' <summary>
    ''' The AllAlign handlers align junctions and pipes together; the J and P groups below restrict
    ''' AlignObjects to junctions or pipes only.
    ''' </summary>
    Friend Sub AllAlignLeft(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Lefts, DiagramWS)
    End Sub
    Friend Sub AllAlignRight(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Rights, DiagramWS)
    End Sub
    Friend Sub AllAlignCenter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Centers, DiagramWS)
    End Sub
    Friend Sub AllAlignTop(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Tops, DiagramWS)
    End Sub
    Friend Sub AllAlignBottom(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Bottoms, DiagramWS)
    End Sub
    Friend Sub AllAlignmiddle(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Middles, DiagramWS)
    End Sub

    ''' <summary>
    ''' Junction-only alignment, with the same six edges as the All group.
    ''' </summary>
    Friend Sub JAlignLeft(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Lefts, DiagramWS)
    End Sub
    Friend Sub JAlignRight(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Rights, DiagramWS)
    End Sub
    Friend Sub JAlignCenter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Centers, DiagramWS)
    End Sub
    Friend Sub JAlignTop(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Tops, DiagramWS)
    End Sub
    Friend Sub JAlignBottom(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Bottoms, DiagramWS)
    End Sub
    Friend Sub JAlignmiddle(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Middles, DiagramWS)
    End Sub

    ''' <summary>
    ''' Pipe-only alignment, with the same six edges as the All group.
    ''' </summary>
    Friend Sub PAlignLeft(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Lefts, DiagramWS)
    End Sub
    Friend Sub PAlignRight(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Rights, DiagramWS)
    End Sub
    Friend Sub PAlignCenter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Centers, DiagramWS)
    End Sub
    Friend Sub PAlignTop(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Tops, DiagramWS)
    End Sub
    Friend Sub PAlignBottom(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Bottoms, DiagramWS)
    End Sub
    Friend Sub PAlignmiddle(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Middles, DiagramWS)
    End Sub
    Friend Sub tb_P_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' No is the default button. The loop bound is fixed at the starting selection count, and
        ' each pass removes whatever is currently last in the selection from the document.
        If ShowMessage("Do you want to delete all of the selected objects?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            For i = 0 To DiagramWS.Selection.Count - 1
                DiagramWS.Document.Remove(DiagramWS.Selection.Last)
            Next
        End If

    End Sub

    Friend Sub tb_P_Duplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Duplication is handled entirely by the MDI form's Edit Duplicate command.
        FORMMDI.MNU_EditDuplicate()
    End Sub
    Friend Sub tsbShortcuts_MouseEnter(sender As Object, e As EventArgs)
        ttShow("", 10)
    End Sub
    Friend Sub mnuLoadShapeFile_Click(sender As Object, e As EventArgs)
        Try
            Dim oDlg As New OpenFileDialog
            ' The dialog opens in an "shp" folder under the desktop and lists shape files first.
            oDlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop & "\shp"
            oDlg.Filter = "Shape files (*.shp)|*.shp|All files (*.*)|*.*"

            If oDlg.ShowDialog() = DialogResult.OK Then
            End If
        Catch ex As Exception
            ' Any error from building or showing the dialog is reported through ShowMessage
            ' instead of propagating.
            ShowMessage(ex, Me, "")
        End Try
    End Sub
    Friend Sub ClearWorkspaceToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' A new file is started first, and then the diagram itself is cleared.
        FORMMDI.MNU_FileNew()
        DiagramWS.AFTClear()
    End Sub

    Friend Sub mnu_AlternateIconsToolStripMenuItem()
        ' Toggles between the transparent and classic junction icon styles. Any style other than
        ' transparent switches to transparent, and the menu check mark follows the new style.
        If WorkspacePref.JctIconStyle = JctIconStyleEnum.jcticonstyleTransparent Then
            WorkspacePref.JctIconStyle = JctIconStyleEnum.jcticonstyleClassic
            FORMMenus.AlternateIconsToolStripMenuItem.Checked = False
        Else
            WorkspacePref.JctIconStyle = JctIconStyleEnum.jcticonstyleTransparent
            FORMMenus.AlternateIconsToolStripMenuItem.Checked = True
        End If

        ' Junction images are refreshed so the new icon style shows at once.
        UpdateJctImages()

    End Sub

    ''' <summary>
    ''' The zoom trackbar hides itself when it loses focus or the mouse is released.
    ''' </summary>
    Private Sub tbZoom_LostFocus(sender As Object, e As EventArgs) Handles tbZoom.LostFocus
        tbZoom.Visible = False
    End Sub
    Private Sub tbZoom_MouseUp(sender As Object, e As MouseEventArgs) Handles tbZoom.MouseUp
        tbZoom.Visible = False
    End Sub
    Private Sub tbZoom_Scroll(sender As Object, e As EventArgs) Handles tbZoom.Scroll
        ' The trackbar value is a percentage; for example, 75 gives DocScale 0.75 and a label of
        ' "75%".
        DiagramWS.DocScale = tbZoom.Value * 0.01
        FORMMenus.TB_ZOOMWS.Text = CInt(DiagramWS.DocScale * 100) & "%"
    End Sub

    Private Sub pnlToolbar_MouseDown(sender As Object, e As MouseEventArgs)
        ' A press within the top 25 pixels of the panel sets onTitle.
        If e.Y < 25 Then onTitle = True

    End Sub


    ''' <summary>
    ''' Opens the icon editor for a toolbox button as a drop-down beside the toolbar. The form is
    ''' seeded from the button's ToolboxData entry before LoadIcons is called. The controlHost and
    ''' dropDown fields are replaced on each call.
    ''' </summary>
    Friend Sub ChangeDefaultIcon(tb As ToolStripButton, loc As Point)
        Dim iconForm As New CustomizeIcon_Form
        With iconForm
            .Tag = "ShowColors"
            .IconJctType = tb.Tag
            .IconRotation = CType(ComponentData.ToolboxData(tb.Tag).UserDefaultRotation, RotateFlipType)
            .IconIdx = CType(ComponentData.ToolboxData(tb.Tag).UserDefaultIcon, String)
            .IconColor = ComponentData.ToolboxData(tb.Tag).UserDefaultColor
            .tbColor.Color = ComponentData.ToolboxData(tb.Tag).UserDefaultColor
            .LoadIcons()
            ' A Windows Forms form must not be top-level to be hosted as a child control, so
            ' TopLevel is cleared before it is wrapped in the ToolStripControlHost.
            .TopLevel = False
            .FormBorderStyle = FormBorderStyle.None
            .tsButton = tb
            controlHost = New ToolStripControlHost(CType(iconForm, Control))
            With controlHost
                .Margin = Padding.Empty
                .Padding = Padding.Empty
                .AutoSize = False
                .Width = iconForm.Width
                .Height = iconForm.Height
            End With
            dropDown = New ToolStripDropDown
            AddHandler dropDown.Closing, AddressOf Dropdownclose
            dropDown.Items.Add(controlHost)
            TooltipTools.HideToolTipHTML()
            ' The button's tooltip is blanked while the drop-down opens and then restored.
            Dim TTClasic As String = tb.ToolTipText
            tb.ToolTipText = ""
            ' The drop-down is placed 2 pixels right of the toolbar, level with the top of the
            ' button.
            dropDown.Show(ToolStrip1.PointToScreen(New Point(ToolStrip1.Right + 2, tb.Bounds.Top)))
            tb.ToolTipText = TTClasic
            .Show()
            .Focus()
            .Activate()
        End With
    End Sub
    Public Sub Dropdownclose(o As Object, e As ToolStripDropDownClosingEventArgs)

    End Sub
    ''' <summary>
    ''' Rebuilds the icon of each junction from 1 to MaxJctIndex whose IconIndex is -1. It uses the
    ''' junction's label colour, or the toolbox default colour when that is empty, and its own
    ''' rotation, or the default when the rotation is negative.
    ''' </summary>
    Public Sub UpdateWorkspaceJunctionIcons()
        If EXE_Mode Then
            ' On Error Resume Next applies only when this statement runs, so outside EXE mode
            ' errors still propagate.
            On Error Resume Next 'this can get an inet access error.
        End If
        For ijx As Integer = 1 To MaxJctIndex
            With JctObj(ijx)
                If .IconIndex = -1 Then
                    Dim tmpClr As Color = .WSLabelColor
                    If tmpClr.IsEmpty Then tmpClr = ToolboxData(.JctType).UserDefaultColor
                    Dim tmpRot As RotateFlipType = .IconRotation
                    If tmpRot < 0 Then '-1 indicates no rotation
                        tmpRot = ToolboxData(.JctType).UserDefaultRotation
                    End If
                    .GoJunction.Image.Image = GetJunctionIcon(.JctType, ToolboxData(.JctType).UserDefaultIcon, tmpRot, tmpClr, False)
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Copies toolbox button positions from each button's Tag into ToolboxData, starting at index
    ''' 1. Types not valid for the app get Position 0; a Tag of 0 or less leaves the stored Position
    ''' unchanged. For example, Tag "3" gives Position 3.
    ''' </summary>
    Private Sub TransferToolboxData(ConnectDB As Boolean)
        'tranfers postion data back to common toolbox data
        If EXE_Mode Then
            On Error Resume Next 'this can get an inet access error.
        End If
        For ii As Integer = 1 To ToolboxData.Length - 1
            If Version.IsJctTypeValidForApp(ii) Then
                If CInt(IMG_Toolbox(ii).Tag) > 0 Then
                    ToolboxData(ii).Position = CInt(IMG_Toolbox(ii).Tag)
                End If
            Else
                ToolboxData(ii).Position = 0
            End If
        Next
    End Sub

    Private Sub ToolStrip1_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStrip1.MouseDown
        ' Only a right click opens the toolbar context menu, shown at the cursor.
        If e.Button = MouseButtons.Right Then
            cmToolbar.Show(Cursor.Position)
        End If
    End Sub
    Private Sub SetAsDefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetAsDefaultToolStripMenuItem.Click
        Dim strPrompt As String = "Do you want to save the current Icons as the default?"
        ' No is the default button. The preferences are written first and then read back, so the
        ' arrangement and icons reflect what was saved.
        If ShowMessage(strPrompt, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

            Write_INI_ToolboxPreferences()
            'update order based on current locations
            Read_INI_ToolboxPref(0)
            ArrangeWorkspaceToolbox()
            UpdateWorkspaceJunctionIcons()
        End If
    End Sub
    Private Sub FathomDefaultsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FathomDefaultsToolStripMenuItem.Click
        Try
            ' Loads the built-in toolbox defaults with an empty colour, then rearranges the
            ' toolbox and refreshes junction icons and images.
            LoadToolboxPrefDefaults(Color.Empty) 'default rotation
            ArrangeWorkspaceToolbox()
            UpdateWorkspaceJunctionIcons()
            UpdateJctImages()
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub
    Private Sub UserDefaultsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserDefaultsToolStripMenuItem.Click
        Try
            ' Reloads the saved user preferences; unlike the built-in reset, UpdateJctImages is
            ' not called here.
            Read_INI_ToolboxPref(0)
            ArrangeWorkspaceToolbox()
            UpdateWorkspaceJunctionIcons()
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

End Class
