' Handles the workspace form's drawing toolbox, mouse-wheel zoom, zoom track bar and
' click-to-renumber diagram. Toolbox handlers check demo and read-only limits before they change
' the shared WorkspaceMode, and setWorkspaceMode swaps the diagram's active tool to match. A click
' on the renumber diagram picks the nearest pipe, junction or label and turns it into a pipe or
' junction index. RenumberPipe then claims the next free tag from the renumberer's text boxes,
' swapping with any pipe that already holds it. RenumberFlag is held True for the whole renumber
' pass and cleared at its end.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports Northwoods.Go

Partial Friend Class Workspace_Form
	Inherits System.Windows.Forms.Form

	Private Sub ToolboxPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolboxPipe.MouseDown
		
		FORMMDI.SetActiveForm(Me)
		
		'make sure we can add pipes
		If Workspace_Mod.OKToAddNewPipe = False Then
			' Each refusal branch drops back to no mode, so the press never leaves a half-armed
			' pipe tool behind.
			WorkspaceMode = workspaceModeEnum.workspaceModeNone
		ElseIf DemoType = 3 Then
			msg = "Cannot add pipes or junctions in Demo Option 3. You may only open one of the 81 Example and Verification files provided."
			ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeNone
		ElseIf DemoType = 4 Then
			msg = "Users cannot add pipes or junctions in the " & AFTAppName & ". However, you may contact your local sales representative to request a full-evaluation license, or explore Example and Verification files which feature other types of systems."
			ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeNone

		ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag Then
			msg = "Pipes cannot be added in a read-only scenario."
			ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeNone
		ElseIf e.Clicks = 1 Then
			'first, disable current tool
			Dim Stay As Boolean = ToolboxPipe.Checked
			setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
			ToolboxPipe.Checked = Stay
			
			'clear selection
			DiagramWS.Selection.Clear()
			
			'set the toolbar to allow pipe
			If ToolboxPipe.Checked Then
				' A press on an already checked button turns pipe drawing off; otherwise Ctrl
				' chooses repeated drawing over a single pipe.
				WorkspaceMode = workspaceModeEnum.workspaceModeNone
			Else
				If My.Computer.Keyboard.CtrlKeyDown Then
					WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe
				Else
					WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe
				End If
			End If
		Else
			' A press with two or more clicks always arms repeated pipe drawing, with no Ctrl
			' check and no selection clear.
			WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe
		End If
	End Sub

	''' <summary>
	''' Unchecks all 29 junction toolbox buttons; setJctCheck only ever sets True, so it relies on
	''' this running first to leave one button checked.
	''' </summary>
	Private Sub clearJctCheck()
		IMGToolbox01.Checked = False
		IMGToolbox02.Checked = False
		IMGToolbox03.Checked = False
		IMGToolbox04.Checked = False
		IMGToolbox05.Checked = False
		IMGToolbox06.Checked = False
		IMGToolbox07.Checked = False
		IMGToolbox08.Checked = False
		IMGToolbox09.Checked = False
		IMGToolbox10.Checked = False
		IMGToolbox11.Checked = False
		IMGToolbox12.Checked = False
		IMGToolbox13.Checked = False
		IMGToolbox14.Checked = False
		IMGToolbox15.Checked = False
		IMGToolbox16.Checked = False
		IMGToolbox17.Checked = False
		IMGToolbox18.Checked = False
		IMGToolbox19.Checked = False
		IMGToolbox20.Checked = False
		IMGToolbox21.Checked = False
		IMGToolbox22.Checked = False
		IMGToolbox23.Checked = False
		IMGToolbox24.Checked = False
		IMGToolbox25.Checked = False
		IMGToolbox26.Checked = False
		IMGToolbox27.Checked = False
		IMGToolbox28.Checked = False
		IMGToolbox29.Checked = False
	End Sub

	''' <summary>
	''' Button numbers do not follow the enum order (for example an air valve maps to button 25, a
	''' separator to 26), and a type with no case here leaves every button unchecked.
	''' </summary>
	Private Sub setJctCheck(ByVal jctType As JunctionTypeEnum)
		Select Case jctType
			Case JunctionTypeEnum.AIR_VALVE
				IMGToolbox25.Checked = True
			Case JunctionTypeEnum.BRANCH
				IMGToolbox01.Checked = True
			Case JunctionTypeEnum.TANK
				IMGToolbox02.Checked = True
			Case JunctionTypeEnum.FLOW_KNOWN
				IMGToolbox03.Checked = True
			Case JunctionTypeEnum.PRESSURE_KNOWN
				IMGToolbox04.Checked = True
			Case JunctionTypeEnum.AREA_CHANGE
				IMGToolbox05.Checked = True
			Case JunctionTypeEnum.ELBOW
				IMGToolbox06.Checked = True
			Case JunctionTypeEnum.TEE_AND_WYE
				IMGToolbox07.Checked = True
			Case JunctionTypeEnum.VALVE
				IMGToolbox08.Checked = True
			Case JunctionTypeEnum.CONTROL_VALVE
				IMGToolbox09.Checked = True
			Case JunctionTypeEnum.CHECK_VALVE
				IMGToolbox10.Checked = True
			Case JunctionTypeEnum.DEAD_END
				IMGToolbox11.Checked = True
			Case JunctionTypeEnum.ORIFICE
				IMGToolbox12.Checked = True
			Case JunctionTypeEnum.VENTURI
				IMGToolbox13.Checked = True
			Case JunctionTypeEnum.SCREEN_LOSS
				IMGToolbox14.Checked = True
			Case JunctionTypeEnum.HEAT_EXCH
				IMGToolbox15.Checked = True
			Case JunctionTypeEnum.SPRAY
				IMGToolbox16.Checked = True
			Case JunctionTypeEnum.PUMP
				IMGToolbox17.Checked = True
			Case JunctionTypeEnum.JET_PUMP
				IMGToolbox18.Checked = True
			Case JunctionTypeEnum.VOLUME_BALANCE
				IMGToolbox19.Checked = True
			Case JunctionTypeEnum.GENCOMP
				IMGToolbox20.Checked = True
			Case JunctionTypeEnum.RELIEF_VALVE
				IMGToolbox21.Checked = True
			Case JunctionTypeEnum.GAS_ACCUMULATOR
				IMGToolbox22.Checked = True
			Case JunctionTypeEnum.LIQUID_ACCUMULATOR
				IMGToolbox23.Checked = True
			Case JunctionTypeEnum.SURGE_TANK
				IMGToolbox24.Checked = True
			Case JunctionTypeEnum.SEPARATOR_JCT
				IMGToolbox26.Checked = True
			Case JunctionTypeEnum.THREE_WAY_VALVE
				IMGToolbox27.Checked = True
			Case JunctionTypeEnum.WEIR
				IMGToolbox28.Checked = True
			Case JunctionTypeEnum.TURBINE
				IMGToolbox29.Checked = True
		End Select
	End Sub

	Private Sub ToolboxAnnotation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolboxAnnotation.Click
		Dim tbl As ToolStripButton
		If DemoType = 4 Then
			msg = "Users cannot add annotations in the " & AFTAppName & ". However, you may contact your local sales representative to request a full-evaluation license, or explore Example and Verification files which feature other types of systems."
			ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeNone
		ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag Then
			msg = "Annotations cannot be added in a read-only scenario."
			ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeNone
		Else
			DiagramWS.Selection.Clear()

			Dim i As Integer
			DiagramWS.Selection.Clear()
			' Every annotation, 1 through NumAnnotations, is deselected and dropped from the
			' selected-object set before a new one is placed; with zero annotations the loop does
			' not run.
			For i = 1 To AnnotationMgr.NumAnnotations
				AnnotationMgr.Annotation(i).Selected = False
				SelectedObjs.RemoveSelectedAnnotation(i)
			Next i

			FORMMDI.SetActiveForm(Me)
			tbl = CType(sender, ToolStripButton)
			' The annotation type menu opens just under the clicked button, at its left edge and
			' bottom edge.
			ContextMenuStrip1.Show(ToolStrip1, New Point(tbl.Bounds.X, tbl.Bounds.Y + tbl.Bounds.Height))
		End If
	End Sub

	Private Sub ToolboxGraphAnnotation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolboxGraphAnnotation.Click
		If DemoType = 4 Then
			msg = "Users cannot add graph annotations in the " & AFTAppName & ". However, you may contact your local sales representative to request a full-evaluation license, or explore Example and Verification files which feature other types of systems."
			ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeNone
		ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag Then
			msg = "Graph Annotations cannot be added in a read-only scenario."
			ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeNone
		Else
			DiagramWS.Selection.Clear()

			Dim i As Integer
			' Same deselection as the plain annotation tool, but this tool arms graph annotate
			' mode directly instead of opening a menu.
			For i = 1 To AnnotationMgr.NumAnnotations
				AnnotationMgr.Annotation(i).Selected = False
				SelectedObjs.RemoveSelectedAnnotation(i)
			Next i
			FORMMDI.SetActiveForm(Me)
			WorkspaceMode = workspaceModeEnum.workspaceModeGraphAnnotate
		End If
	End Sub

	'Workspace style is maintained at the application level in DevExpress
	Public Sub SetToolstripStyle()
	End Sub

	''' <summary>
	''' Pan is a toggle; Prepaste resets the diagram tool but leaves the pan and pointer buttons
	''' alone; every other mode, including None, resets to the default tool with the pointer button
	''' checked.
	''' </summary>
	Public Sub setWorkspaceMode(ByVal mode As workspaceModeEnum)
		Select Case mode
			Case workspaceModeEnum.workspaceModePan
				If WorkspaceMode = workspaceModeEnum.workspaceModePan Then
					'turn off pan
					DiagramWS.Tool.Stop()
					' The running tool is stopped before the default tool replaces it and is
					' started, so it can end its current gesture.
					DiagramWS.Tool = DiagramWS.DefaultTool
					DiagramWS.Tool.Start()
					FORMMenus.tsbPan.Checked = False
					FORMMenus.tsbPoint.Checked = True
					WorkspaceMode = workspaceModeEnum.workspaceModeNone
				Else
					'set the toolbar to allow pan
					DiagramWS.Tool = New RENVEVIAPan(DiagramWS)
					DiagramWS.Tool.Start()
					FORMMenus.tsbPan.Checked = True
					FORMMenus.tsbPoint.Checked = False
					WorkspaceMode = workspaceModeEnum.workspaceModePan
				End If
				Exit Sub
			Case workspaceModeEnum.workspaceModePrepaste
				DiagramWS.Tool.Stop()
				DiagramWS.Tool = DiagramWS.DefaultTool
				DiagramWS.Tool.Start()
				WorkspaceMode = workspaceModeEnum.workspaceModePrepaste
			Case Else
				'set the toolbar to nomode
				DiagramWS.Tool.Stop()
				DiagramWS.Tool = DiagramWS.DefaultTool
				DiagramWS.Tool.Start()
				FORMMenus.tsbPan.Checked = False
				FORMMenus.tsbPoint.Checked = True
				WorkspaceMode = workspaceModeEnum.workspaceModeNone

		End Select
	End Sub

	''' <summary>
	''' An index of -1 is replaced by a fixed large value rather than stepped; any other value moves
	''' by direction, +1 or -1 from the wheel handler.
	''' </summary>
	Public Sub ChangeISOPointIndex(ByVal direction As Integer)
		If ISOPointIndex = -1 Then
			ISOPointIndex = 1073741824
		Else
			ISOPointIndex = ISOPointIndex + direction
		End If
	End Sub


	Private Sub DiagramWS_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramWS.MouseWheel
		If DisableMouseWheel Then
			Exit Sub
		End If
		' While FirstDrag is set, the wheel steps the ISO point index and repaints instead of
		' zooming.
		If FirstDrag Then
			If e.Delta > 0 Then
				ChangeISOPointIndex(1)
			Else
				ChangeISOPointIndex(-1)
			End If
			DiagramWS.Invalidate()
		Else
			' Zoom only runs when no mouse button is held, so a wheel turn during a drag does not
			' rescale.
			If e.Button = System.Windows.Forms.MouseButtons.None Then 'Zoom if wheel up; unzoom if wheel down
				Dim ev As GoInputEventArgs
				Dim docPosition As PointF
				Dim newScale As Single


				ev = DiagramWS.LastInput
				docPosition = DiagramWS.DocPosition

				' The scale grows in proportion to the wheel delta: at scale 1.0 a delta of 120
				' gives 1 + 120/2400 = 1.05, and -120 gives 0.95.
				newScale = DiagramWS.DocScale * (1 + ev.Delta / 2400.0F)
				' The result is clamped to between 0.00000001 and 2.0, so repeated wheel-up stops
				' at 200 percent.
				If newScale > 2.0 Then
					newScale = 2.0
				End If
				If newScale < 0.00000001 Then
					newScale = 0.00000001
				End If

				DiagramWS.DocScale = newScale

				' The view point under the cursor is mapped back to the document after rescaling,
				' and the document position is shifted by the difference; the document point under
				' the mouse therefore does not move.
				Dim newDocUnderMouse As PointF = DiagramWS.ConvertViewToDoc(ev.ViewPoint)
				' keep the point under the mouse stationary while zooming in or out.
				DiagramWS.DocPosition = New PointF(docPosition.X + ev.DocPoint.X - newDocUnderMouse.X, docPosition.Y + ev.DocPoint.Y - newDocUnderMouse.Y)

			End If
		End If
	End Sub

	Private Sub SetAllJunctionColorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAllJunctionColorsToolStripMenuItem.Click
		Dim colorDlg As New ColorDialog
		colorDlg.FullOpen = True
		If colorDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			' Colors are loaded first, then the toolbox is laid out, and only then are the
			' workspace icons and junction images redrawn from the new colors.
			LoadToolboxColors(colorDlg.Color)
			Call ArrangeWorkspaceToolbox()
			UpdateWorkspaceJunctionIcons()
			UpdateJctImages()
		End If
	End Sub

	Private Sub cmToolbar_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmToolbar.Opening

		' Classic icon style hides the color menu item and its separator.
		If WorkspacePref.JctIconStyle = JctIconStyleEnum.jcticonstyleClassic Then
			SetAllJunctionColorsToolStripMenuItem.Visible = False
			tbsepColor.Visible = False
		Else
			SetAllJunctionColorsToolStripMenuItem.Visible = True
			tbsepColor.Visible = True
		End If

	End Sub

	Friend Sub IconRotations(Old As Boolean)
		Dim rotateForm As New IconRotateSet_Form
		rotateForm.StartPosition = FormStartPosition.CenterScreen
		rotateForm.LoadOld = Old

		' The dialog runs modally and is disposed as soon as it closes.
		rotateForm.ShowDialog()
		rotateForm.Dispose()
	End Sub

	Private Sub tb_ZoomFit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tb_ZoomFit.ItemClick
		FORMMenus.DoZoom("Fit", DiagramWS)
	End Sub

	Private Sub tb_ZoomGlobalTrack_ValueChanged1(sender As Object, e As EventArgs) Handles tb_ZoomGlobalTrack.EditValueChanged
		' The zoom is only applied while the enable flag is set, but the step size below is
		' updated either way.
		If tb_ZoomGlobalTrackEnable = True Then
			FORMMenus.DoZoom(tb_ZoomGlobalTrack.EditValue.ToString, DiagramWS)
		End If
		' Above 20 the track bar steps by 10; at 20 or below it steps by 1.
		If tb_ZoomGlobalTrack.EditValue > 20 Then
			RepositoryItemZoomTrackBar1.SmallChange = 10
		ElseIf tb_ZoomGlobalTrack.EditValue <= 20 And tb_ZoomGlobalTrack.EditValue >= 10 Then
			RepositoryItemZoomTrackBar1.SmallChange = 1
		ElseIf tb_ZoomGlobalTrack.EditValue < 10 Then
			RepositoryItemZoomTrackBar1.SmallChange = 1
		End If
	End Sub


	Private Sub RepositoryItemZoomTrackBar1_ButtonPressed(sender As Object, e As ButtonPressedEventArgs) Handles RepositoryItemZoomTrackBar1.ButtonPressed
		' Snaps the value down to a multiple of the step: 37 with a step of 10 becomes 30, and
		' with a step of 1 nothing changes.
		tb_ZoomGlobalTrack.EditValue = tb_ZoomGlobalTrack.EditValue - (tb_ZoomGlobalTrack.EditValue Mod RepositoryItemZoomTrackBar1.SmallChange)
	End Sub

	Private Sub tb_Zoom100_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tb_Zoom100.ItemClick
		FORMMenus.DoZoom("100", DiagramWS)
	End Sub


	Private Sub DiagramRenumber_MouseUp(sender As Object, e As Windows.Forms.MouseEventArgs) Handles DiagramRenumber.MouseUp
		' Resetting the overview rectangle to zero size on mouse up keeps a drag on the renumber
		' view from leaving a selection box.
		DiagramRenumber.OverviewRect.Size = New Size(0, 0)
	End Sub
	Private Sub DiagramRenumber_Click(sender As Object, e As EventArgs) Handles DiagramRenumber.Click
		Dim isPipe As Boolean
		Dim isJct As Boolean
		Dim o As GoObject
		Dim PipeFlag As GoObject
		Dim LabelFlag As GoObject
		Dim Key As GoObject
		Dim PipeNO As Integer
		Dim Jid As Integer
		Dim r As New RectangleF()

		' The pick box is 6 by 6 document units starting 4 units up and left of the click, so it
		' runs from X-4 to X+2, and likewise for Y.
		r.Location = New PointF(DiagramRenumber.LastInput.DocPoint.X - 4, DiagramRenumber.LastInput.DocPoint.Y - 4)
		r.Size = New SizeF(6, 6)
		' At most 10 objects are collected; when several of one kind are hit, the last one in the
		' loop wins.
		Dim l As GoCollection = DiagramRenumber.Observed.PickObjectsInRectangle(True, True, r, CType(2, GoPickInRectangleStyle), Nothing, 10)
		Dim old As Boolean = False
		' An ObjectRenumber option of 0 means junctions are renumbered; any value above 0 means
		' pipes.
		If GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) = 0 Then
			old = True
		End If
		For Each o In l
			If TypeOf o Is AFTView_Pipe Then
				Dim p As AFTView_Pipe = CType(o, AFTView_Pipe)
				' A pipe counts only if its line really crosses the pick box, not just its
				' bounding area.
				If p.PipeIntersectsRectangle(r) Then

					PipeFlag = o
				End If
			ElseIf TypeOf o Is AFTView_Junction Or TypeOf o Is AFTDiagramImage Then
				Key = o
			ElseIf TypeOf o Is AFTDiagramLabel Then
				LabelFlag = o
			End If
		Next o
		If Key Is Nothing Then
			'Do Nothing
		Else
			' In junction mode a hit junction or image replaces any label; in pipe mode a hit pipe
			' replaces it, so a bare label is used only when neither was found.
			If old Then
				LabelFlag = Key
			End If
		End If
		If PipeFlag Is Nothing Then
			'Do Nothing
		Else
			If Not old Then
				LabelFlag = PipeFlag
			End If
		End If
		isPipe = False
		isJct = False
		RenumberFlag = True
		' Select Case True takes the first matching type test; a link or image resolves through
		' its Parent, and a label through ParentObj, to the owning pipe or junction index.
		Select Case True
			Case TypeOf LabelFlag Is AFTView_Pipe
				PipeNO = CType(LabelFlag, AFTView_Pipe).AFTPipe.PipeIndex
				isPipe = True
			Case TypeOf LabelFlag Is AFTDiagramPipeRealLink
				PipeNO = CType(LabelFlag.Parent, AFTView_Pipe).AFTPipe.PipeIndex
				isPipe = True
			Case TypeOf LabelFlag Is AFTView_Junction
				Jid = CType(LabelFlag, AFTView_Junction).AFTJunction.JctIndex
				isJct = True
			Case TypeOf LabelFlag Is AFTDiagramImage
				Jid = CType(LabelFlag.Parent, AFTView_Junction).AFTJunction.JctIndex
				isJct = True
			Case TypeOf LabelFlag Is AFTDiagramLabel
				If TypeOf CType(LabelFlag, AFTDiagramLabel).ParentObj Is AFTView_Junction Then
					Jid = CType(CType(LabelFlag, AFTDiagramLabel).ParentObj, AFTView_Junction).AFTJunction.JctIndex
					isJct = True
				ElseIf TypeOf CType(LabelFlag, AFTDiagramLabel).ParentObj Is AFTView_Pipe Then
					PipeNO = CType(CType(LabelFlag, AFTDiagramLabel).ParentObj, AFTView_Pipe).AFTPipe.PipeIndex
					isPipe = True
				End If
		End Select

		If isJct Then
			' The option is read again here, so a junction is renumbered only in junction mode and
			' a pipe only in pipe mode.
			If GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) = 0 Then
				ClearOutputWindows(False, True, False, False, False)
				RenumberJct(Jid)
			End If
		ElseIf isPipe Then
			If GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) > 0 Then
				ClearOutputWindows(False, True, False, False, False)
				RenumberPipe(PipeNO)
			End If
		End If

		'Update ToolboxTag to ensure that new tag is recognized, as well
		'as references to objects are organized properly.
		Call ApplyCurrentLayersToWorkspace()

		RenumberFlag = False
	End Sub

	''' <summary>
	''' Takes the next tag from the renumberer's Next Number box and gives it to the pipe, then
	''' writes the following tag back to the box.
	''' </summary>
	Private Sub RenumberPipe(ByRef PipeIndex As Integer)

		Dim NewTag As Integer
		Dim OldTag As Integer
		Dim Found As Boolean = False
		With FORMMDI.Renumberer
			Dim thisTag As String = .TXT_NextNumber.Text
			NewTag = CommonNumbers.CLong(thisTag)
		End With

		If PipeIndex > 0 Then
			Dim invalidated As Integer
			Dim JctNo As Integer
			Dim SameIxDiffTagPipeNo As Integer
			Dim TagAssign As Boolean
			' The pipe already has the next number: options 2 and above keep that tag and go on to
			' the junction step, while lower options only advance the box and return.
			If PipeObj(PipeIndex).Number = NewTag Then
				'If tank and first keeptag option, treat is as a new object
				If GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) >= 2 Then
					Found = True
				Else
					'Do nothing keep tag and continue
					NewTag = CLng(NewTag) + CommonNumbers.CLong(FORMMDI.Renumberer.TXT_RenumberIncrement.Text)
					' Tags wrap inside 1 to 99999: with increment 1, 99999 becomes 1, and with
					' increment -1, 1 becomes 99999.
					If NewTag > 99999 Then
						NewTag = 1
					ElseIf NewTag <= 0 Then
						NewTag = 99999
					End If
					FORMMDI.Renumberer.TXT_NextNumber.Text = CommonStrings.ToSTR(NewTag)
					Return
				End If
			End If
			' With conflict option 0, a tag held by another pipe may be taken by swapping tags,
			' unless a parent scenario already uses it.
			If GetOption(FORMMDI.Renumberer.FRM_NumberConflicts, -1) = 0 Then
				TagAssign = True
			Else
				TagAssign = False
			End If
			Do While Not Found
				SameIxDiffTagPipeNo = Workspace_Mod.PipeIndexFromTag(NewTag)
				If SameIxDiffTagPipeNo > 0 Then
					If TagAssign And Not PipeTagRegister.IsTagUsedInAParentScenario(NewTag) Then
						OldTag = PipeObj(PipeIndex).Number 'Tag Being Assigned
						' The other pipe is parked at 100000, outside the 1 to 99999 range, so no
						' two pipes ever share the target tag during the swap; each change is
						' recorded with AddTagChange.
						FORMMDI.Renumberer.AddTagChange(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(SameIxDiffTagPipeNo).Number, 100000)
						PipeObj(SameIxDiffTagPipeNo).Number = 100000
						'Update all connected junctions References
						invalidated = PipeObj(SameIxDiffTagPipeNo).SetConnectedJcts(True)
						Found = True
					Else
						Found = False
					End If
				Else
					' When no pipe in this scenario holds the tag, it is used only if the tag
					' register has no entry for it.
					If ComponentData.PipeTagRegister.GetTagRegIndex(NewTag) < 0 Then
						Found = True
					Else
						Found = False
					End If
				End If
				If Found Then
					FORMMDI.Renumberer.AddTagChange(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(PipeIndex).Number, NewTag)
					PipeObj(PipeIndex).Number = NewTag
					invalidated = PipeObj(PipeIndex).SetConnectedJcts(True)
					PipeObj(PipeIndex).UpdateLabel(True)
					' To finish the swap, the displaced pipe is moved from the parked tag to this
					' pipe's old tag, and its junction links and label are refreshed.
					If SameIxDiffTagPipeNo > 0 Then
						FORMMDI.Renumberer.AddTagChange(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, 100000, OldTag)
						PipeObj(SameIxDiffTagPipeNo).Number = OldTag
						invalidated = PipeObj(SameIxDiffTagPipeNo).SetConnectedJcts(True)
						PipeObj(SameIxDiffTagPipeNo).UpdateLabel(True)
					End If
				End If
				' A refused tag steps by the increment and wraps, and the loop tries again.
				If Not Found Then
					NewTag = CLng(NewTag) + CommonNumbers.CLong(FORMMDI.Renumberer.TXT_RenumberIncrement.Text)
					If NewTag > 99999 Then
						NewTag = 1
					ElseIf NewTag <= 0 Then
						NewTag = 99999
					End If
				End If
			Loop
			' With option 2 or 3 the number just used is written to the box, and then the pipe's
			' upstream (2) or downstream (3) junction is renumbered.
			If GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) >= 2 Then
				FORMMDI.Renumberer.TXT_NextNumber.Text = CommonStrings.ToSTR(NewTag)
				If GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) = 2 Then
					JctNo = PipeObj(PipeIndex).UpstreamJctIndex
					Call RenumberJct(JctNo)
				ElseIf GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) = 3 Then
					JctNo = PipeObj(PipeIndex).DownstreamJctIndex
					Call RenumberJct(JctNo)
				End If
			End If
			' The box is written last from the local NewTag, one increment past the tag given to
			' the pipe, so that value replaces whatever the box held after the junction step.
			NewTag = CLng(NewTag) + CommonNumbers.CLong(FORMMDI.Renumberer.TXT_RenumberIncrement.Text)
			If NewTag > 99999 Then
				NewTag = 1
			ElseIf NewTag <= 0 Then
				NewTag = 99999
			End If
			FORMMDI.Renumberer.TXT_NextNumber.Text = CommonStrings.ToSTR(NewTag)
		End If
	End Sub
End Class
