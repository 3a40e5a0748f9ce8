' Handles the workspace toolbox buttons and junction icons: picking a magnifier size, keeping pipe
' handles in place after a horizontal scroll, opening the spec window on a junction double-click,
' and morphing one junction into another type. Mouse-down on a toolbox button reads a number from
' the button's name into currentMultiJct, then either starts a drag-drop copy, changes the default
' icon, or switches to multiple-junction draw mode. During the drag, GiveFeedback turns the button
' image into the cursor. Paint highlights checked buttons, and the MouseMove/MouseEnter handlers
' build a table of shortcut keys that ttShow displays as an HTML tooltip.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports Northwoods.Go
Partial Class Workspace_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clears all three toolbar checks first so that only the chosen size ends up checked; a value
    ''' outside Large, Medium and Small leaves all three unchecked and FormMagnifier unchanged.
    ''' </summary>
    Friend Sub MagnifierSize(ByVal SizeLevel As AFTView_Magnifier_Form.MagnifierSizeEnum)
        FORMMDI.tb_Workspace_Magnifier_EyeSizeLarge.Checked = False
        FORMMDI.tb_Workspace_Magnifier_EyeSizeMedium.Checked = False
        FORMMDI.tb_Workspace_Magnifier_EyeSizeSmall.Checked = False

        Select Case SizeLevel
            Case AFTView_Magnifier_Form.MagnifierSizeEnum.Large
                FormMagnifier.MagnifierSize = AFTView_Magnifier_Form.MagnifierSizeEnum.Large
                FORMMDI.tb_Workspace_Magnifier_EyeSizeLarge.Checked = True
                Exit Sub
            Case AFTView_Magnifier_Form.MagnifierSizeEnum.Medium
                FormMagnifier.MagnifierSize = AFTView_Magnifier_Form.MagnifierSizeEnum.Medium
                FORMMDI.tb_Workspace_Magnifier_EyeSizeMedium.Checked = True
                Exit Sub

            Case AFTView_Magnifier_Form.MagnifierSizeEnum.Small
                FormMagnifier.MagnifierSize = AFTView_Magnifier_Form.MagnifierSizeEnum.Small
                FORMMDI.tb_Workspace_Magnifier_EyeSizeSmall.Checked = True
                Exit Sub
        End Select
    End Sub


    Friend Sub HSC_Workspace_Change(ByVal newScrollValue As Integer)

        ' In EXE_Mode any error in the rest of this routine is skipped; otherwise errors propagate
        ' to the caller.
        If EXE_Mode Then On Error Resume Next

        SaveLastWorkspaceView(True)

        ' When exactly one pipe is selected and nothing else, its handles are hidden and then
        ' shown again so they are redrawn after the view moves; both tests use the same condition.
        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then
            HidePipeHandles(True)
        End If
        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then
            ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))
        End If

    End Sub

    ''' <summary>
    ''' The double-click flag is set before the renumber-wizard and popup checks, so it stays set
    ''' even when the routine exits early.
    ''' </summary>
    Friend Sub IMG_Junction_DoubleClick(ByVal GoJct As AFTView_Junction)

        Dim nbOrdinaryNode As JunctionCommon = GoJct.AFTJunction
        Dim p As Point
        Dim NewIcon As Integer

        NewIcon = nbOrdinaryNode.ImageIndex

        WorkspaceDoubleClickFlag = True
        If WorkspaceMode = workspaceModeEnum.workspaceModeRenumberWizard Then
            Exit Sub
        End If
        If PopupFlag Then
            Exit Sub
        End If
        SetDrawToolsToUp()
        WorkspacePipeIndex = 0

        GraphicsChange = False

        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then WriteDebugLineToFile(" Calling OpenSpecWindow")
        ' The viewer build opens the spec window for data review only; the full build opens it for
        ' normal editing.
        If ViewerVersion = False Then
            OpenSpecWindow(0, 0, specwinUsageEnum.specwinUsageNormal)
        Else
            OpenSpecWindow(0, 0, specwinUsageEnum.specwinUsageDataReview)
        End If
        ' Runs after the spec window returns, so icon changes made there appear on the workspace.
        UpdateJctImages()
        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then WriteDebugLineToFile(" Back from OpenSpecWindow")

        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then WriteDebugLineToFile(" Updating Workspace graphics")

        UndoFlag = editEnum.EditNone
        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then WriteDebugLineToFile(" Updating edit menus")

        ' The spec-window-close debug trace is single-shot: it is reset to none once this
        ' double-click has been logged.
        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
            WriteDebugLineToFile(" All done with double-click on image")
            GeneralDebugFlag = gendebugEnum.gendebugNone
        End If

    End Sub

    ''' <summary>
    ''' CanJctBeMorphed decides the path. With 0, the morph is refused: the new junction is removed
    ''' and the function returns 0. With any other value, the new junction copies the old one's
    ''' data, the old one is removed, and its number is returned. With 1, the new junction takes
    ''' over the old number. Otherwise it keeps its own number, and a warning is shown if
    ''' ShowMessages is set.
    ''' </summary>
    Friend Function MorphJunction(ByVal oldJct As JunctionCommon, ByVal NewJct As JunctionCommon, Optional ByVal ShowMessages As Boolean = True) As Integer

        Dim CanMorphResult As Integer = CanJctBeMorphed(oldJct.JctIndex, ShowMessages)
        Dim msg As String
        Dim NewNumber As Integer
        Dim OldNumber As Integer
        Dim DeletedBtwnMorphSN As Integer
        Dim jdOldJct As copylevelCopyMeFromDataLevel = copylevelCopyMeFromDataLevel.copylevelMorph
        Dim junctiontext As String
        Dim ScenWithDeleted As Dictionary(Of Integer, String)
        If CanMorphResult = 0 Then
            With NewJct
                SwitchAndDelJct(.JctIndex, -1, False, True)
            End With

        Else
            ' The warning text is built only for result 2, before any data is copied, so it names
            ' the old junction's original number, name and type.
            If CanMorphResult = 2 Then
                msg = "The parent scenario for junction " & oldJct.NumberAndName(True) & " is still a " & JunctionTypeText(JctObj(oldJct.JctIndex).JctType)
                msg = msg & " so the Workspace number for the new " & JunctionTypeText(NewJct.JctType) & " has been modified to a non-duplicate value."
            End If

            'Set up the new junction as a copy of the old...
            With NewJct
                .CopyMeFrom(oldJct, jdOldJct)
            End With

            NewNumber = NewJct.Number
            OldNumber = oldJct.Number
            ' A default name follows the new type (an old junction named with its own type text
            ' gets the new type's text); a user-given name is kept.
            If oldJct.Name = JunctionTypeText(oldJct.JctType) Then NewJct.Name = JunctionTypeText(NewJct.JctType)
            NewJct.IconIndex = ToolboxData(NewJct.JctType).UserDefaultIcon
            NewJct.IconRotation = 0
            NewJct.CustomName = "None"

            ' The selection is reduced to the old junction alone before BuildClipString is called.
            SelectedObjs.ClearAllSelections()
            SelectedObjs.AddSelectedJct(JctIndexFromTag(oldJct.Number))
            Call BuildClipString(junctiontext, 0)

            With NewJct
                Call JctChangeEffect(.JctIndex)
            End With

            ' Scenarios holding deleted text for the old number are read before the old junction
            ' is removed below.
            ScenWithDeleted = ScenarioMgr.GetScenWithDeleted(objtypesEnum.objtypeJct, OldNumber)

            'Remove the 'OldNumber' junction from the workspace...
            With oldJct
                SwitchAndDelJct(.JctIndex, DeletedBtwnMorphSN, True, True)
            End With

            ' After the old junction is removed, the new junction's index is looked up again by
            ' its number rather than kept from before the removal.
            NewJct.JctIndex = JctIndexFromTag(NewNumber)
            ' Each scenario that held deleted text for the old number gets that text re-added
            ' under the same number, now owned by the new junction.
            If CanMorphResult = 1 Then
                NewJct.Number = OldNumber
                'Set the previous value as deleted...
                For Each kvp As KeyValuePair(Of Integer, String) In ScenWithDeleted
                    ScenarioMgr.Scenario(kvp.Key).AddDeletedObjText(objtypesEnum.objtypeJct, kvp.Value, NewJct.Number) 'NewJct.Number = OldNumber
                Next
            Else
                If ShowMessages Then ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If

            NewJct.SetConnectedPipes(False)
            NewJct.UpdateJctLabel(True)
            ' If the number was kept, layer entries of object type 1 tagged with it are recoloured
            ' to the new type's default colour and committed. Otherwise the old number's layer
            ' entries are removed.
            If NewJct.Number = OldNumber Then
                For Each Layer In WorkspaceLayersDS.LayerObject
                    With Layer
                        If .LayerObjectType = 1 Then
                            If .LayerObjectTag = NewJct.Number Then .Color = ColorTranslator.ToOle(ToolboxData(NewJct.JctType).UserDefaultColor)
                        End If
                    End With
                Next
                WorkspaceLayersDS.LayerObject.AcceptChanges()
            Else
                LayerAddOrRemoveItems(False, oldJct.Number)
            End If

            MorphJunction = NewJct.Number
        End If
    End Function

    ''' <summary>
    ''' Does nothing in the viewer build, and only shows a message in demo types 3 and 4.
    ''' </summary>
    Friend Sub IMG_Toolbox_MouseDown(ByVal o As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        FORMMDI.SetActiveForm(Me)

        With CType(o, ToolStripButton)

            If ViewerVersion = True Then
            ElseIf DemoType = 3 Then
                msg = "Cannot add pipes or junctions in Demo Option 3. You may only open one of the 81 Example and Verification files provided."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            ElseIf DemoType = 4 Then
                msg = "The " & AFTAppName & " does not allow you to add pipes or junctions. You may only open one of the Example or Verification files provided."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Else
                If Not OKToAddNewJunction() Then Exit Sub
                If e.Clicks = 1 Then 'Single click
                    ' The junction number comes from the button name, uppercased, with the prefix
                    ' stripped: a button named "imgToolbox12" gives 12.
                    currentMultiJct = CInteger(ToUpperAFT(o.Name).Replace("IMGTOOLBOX", ""))
                    currentMultiJctButton = CType(o, ToolStripButton)
                    SetDrawToolsToUp()
                    'Single click or drag drop starts
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        If SelectedObjs.AnySelected Then Call NoItemsSelected(False)
                        UndoFlag = editEnum.EditNone
                        CType(o, ToolStripButton).DoDragDrop(o, DragDropEffects.Copy)
                    Else
                        ChangeDefaultIcon(CType(o, ToolStripButton), e.Location)
                    End If
                Else
                    ' A double click stores the same number and button but switches the workspace
                    ' to multiple-junction draw mode instead of dragging.
                    currentMultiJct = CInteger(ToUpperAFT(o.Name).Replace("IMGTOOLBOX", ""))
                    currentMultiJctButton = CType(o, ToolStripButton)
                    WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultipleJunctions
                End If

            End If

        End With


    End Sub
    ''' <summary>
    ''' Runs repeatedly during a drag. Each time, the bitmap, cursor and icon from the previous call
    ''' are released before new ones are made from the button image, so handles do not pile up. Any
    ''' exception is only logged.
    ''' </summary>
    Friend Sub IMG_Toolbox_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs)

        Try
            'Change the mouse icon to the toolbar icon if an 'OK' drop
            If e.Effect = DragDropEffects.Copy Then
                If Not IsNothing(bmpDrag) Then
                    bmpDrag.Dispose()
                End If
                If Not IsNothing(crDrag) Then
                    crDrag.Dispose()
                End If
                If Not IsNothing(icoDrag) Then
                    ' The icon comes from Bitmap.GetHicon via Icon.FromHandle, which does not own
                    ' the handle, so it is freed with DestroyIcon instead of Dispose.
                    DestroyIcon(icoDrag.Handle)
                End If
                With CType(sender, ToolStripButton)
                    bmpDrag = New Bitmap(.Image)
                    icoDrag = Icon.FromHandle(bmpDrag.GetHicon)
                    crDrag = New Cursor(icoDrag.Handle)
                    e.UseDefaultCursors = False
                    Cursor.Current = crDrag
                End With
            Else
                ' Any effect other than Copy restores the default cursors.
                e.UseDefaultCursors = True
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            WriteLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A checked button is filled with the highlight colour and its image is centred assuming a
    ''' 32-pixel image; for a 40x40 button, the image is drawn at (4,4).
    ''' </summary>
    Private Sub IMG_Toolbox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim NewTBS As ToolStripButton = sender

        If NewTBS.Checked Then
            ' The checked pipe button keeps the normal drawing unless multiple-pipe draw mode is
            ' active.
            If sender Is Me.ToolboxPipe And WorkspaceMode <> workspaceModeEnum.workspaceModeDrawMultiplePipe Then
                Exit Sub
            Else
                e.Graphics.Clear(SystemColors.Highlight)
                e.Graphics.DrawImage(NewTBS.Image, New Point((NewTBS.Width - 32) / 2, (NewTBS.Height - 32) / 2))
            End If
        Else

            NewTBS.BackColor = Color.Transparent
        End If

    End Sub

    ''' <summary>
    ''' Every drag over a toolbox button is accepted as a copy.
    ''' </summary>
    Friend Sub IMG_Toolbox_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.Copy
    End Sub

    Friend Sub IMG_Toolbox_MouseMove(ByVal o As Object, ByVal e As System.EventArgs)
        Dim SourcePicbox As ToolStripButton

        ' The old tooltip is hidden first. A new one, with label/key rows for the junction
        ' buttons, is shown only when ToolboxData(1).ShowShortcutLabel is True.
        TooltipTools.HideToolTipHTML() 'Clear old tips
        SourcePicbox = CType(o, ToolStripButton)

        Dim UserGuide As New List(Of String())
        UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Stay Active:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Mouse Double-click")})
        UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Morph:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CTRL")})
        UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Split Pipe:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "SHIFT")})
        If ToolboxData(1).ShowShortcutLabel = True Then
            ttShow(ToHTMLTable(UserGuide, "1", "Cellpadding=""2""", ""), 215)
        End If
    End Sub
    ''' <summary>
    ''' Shows the HTML tooltip at TooltipLabel's location within ToolStrip1, at the given width; any
    ''' failure is swallowed and no tooltip appears.
    ''' </summary>
    Sub ttShow(ByVal tip As String, ByVal wdth As Integer)

        Try
            TooltipTools.ShowToolTipHTML(tip, ToolStrip1, TooltipLabel.Bounds.Location, wdth)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Friend Sub IMG_Toolbox_MouseUp(ByVal o As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim SourcePicbox As ToolStripButton
        SourcePicbox = CType(o, ToolStripButton)

    End Sub

    Friend Sub ToolboxPipe_MouseEnter  _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolboxPipe.MouseEnter
        Dim tabshortcut As String = "".PadLeft(5)

        Dim UserGuide As New List(Of String())

        UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Stay Active:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Mouse Double-click")})

        ' The second row depends on the pipe draw mode. Line mode lists SHIFT for right angles;
        ' other modes list a vertex-flip row with no key and SHIFT for a new vertex.
        If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line Then
            UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Right Angles:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "SHIFT")})
        Else
            UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Vertex Flip (if not at endpoint)"), ""})
            UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "New Vertex (if at endpoint)"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "SHIFT")})
        End If
        If ToolboxData(1).ShowShortcutLabel = True Then
            ttShow(ToHTMLTable(UserGuide, "1", "Cellpadding=""2""", ""), 220)
        End If

    End Sub

    Friend Sub ToolboxSelection_MouseEnter _
      (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim tabshortcut As String = "".PadLeft(5)
        Dim tabunderline As String = "".PadLeft(3)

        Dim UserGuide As New List(Of String())

        UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Stay Active:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CTRL")})
        UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Deselect:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "SHIFT")})
        UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Toggle Selection:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ALT")})
        ' The drag-direction box-select rows are added only when reverse select behaviour is on;
        ' the modifier-key rows are always listed.
        If WorkspacePref.ReverseSelectBehavior = True Then
            UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Select Completely Inside Box:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Drag Right")})
            UserGuide.Add(New String() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Select Partially Inside Box:"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Drag Left")})
        End If

        If ToolboxData(1).ShowShortcutLabel = True Then
            ttShow(ToHTMLTable(UserGuide, "1", "Cellpadding=""2""", ""), 200)

        End If

    End Sub

End Class
