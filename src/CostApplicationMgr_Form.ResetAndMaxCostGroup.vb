' Form logic for the cost-application grid. It resets a category's rows to their starting values,
' applies the current or default settings across chosen objects, and keeps junctions' max-cost
' group assignments in step. Buttons and grid handlers read the category and item from the current
' row's RowData ID string. They then push each cell change through GRD_CostApply_AfterEdit, so
' every edit follows the same update path as a typed edit. Bulk changes ask for confirmation first
' and then hand off to ApplyGlobalGridChanges.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraNavBar
Imports Northwoods.Go
Imports System.ComponentModel

Partial Friend Class CostApplicationMgr_Form
	Inherits System.Windows.Forms.Form
	Friend AFTComboBoxesInitialized As Boolean
	
	''' <summary>
	''' Resets the items of the category that the grid's current row belongs to. Each case writes a
	''' value into column 2 and then calls GRD_CostApply_AfterEdit, so the reset follows the same
	''' path as a user edit.
	''' </summary>
	Private Sub BTN_ResetCategory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ResetCategory.Click
		Dim iResetObj As Integer
		Dim Cancel As Boolean
		' In EXE_Mode, runtime errors are ignored and execution continues with the next statement.
		' A failing row does not stop the rest of the reset.
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		'If the user has typed a value into the cell but
		'not yet hit enter or tabbed out, do so now so the
		'reset starts with the current cell value (otherwise
		'the click event causes the cell to lose focus and the pending
		'typed value gets lost)
		If (RowOnFocus > 0 And ColOnFocus > 0) Then
			Dim ValidateArgs As New C1.Win.C1FlexGrid.ValidateEditEventArgs(RowOnFocus, ColOnFocus, Cancel)
			GRD_CostApply_ValidateEdit(Me.GRD_CostApply, ValidateArgs)
			' If validation rejects the pending value, the whole reset is abandoned, so no
			' category row is touched.
			If ValidateArgs.Cancel Then Exit Sub
			Call GRD_CostApply_AfterEdit(Me.GRD_CostApply, New C1.Win.C1FlexGrid.RowColEventArgs(RowOnFocus, ColOnFocus))
		End If
		
		With Me.GRD_CostApply
			' The category is decoded from the current row's RowData ID, so the reset always acts
			' on the section the cursor is in.
			Select Case GetCategoryFromID(CStr(.RowData(.Row)))
				
				Case catEnum.catCostDBs, catEnum.catEnergyCostDBs 'Set the current (first) junction or pipe entry in group to the type and make sure the database is not specified
					'Find the first junction or pipe entry in the current category
					Dim iFirstRowOfItem As Integer = FindFirstRowOfCategory()
					' This scan begins at the category's first row, not the row after it. The
					' first row whose item string is "A" is selected at column 1 and clicked
					' programmatically, so the click handler applies the type and clears the
					' database. Only that one row is handled.
					For iResetObj = iFirstRowOfItem To .Rows - 1
						If GetItemStringFromID(CStr(.RowData(iResetObj))) = "A" Then
							.Row = iResetObj
							.Col = 1
							Call GRD_CostApply_Click(Me.GRD_CostApply, New System.EventArgs())
							Exit For
						End If
					Next iResetObj
					
				Case catEnum.catMultipliers 'Set the multipliers to either the percent or the unit multiplier
					'Find the first junction or pipe entry in the current category
					Dim iFirstRowOfItem As Integer = FindFirstRowOfCategory()
					' The scan starts one row below the category's first row and stops at the
					' first row whose item is "None". It therefore covers only the item rows that
					' follow until that row. Every row in between is rewritten.
					For iResetObj = iFirstRowOfItem + 1 To .Rows - 1
						Select Case GetItemStringFromID(CStr(.RowData(iResetObj)))
							Case "None" 'Do nothing
								Exit For
							Case "U" 'Set to unit multiplier
								.TextMatrix(iResetObj, 2) = "Percent"
								Call GRD_CostApply_AfterEdit(Me.GRD_CostApply, New C1.Win.C1FlexGrid.RowColEventArgs(iResetObj, 2))
							Case Else 'Set to percent multiplier
								.TextMatrix(iResetObj, 2) = "100"
								Call GRD_CostApply_AfterEdit(Me.GRD_CostApply, New C1.Win.C1FlexGrid.RowColEventArgs(iResetObj, 2))
						End Select
					Next iResetObj
					
				Case catEnum.catMaxCostGroups
					'Find the first junction in the current category
					Dim iFirstRowOfItem As Integer = FindFirstRowOfCategory()
					' Same bounds as the multiplier loop. Every item row after the category's
					' first row is set to "None" until a row whose own item is "None" is met.
					For iResetObj = iFirstRowOfItem + 1 To .Rows - 1
						If GetItemStringFromID(CStr(.RowData(iResetObj))) = "None" Then
							Exit For
						Else
							.TextMatrix(iResetObj, 2) = "None"
							Call GRD_CostApply_AfterEdit(GRD_CostApply, New C1.Win.C1FlexGrid.RowColEventArgs(iResetObj, 2))
						End If
					Next iResetObj
					
				Case catEnum.catService
					'Find the first junction or pipe entry in the current category
					Dim iFirstRowOfItem As Integer = FindFirstRowOfCategory()
					' Rows with item "U" get the text "years" and all other item rows are cleared
					' to an empty string. The scan stops at the first "None" item.
					For iResetObj = iFirstRowOfItem + 1 To .Rows - 1
						Select Case GetItemStringFromID(CStr(.RowData(iResetObj)))
							Case "None" 'Do nothing
								Exit For
							Case "U" 'Set value to years
								.TextMatrix(iResetObj, 2) = "years"
								Call GRD_CostApply_AfterEdit(Me.GRD_CostApply, New C1.Win.C1FlexGrid.RowColEventArgs(iResetObj, 2))
							Case Else
								.TextMatrix(iResetObj, 2) = ""
								Call GRD_CostApply_AfterEdit(Me.GRD_CostApply, New C1.Win.C1FlexGrid.RowColEventArgs(iResetObj, 2))
						End Select
					Next iResetObj
			End Select
		End With
	End Sub
	
	
	Private Sub CMB_ExpandCollapse_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ExpandCollapse.SelectedIndexChanged
		' The outline level passed to the grid is the index returned for the selected combo item.
		' Selecting cell (0,0) afterwards moves the cursor off the rows that may have been
		' collapsed.
		GRD_CostApply.Outline(CMB_ExpandCollapse.RENVEVIAListGetIndex(CMB_ExpandCollapse.SelectedItem.Name))
		GRD_CostApply.Select(0, 0)
	End Sub

	Private Sub CostApplyMgrForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000

		' Ctrl+K is tested first and has an empty branch, so that combination never reaches the F1
		' check. F1 reuses the Help button's click handler.
		If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
			BTN_Help_Click(BTN_Help, New System.EventArgs())
		End If
	End Sub
	
	''' <summary>
	''' Sets junction sorting to "by type" in both the field and its option button, so they agree
	''' from the start. In the viewer build, OK is hidden and disabled, Cancel is relabelled "Close"
	''' and the read-only label is shown.
	''' </summary>
	Private Sub CostApplyMgrForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		SetFonts((Me))

		mvarJctSortType = jctsortEnum.jctsortByType
		Me.OPT_SortJcts_Type.Checked = True
		Me.GRD_CostApply.ShowButtons = ShowButtonsEnum.Always
		If ViewerVersion Then
			With Me.BTN_OK
				.Enabled = False
				.Visible = False
			End With
			Me.BTN_Cancel.Text = "Close"
			Me.LBL_ReadOnly.Visible = True
		End If
		
	End Sub

	''' <summary>
	''' Reports and optionally applies the effect of moving the junction at CurrentJctIndex from
	''' OldGroupName to NewGroupName for one cost type. Group indices are looked up in the group
	''' type that matches both the junction type and the cost type. Any other junction type leaves
	''' both indices at 0, and the result stays CstGrpChngNoChange. When UpdateToNewGroup is False,
	''' nothing is modified and only the result is returned.
	''' </summary>
	Private Function CheckJctsInMaxCostGroup(ByRef CurrentJctIndex As Integer, ByRef CostType As optobjCostTypeEnum, ByRef OldGroupName As String, ByRef NewGroupName As String, ByRef UpdateToNewGroup As Boolean) As CstGrpChngEnum

		Dim NewGroupIndex As Integer
		Dim OldGroupIndex As Integer

		CheckJctsInMaxCostGroup = CstGrpChngEnum.CstGrpChngNoChange
		Select Case JctObj(CurrentJctIndex).JctType
			Case 17 'Pump
				Select Case CostType
					Case optobjCostTypeEnum.optobjCostTypeMaterial
						OldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(OldGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
						NewGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(NewGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
					Case optobjCostTypeEnum.optobjCostTypeInstallation
						OldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(OldGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
						NewGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(NewGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
					Case optobjCostTypeEnum.optobjCostTypeMaintenance
						OldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(OldGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
						NewGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(NewGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
				End Select
			Case 9 'Control valve
				Select Case CostType
					Case optobjCostTypeEnum.optobjCostTypeMaterial
						OldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(OldGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
						NewGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(NewGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
					Case optobjCostTypeEnum.optobjCostTypeInstallation
						OldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(OldGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
						NewGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(NewGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
					Case optobjCostTypeEnum.optobjCostTypeMaintenance
						OldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(OldGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
						NewGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(NewGroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
				End Select
		End Select

		' New name not found but old group found: the members of the old group are checked. For
		' example, if old group 3 has three members including the current junction, the other two
		' are compared. If either one is not already in NewGroupName, the result is
		' CstGrpChngToNone.
		If NewGroupIndex = 0 And OldGroupIndex > 0 Then
			With ComponentData.WkspGroups(OldGroupIndex)
				Dim NumGroupObjects As Integer = .NumJcts
				For ObjectCount As Integer = 1 To NumGroupObjects
					Dim GroupJctIndex As Integer = JctIndexFromTag(.JctTag(ObjectCount))
					' Tags that resolve to index 0, and the current junction itself, are skipped.
					' The caller handles the current junction.
					If GroupJctIndex <> CurrentJctIndex And GroupJctIndex > 0 Then
						If JctObj(GroupJctIndex).GetMaxCostGroup(CostType) <> NewGroupName Then
							CheckJctsInMaxCostGroup = CstGrpChngEnum.CstGrpChngToNone
							If UpdateToNewGroup Then
								'Adjust optimization parameter
								If JctObj(GroupJctIndex).SpecificJunctionType.OptimizeFlag < JctObj(CurrentJctIndex).SpecificJunctionType.OptimizeFlag Then
									JctObj(GroupJctIndex).SpecificJunctionType.OptimizeFlag = JctObj(CurrentJctIndex).SpecificJunctionType.OptimizeFlag
								End If
								JctObj(GroupJctIndex).SetMaxCostGroup(CostType, NewGroupName)
							End If
						End If
					End If
				Next ObjectCount
			End With
		ElseIf NewGroupIndex > 0 Then
			' When both groups exist and updating is on, every other member of the old group is
			' relabelled to the new name first. This step does not adjust OptimizeFlag.
			If OldGroupIndex > 0 And UpdateToNewGroup Then
				With ComponentData.WkspGroups(OldGroupIndex)
					Dim NumGroupObjects As Integer = .NumJcts
					For ObjectCount As Integer = 1 To NumGroupObjects
						Dim GroupJctIndex As Integer = JctIndexFromTag(.JctTag(ObjectCount))
						If GroupJctIndex <> CurrentJctIndex And GroupJctIndex > 0 Then
							JctObj(GroupJctIndex).SetMaxCostGroup(CostType, NewGroupName)
						End If
					Next ObjectCount
				End With
			End If
			' Members of the new group whose stored group differs from NewGroupName produce
			' CstGrpChngToNewGroup. When updating, they are aligned in the same way as in the
			' "none" branch.
			With ComponentData.WkspGroups(NewGroupIndex)
				Dim NumGroupObjects As Integer = .NumJcts
				For ObjectCount As Integer = 1 To NumGroupObjects
					Dim GroupJctIndex As Integer = JctIndexFromTag(.JctTag(ObjectCount))
					If GroupJctIndex <> CurrentJctIndex And GroupJctIndex > 0 Then
						If JctObj(GroupJctIndex).GetMaxCostGroup(CostType) <> NewGroupName Then
							CheckJctsInMaxCostGroup = CstGrpChngEnum.CstGrpChngToNewGroup
							If UpdateToNewGroup Then
								'Adjust optimization parameter
								If JctObj(GroupJctIndex).SpecificJunctionType.OptimizeFlag < JctObj(CurrentJctIndex).SpecificJunctionType.OptimizeFlag Then
									JctObj(GroupJctIndex).SpecificJunctionType.OptimizeFlag = JctObj(CurrentJctIndex).SpecificJunctionType.OptimizeFlag
								End If
								JctObj(GroupJctIndex).SetMaxCostGroup(CostType, NewGroupName)
							End If
						End If
					End If
				Next ObjectCount
			End With
		End If
	End Function

	
	''' <summary>
	''' Applies the current row's data to other objects. The option buttons choose the scope of data
	''' (item, category or all) and the targets (this object, its type, or all objects). An object
	''' number of -1 means "every object" of iChangeObjType. Type 0 is treated as pipes.
	''' </summary>
	Private Sub BTN_ChangeData_UseCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ChangeData_UseCurrent.Click
		Dim iObjectIndex As Integer
		Dim uDataToChange_Category As catEnum
		Dim sDataToChange_CatItem As String
		Dim iChangeObjType As Integer
		Dim iChangeObjNum As Integer
		
		With Me.GRD_CostApply
			iObjectIndex = GetObjIndexFromID(CStr(.RowData(.Row)))
			
			'Get data category and item to change
			If Me.OPT_DataToChange_CurrentItem.Checked Then
				uDataToChange_Category = GetCategoryFromID(CStr(.RowData(.Row)))
				sDataToChange_CatItem = GetItemStringFromID(CStr(.RowData(.Row)))
			ElseIf Me.OPT_DataToChange_CurrentCategory.Checked Then
				uDataToChange_Category = GetCategoryFromID(CStr(.RowData(.Row)))
				sDataToChange_CatItem = "None"
			ElseIf Me.OPT_DataToChange_AllData.Checked Then
				uDataToChange_Category = catEnum.catNone
				sDataToChange_CatItem = "None"
			End If
			
			'Get Junction(s) to change
			If Me.OPT_ApplyTo_ThisObject.Checked Then
				iChangeObjType = GetPipeOrJctTypeFromID(CStr(.RowData(.Row)))
				iChangeObjNum = GetObjIndexFromID(CStr(.RowData(.Row)))
			ElseIf Me.OPT_ApplyTo_AllObjectsInGroup.Checked Then
				iChangeObjType = GetPipeOrJctTypeFromID(CStr(.RowData(.Row)))
				iChangeObjNum = -1
			ElseIf Me.OPT_ApplyTo_AllObjects.Checked Then
				iChangeObjType = GetPipeOrJctTypeFromID(CStr(.RowData(.Row)))
				' For "all objects", any positive junction type is widened to AllJctFlag. A pipe
				' type of 0 stays 0, so the prompt reads "All Pipes".
				If iChangeObjType > 0 Then iChangeObjType = AllJctFlag
				iChangeObjNum = -1
			End If
		End With
		
		' A positive object number, as set by "this object", ends the handler before any prompt is
		' shown. A row with no object index also returns.
		If iChangeObjNum > 0 Then Exit Sub
		If iObjectIndex = 0 Then Exit Sub
		
		'Make sure user wants to do this
		Dim sPrompt As String = "You are about to "
		sPrompt = sPrompt & "CHANGE "
		sPrompt = sPrompt & "the following data:"
		sPrompt = sPrompt & Chr(13) & Chr(10) & Chr(13) & Chr(10)
		' "None" as the item string means the whole category, and catNone means every cost
		' setting. These sentinels pick the DATA line shown in the prompt.
		If uDataToChange_Category = catEnum.catNone Then
			sPrompt = sPrompt & "   DATA: All Cost Settings"
		ElseIf sDataToChange_CatItem = "None" Then
			sPrompt = sPrompt & "   DATA: All " & GetCatName(uDataToChange_Category, True) & "information"
		Else
			sPrompt = sPrompt & "   DATA: The " & GetItemText(uDataToChange_Category, sDataToChange_CatItem)
		End If
		sPrompt = sPrompt & Chr(13) & Chr(10)

		If iChangeObjNum < 0 Then
			If iChangeObjType = AllJctFlag Then
				sPrompt = sPrompt & "   APPLY TO: All Junctions"
			ElseIf iChangeObjType = 0 Then
				sPrompt = sPrompt & "   APPLY TO: All Pipes"
			Else
				sPrompt = sPrompt & "   APPLY TO: All " & ComponentData.JunctionTypeText(iChangeObjType) & "s"
			End If
		Else
			If iChangeObjType = 0 Then
				sPrompt = sPrompt & "   APPLY TO: Pipe P" & CommonStrings.ToSTR(PipeObj(iChangeObjNum).Number)
			Else
				sPrompt = sPrompt & "   APPLY TO: Junction J" & CommonStrings.ToSTR(JctObj(iChangeObjNum).Number)
			End If
		End If
		sPrompt = sPrompt & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Do you want to continue?"

		Dim Msgresult As DialogResult = Common_Mod.ShowMessage( _
			sPrompt, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
		' Only an explicit No cancels the change. A Yes passes the same scope values to
		' ApplyGlobalGridChanges with the current-data change type.
		If Msgresult = DialogResult.No Then Exit Sub
		
		Call ApplyGlobalGridChanges(cngtypeEnum.chngtypeCurrentData, iObjectIndex, iChangeObjType, iChangeObjNum, uDataToChange_Category, sDataToChange_CatItem)
	End Sub
	
	
	''' <summary>
	''' Shares its scope reading and prompt format with the use-current handler. Unlike that
	''' handler, it does not exit when a single object is selected.
	''' </summary>
	Private Sub BTN_ChangeData_ResetToDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ChangeData_ResetToDefault.Click
		Dim iObjectIndex As Integer
		Dim uDataToChange_Category As catEnum
		Dim sDataToChange_CatItem As String
		Dim iChangeObjType As Integer
		Dim iChangeObjNum As Integer
		
		With Me.GRD_CostApply
			iObjectIndex = GetObjIndexFromID(CStr(.RowData(.Row)))
			
			'Get data category and item to change
			If Me.OPT_DataToChange_CurrentItem.Checked Then
				uDataToChange_Category = GetCategoryFromID(CStr(.RowData(.Row)))
				sDataToChange_CatItem = GetItemStringFromID(CStr(.RowData(.Row)))
			ElseIf Me.OPT_DataToChange_CurrentCategory.Checked Then
				uDataToChange_Category = GetCategoryFromID(CStr(.RowData(.Row)))
				sDataToChange_CatItem = "None"
			ElseIf Me.OPT_DataToChange_AllData.Checked Then
				uDataToChange_Category = catEnum.catNone
				sDataToChange_CatItem = "None"
			End If

			'Get Junction(s) to change
			If Me.OPT_ApplyTo_ThisObject.Checked Then
				iChangeObjType = GetPipeOrJctTypeFromID(CStr(.RowData(.Row)))
				iChangeObjNum = GetObjIndexFromID(CStr(.RowData(.Row)))
			ElseIf Me.OPT_ApplyTo_AllObjectsInGroup.Checked Then
				iChangeObjType = GetPipeOrJctTypeFromID(CStr(.RowData(.Row)))
				iChangeObjNum = -1
			ElseIf Me.OPT_ApplyTo_AllObjects.Checked Then
				iChangeObjType = GetPipeOrJctTypeFromID(CStr(.RowData(.Row)))
				If iChangeObjType > 0 Then iChangeObjType = AllJctFlag
				iChangeObjNum = -1
			End If
		End With

		' Cost-database categories are always reset as a whole category, even if a single item is
		' chosen. The prompt then shows "All ... information".
		If (uDataToChange_Category = catEnum.catCostDBs) Or (uDataToChange_Category = catEnum.catEnergyCostDBs) Then
			sDataToChange_CatItem = "None"
		End If
		
		'Make sure user wants to do this
		Dim sPrompt As String = "You are about to "
		sPrompt = sPrompt & "RESET "
		sPrompt = sPrompt & "the following data:"
		sPrompt = sPrompt & Chr(13) & Chr(10) & Chr(13) & Chr(10)
		If uDataToChange_Category = catEnum.catNone Then
			sPrompt = sPrompt & "   DATA: All Cost Settings"
		ElseIf sDataToChange_CatItem = "None" Then
			sPrompt = sPrompt & "   DATA: All " & GetCatName(uDataToChange_Category, True) & "information"
		Else
			sPrompt = sPrompt & "   DATA: The " & GetItemText(uDataToChange_Category, sDataToChange_CatItem)
		End If
		sPrompt = sPrompt & Chr(13) & Chr(10)

		If iChangeObjNum < 0 Then
			If iChangeObjType = AllJctFlag Then
				sPrompt = sPrompt & "   APPLY TO: All Junctions"
			ElseIf iChangeObjType = 0 Then
				sPrompt = sPrompt & "   APPLY TO: All Pipes"
			Else
				sPrompt = sPrompt & "   APPLY TO: All " & ComponentData.JunctionTypeText(iChangeObjType) & "s"
			End If
		Else
			If iChangeObjType = 0 Then
				sPrompt = sPrompt & "   APPLY TO: Pipe P" & CommonStrings.ToSTR(PipeObj(iChangeObjNum).Number)
			Else
				sPrompt = sPrompt & "   APPLY TO: Junction J" & CommonStrings.ToSTR(JctObj(iChangeObjNum).Number)
			End If
		End If
		sPrompt = sPrompt & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Do you want to continue?"

		Dim Msgresult As DialogResult = Common_Mod.ShowMessage( _
			sPrompt, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
		If Msgresult = DialogResult.No Then Exit Sub
		
		' The scope values go to ApplyGlobalGridChanges with the reset-defaults change type, so
		' defaults replace the data in the selected scope.
		Call ApplyGlobalGridChanges(cngtypeEnum.chngtypeResetDefaults, iObjectIndex, iChangeObjType, iChangeObjNum, uDataToChange_Category, sDataToChange_CatItem)
	End Sub
End Class
