Option Strict Off
Option Explicit On

Imports AFT.FTMath_Mod
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports Northwoods.Go
Imports System.Windows.Forms
Imports AFT.clsMsSql
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraLayoutFlow
Imports System.Drawing.Text
Imports System.Math
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils.Filtering.Internal
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports System.Drawing.Printing
Imports System.Management
Imports System.Text.RegularExpressions
Imports DevExpress.ClipboardSource.SpreadsheetML
Imports DevExpress.Utils.Design
Imports DevExpress.Utils.VisualEffects
Imports DevExpress.Drawing
Imports DevExpress.XtraCharts.Native

Partial Module Workspace_Mod
	''' <summary>
	''' Delete the current workspace.
	''' </summary>
	''' <param name="Prompt"></param>
	''' <param name="UndoingWkspcAdd"></param>
	''' <param name="OriginalActionSetType"></param>
	''' <param name="DupeSpcl"></param>
	''' <param name="ClearOutput"></param>
	''' <remarks></remarks>
	Friend Sub WorkspaceDelete(Optional Prompt As Boolean = True, Optional UndoingWkspcAdd As Boolean = False, Optional OriginalActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcDelete, Optional DupeSpcl As Boolean = False, Optional ClearOutput As Boolean = True, Optional DeleteHiddenObjects As Boolean = True)
		Dim s As String
		Dim WkspcSize As Integer
		Dim i As Integer
		Dim Response As DialogResult
		Dim n As Integer
		Dim ModelChanged As Integer
		Dim WorkspaceChanged As Integer
		Dim prevcursor As Cursor = Cursor.Current
		Cursor.Current = Cursors.WaitCursor

		FORMWorkspace.DiagramWS.AFTBoundsCompute(True)

		' With annotations selected, components are deselected so that only the annotations are
		' deleted.
		If Graphics.NumGraphAnnotationsSelected() > 0 Then
			' Graph annotations unlinked from objects will always be deleted.
			' (Only a pipe or junction can be selected as part of a group - never a graph
			' annotation.)
			' Check for and deselect any selected component.
			SelectedObjs.ClearSelectedJcts()
			SelectedObjs.ClearSelectedPipes()
		End If

		If _
		  ClearOutput _
		AndAlso _
			(SelectedObjs.NumSelectedJcts() > 0 Or SelectedObjs.NumSelectedPipes() > 0) _
		AndAlso _
			Not SuppressClearOutput _
		Then
			ClearOutputWindows(False, True, False, False, False)
		End If
		' Stays True until the deletions finish, so the output windows are cleared at most once
		' even if the deletion calls check this flag.
		SuppressClearOutput = True

		SelectedObjs.SortSelectedJcts()
		SelectedObjs.SortSelectedPipes()
		SelectedObjs.SortSelectedAnnotations()

		' If any of the selected objects are hidden and DeleteHiddenObjects is False,
		' deselect the hidden object(s) but keep the other selections.
		If DeleteHiddenObjects = False Then
			If SelectedObjs.AnyHiddenSelected Then
				Dim HiddenSelPipelist As New List(Of Integer)
				' Hidden items are collected first and removed in a second pass, so the selection
				' is not changed while it is being enumerated.
				For Each p As Integer In SelectedObjs.GetSelectedPipes
					' First find out if the pipe is visible.
					If PipeObj(p).GoPipe.VisibleInLayer = False Then
						' This pipe is not visible. Add the pipe index to the list
						' of selected pipes to be deselected.
						HiddenSelPipelist.Add(p)
					End If
				Next

				' Deselect the hidden selected pipes.
				For Each p As Integer In HiddenSelPipelist
					' This pipe is not visible. Remove the pipe index from the list
					' of selected pipes.
					SelectedObjs.RemoveSelectedPipe(p)
				Next


				Dim HiddenSelJctlist As New List(Of Integer)
				For Each j As Integer In SelectedObjs.GetSelectedJcts
					' First find out if the junction is visible.
					If JctObj(j).GoJunction.VisibleInLayer = False Then
						' This junction is not visible. Add the junction index to the
						' list of selected junctions to be deselected.
						HiddenSelJctlist.Add(j)
					End If
				Next

				' Deselect the hidden selected junctions.
				For Each j As Integer In HiddenSelJctlist
					' This junction is not visible. Remove the junction index from the
					' list of selected junctions.
					SelectedObjs.RemoveSelectedJct(j)
				Next
			End If
		End If

		' Save data for undo.
		BuildClipString(s, WkspcSize)
		' A zero size means the undo text was built; any other size leaves no undo data and takes
		' the abort path.
		If WkspcSize = 0 Then
			FORMWorkspace.UndoString = s
			FORMWorkspace.RedoFlag = False

			If Not DupeSpcl Then
				' Both branches record the same action; only the separate set is finalized here,
				' because an add being undone already owns an open set.
				If UndoingWkspcAdd Then
					' Do not create a separate undo set for delete; include delete
					' in previously created undo set for add.
					UndoRedoManager.AddAction_WorkspaceDelete(s, OriginalActionSetType, True)
				Else
					' Create a separate undo set for delete.
					UndoRedoManager.AddAction_WorkspaceDelete(s, OriginalActionSetType, True)
					UndoRedoManager.FinalizeUndoSet(False)
				End If
			End If
		Else
			s = ""
			FORMWorkspace.UndoString = ""
			FORMWorkspace.UndoFlag = editEnum.EditNone
			Cursor.Current = Cursors.Default
			If Err.Number = 14 Then
				s = "Information to undo the delete operation exceeds available memory. Continue without undo?"
				Response = ShowMessage(s, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
				If Response = DialogResult.Yes Then
					Resume ContinueWithoutUndo
				End If
			Else
				s = "The following error occurred performing this operation:" & vbNewLine & vbNewLine
				s = s & "".PadLeft(6) & ErrorToString(Err.Number)
					ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			' Only a plain delete added its own undo set, so only then is it removed.
			If Not DupeSpcl And Not UndoingWkspcAdd Then
				' If we're not duplicating workspace, and not
				' undoing addition of a workspace, remove the
				' dummy delete undo set just added.
				' When undoing addition of a workspace, workspace can never exceed memory.
				UndoRedoManager.RemoveTopUndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace)
			End If
			SuppressClearOutput = False
			Exit Sub
		End If
ContinueWithoutUndo:
		If SelectedObjs.NumSelectedJcts > 0 Then
			n = SelectedObjs.NumSelectedJcts
			' Walk each list from the last index down to 1, so that if a deletion drops that item
			' from the selection, the indices still to be visited do not shift.
			For i = n To 1 Step -1
				' Read the tag number before the junction is deleted, because the object is gone
				' afterwards and its tag must still be released.
				Dim tagNum As Integer = JctObj(SelectedObjs.GetSelectedJct(i)).Number
				SwitchAndDelJct(SelectedObjs.GetSelectedJct(i), ModelChanged, False, True)

				' Now, delete the tag from the tag register so it can be used again if desired.

				ComponentData.JctTagRegister.CleanUpOneDeletedTagNumber(tagNum)
			Next i
		End If

		If SelectedObjs.NumSelectedPipes > 0 Then
			n = SelectedObjs.NumSelectedPipes
			For i = n To 1 Step -1
				' Read the tag number before the pipe is deleted, for the same reason as for
				' junctions.
				Dim tagNum As Integer = PipeObj(SelectedObjs.GetSelectedPipe(i)).Number
				SwitchAndDelPipe(SelectedObjs.GetSelectedPipe(i), ModelChanged, True)

				' Now, delete the tag from the tag register so it can be used again if desired.

				ComponentData.PipeTagRegister.CleanUpOneDeletedTagNumber(tagNum)
			Next i
		End If

		If SelectedObjs.NumSelectedAnnotations > 0 Then
			WorkspaceChanged = 2
			n = SelectedObjs.NumSelectedAnnotations
			For i = n To 1 Step -1
				AnnotationMgr.SwitchAndDeleteAnnotation(SelectedObjs.GetSelectedAnnotation(i), False, True)
			Next i
			AnnotationMode = annotateEnums.annotateNone
		End If

		FORMWorkspace.DiagramWS.Selection.Clear()
		NoItemsSelected(True)
		' Connection status is recomputed only while object status is shown.
		If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
			AutoConnectAll(True, False)
		End If

		If ModelChanged Then SetModelStatus(False, False, True)

		ModelChangeEffect(-1, False, False)

		SuppressClearOutput = False

		' The run and checklist icons turn green only once every remaining object is defined.
		FORMMDI(3) = AreAllObjDefined()
		If FORMMDI(3) = True Then
			FORMMDIControls.rbCheckList.ImageOptions.Image = My.Resources.aft16_Button_Green_Circular
			FORMMenus.tb_Common_Run.Image = My.Resources.Run16
		End If

		' Duplicate and undo-add callers refresh the edit menus themselves.
		If Not DupeSpcl And Not UndoingWkspcAdd Then
			UpdateEditMenus()
		End If
		Cursor.Current = prevcursor

		Exit Sub

	End Sub

End Module
