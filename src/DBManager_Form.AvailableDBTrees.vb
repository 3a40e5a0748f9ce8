' Lets the user pick which database libraries a model connects to and copy or move items between
' database files. At load, parallel arrays of available engineering, cost and energy cost
' libraries are read and turned into the available tree, while the model's DatabaseObj list feeds
' the connected tree. Section connections are edited only in each database's temporary fields. The
' copy and move handlers work on the source and target picked on the edit page. SwitchFlag is
' raised around programmatic list and combo fills so their change handlers skip work, and
' DataChangedFlag records any user edit after Load clears it.
Imports System.ComponentModel
Partial Friend Class DBManager_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Modes passed to ChangeDBSectionItems; a move is a copy into the target followed by
	''' dbmEraseMovedItems on the source file.
	''' </summary>
	Private Enum dbmChangeMode
		dbmCopyItems
		dbmEraseMovedItems
		dbmDeleteItems
		dbmDeleteAllSectionItems
	End Enum

	''' <summary>
	''' Image indexes into IML_Databases, so each value must match the position of its picture in
	''' that image list.
	''' </summary>
	Private Enum imageEnum
		imageEDBAFT = 0
		imageEDBNetwork = 1
		imageEDBUser = 2
		imageCDBAFT = 3
		imageCDBNetwork = 4
		imageCDBUser = 5
		imageCDBKbase = 6
		imageECDAFT = 7
		imageECDNetwork = 8
		imageECDUser = 9
		imagePDBAFTHeader = 10
		imagePDBAFT = 11
	End Enum

	''' <summary>
	''' Rebuilds the available tree in a fixed order. Non-pipe engineering libraries go at the root,
	''' then a pipe material header with the pipe material libraries under it. Cost libraries
	''' follow, placed under their linked engineering node and shown only with full cost info.
	''' Energy cost libraries come last, at the root. Node keys are file names and Tags are 1-based
	''' indexes into each kind's own arrays, so the same Tag can appear on an engineering node and
	''' on a cost node.
	''' </summary>
	Friend Sub FillAvailableTrees()

		' In EXE mode a failing statement is skipped and the fill goes on with the next one.
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		Dim I As Integer
		Dim J As Integer

		Dim FoundFlag As Boolean
		Dim NewNode As TreeNode
		Dim PipeMatNode As TreeNode

		' The old nodes and the file name label are cleared together because any previous
		' selection is lost.
		TVW_AvailableDB.Nodes.Clear()
		LBL_FileName.Text = ""

		TVW_AvailableDB.ImageList = IML_Databases

		For I = 1 To NumEngDBs
			If EngDBIsPipeMatType(I) = False Then
				' Internal and local user sources get their own icons; any other source type shows
				' the network icon.
				Select Case EngDBSourceType(I)
					Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
						NewNode = TVW_AvailableDB.Nodes.Add(Me.EngDBFilename(I), Me.EngDBDescription(I), imageEnum.imageEDBAFT, imageEnum.imageEDBAFT)
					Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
						NewNode = TVW_AvailableDB.Nodes.Add(Me.EngDBFilename(I), Me.EngDBDescription(I), imageEnum.imageEDBUser, imageEnum.imageEDBUser)
					Case Else
						NewNode = TVW_AvailableDB.Nodes.Add(Me.EngDBFilename(I), Me.EngDBDescription(I), imageEnum.imageEDBNetwork, imageEnum.imageEDBNetwork)
				End Select
				' The Tag keeps the array index as a string so the node can be traced back to its
				' entry in the EngDB arrays.
				NewNode.Tag = CommonStrings.ToSTR(I)
			End If
		Next
		' The header is a root node, since both the parent key and the parent node are empty, and
		' its key is PipeMatDBHeader.
		PipeMatNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, "", PipeMatDBHeader, "PIPE MATERIAL DATABASES", imageEnum.imagePDBAFTHeader, Nothing)
		For I = 1 To NumEngDBs
			If EngDBIsPipeMatType(I) = True Then
				NewNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, "", Me.EngDBFilename(I), Me.EngDBDescription(I), imageEnum.imagePDBAFT, PipeMatNode)
			End If
		Next


		' When full cost info is off, no cost library appears in the tree at all.
		If Optimization_Mod.ShowFullCostInfo() = True Then
			For I = 1 To Me.NumCostDBs
				FoundFlag = False
				' First match: the cost library's linked engineering file name against every
				' engineering file name. The matched file name is then the parent key, so the cost
				' node sits under that engineering node.
				For J = 1 To NumEngDBs
					If Me.CostDBEngLinkFilename(I) = Me.EngDBFilename(J) Then
						FoundFlag = True

						Select Case Me.CostDBSourceType(I)
							Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
								NewNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, Me.EngDBFilename(J), CostDBFilename(I), CostDBDescription(I), imageEnum.imageCDBAFT, Nothing)

							Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
								NewNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, Me.EngDBFilename(J), Me.CostDBFilename(I), Me.CostDBDescription(I), imageEnum.imageCDBUser, Nothing)

							Case Else
								NewNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, Me.EngDBFilename(J), Me.CostDBFilename(I), Me.CostDBDescription(I), imageEnum.imageCDBNetwork, Nothing)
						End Select
						NewNode.Tag = CommonStrings.ToSTR(I)

						' Only the first matching engineering library gets the cost node.
						Exit For
					End If
				Next
				' Fallback match by description. On a hit the stored link file name is replaced by
				' the matched engineering file name. For example, a link naming a file that is no
				' longer listed but whose description equals EngDBDescription(3) becomes
				' EngDBFilename(3).
				If FoundFlag = False Then
					For J = 1 To NumEngDBs
						If Me.CostDBEngLinkDesc(I) = Me.EngDBDescription(J) Then
							FoundFlag = True
							Select Case Me.CostDBSourceType(I)
								Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
									NewNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, EngDBFilename(J), Me.CostDBFilename(I), Me.CostDBDescription(I), imageEnum.imageCDBAFT, Nothing)

								Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
									NewNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, EngDBFilename(J), CostDBFilename(I), CostDBDescription(I), imageEnum.imageCDBUser, Nothing)

								Case Else
									NewNode = CommonControls.AddNodeToTreeView(TVW_AvailableDB, EngDBFilename(J), CostDBFilename(I), CostDBDescription(I), imageEnum.imageCDBNetwork, Nothing)
							End Select
							NewNode.Tag = CommonStrings.ToSTR(I)
							Me.CostDBEngLinkFilename(I) = EngDBFilename(J)
							Exit For
						End If
					Next
				End If
				' A cost library matched by neither file name nor description gets no node.
				If FoundFlag = False Then

				End If
			Next
		End If


		' Energy cost libraries have no internal icon, so only local user sources differ from the
		' network icon.
		For I = 1 To Me.NumEnergyCostDBs
			Select Case Me.EnergyDBSourceType(I)
				Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
					NewNode = TVW_AvailableDB.Nodes.Add(Me.EnergyDBFilename(I), Me.EnergyDBDescription(I), imageEnum.imageECDUser, imageEnum.imageECDUser)
				Case Else
					NewNode = TVW_AvailableDB.Nodes.Add(Me.EnergyDBFilename(I), Me.EnergyDBDescription(I), imageEnum.imageECDNetwork, imageEnum.imageECDNetwork)
			End Select
			NewNode.Tag = CommonStrings.ToSTR(I)
		Next

	End Sub

	''' <summary>
	''' Removes the connected database whose description matches and closes the gap so the list
	''' stays packed from index 1. For example, removing index 2 of 4 moves 3 to 2 and 4 to 3,
	''' clears slot 4 and leaves a count of 3. When GetDBIndex returns 0 or less, nothing changes.
	''' </summary>
	Friend Sub RemoveDatabaseObject(ByRef Description As String)

		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		Dim I As Integer
		Dim N As Integer

		N = DBCustom_Mod.GetDBIndex(Description)
		If N > 0 Then
			For I = N To ComponentData.NumDatabases - 1
				ComponentData.DatabaseObj(I) = ComponentData.DatabaseObj(I + 1)
			Next I
			ComponentData.DatabaseObj(ComponentData.NumDatabases) = Nothing
			ComponentData.NumDatabases = ComponentData.NumDatabases - 1
		End If

	End Sub

	''' <summary>
	''' Encodes the kind of library in the sign: a positive engineering index, a negative cost
	''' index, or 0 when neither list holds the description. Engineering is searched first, so a
	''' description in both lists resolves to the engineering entry. Energy cost libraries are not
	''' searched. For example, the third cost library returns -3.
	''' </summary>
	Friend Function GetAvailableIndex(ByRef Description As String) As Integer

		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		Dim I As Integer

		For I = 1 To NumEngDBs
			If EngDBDescription(I) = Description Then
				Return I
			End If
		Next

		For I = 1 To NumCostDBs
			If CostDBDescription(I) = Description Then
				Return -I
			End If
		Next

		Return 0

	End Function

	''' <summary>
	''' CheckedChanged fires on both check and uncheck, and this handler does not test Checked.
	''' Either way the source is cleared and copy and move stay off until a source file is picked
	''' with the select button.
	''' </summary>
	Private Sub OPT_SourceDBType_AvailableExt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_AvailableExt.CheckedChanged
		BTN_SelectSourceDB.Enabled = False
		Cursor.Current = Cursors.WaitCursor

		Dim S As String
		Dim MB As Integer
		Dim NewSavedFlag As Boolean

		BTN_SelectSourceDB.Enabled = True
		BTN_TransferItems_Copy.Enabled = False
		BTN_TransferItems_Move.Enabled = False

		ClearSourceDBInfo()

		' The select button gets focus only when SwitchFlag is not raised by a programmatic
		' switch.
		If SwitchFlag = False Then
			With BTN_SelectSourceDB
				If .Enabled And .Visible Then .Focus()
			End With
		End If

		CheckAddEnable()

		Cursor.Current = Cursors.Default

	End Sub

	''' <summary>
	''' Makes the open model the source. Only a saved, named model can be read, so an unsaved or
	''' untitled model prompts a save first.
	''' </summary>
	Private Sub OPT_SourceDBType_CurrentModel_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_CurrentModel.CheckedChanged
		'Invokes letting the user know the current model is not saved
		If Not OPT_SourceDBType_CurrentModel.Checked Then Exit Sub
		BTN_SelectSourceDB.Enabled = False
		Cursor.Current = Cursors.WaitCursor
		Dim S As String
		Dim MB As Integer
		Dim NewSavedFlag As Boolean

		ClearSourceDBInfo()
		' The name check is on the upper-cased project name, so "Untitled" in any case counts as
		' never saved.
		If (ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) Or CommonStrings.ToUpperAFT(ProjectName) = "UNTITLED" Then
			S = "The current model has changes that have not been saved. Only saved model sections can be added. Do you want to save your model now?"
			MB = ShowMessage(S, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me)
			If MB = MsgBoxResult.Yes Then
				SaveProjectDialog(NewSavedFlag, True)
			End If
			' After Yes, a name that is still UNTITLED means the save gave no file. Both that case
			' and No fall back to the external option, whose own handler then clears the source.
			If MB = MsgBoxResult.No Or CommonStrings.ToUpperAFT(ProjectName) = "UNTITLED" Then
				OPT_SourceDBType_AvailableExt.Checked = True
				Exit Sub
			End If
		End If

		LBL_SourceDBFileName.Text = ProjectPathName

		LBL_SourceDBTitle.Text = "Current " & AppName & " Model"

		' -2 marks the current model as the source, as opposed to an index into the available
		' engineering arrays.
		SourceDBNum = -2

		LoadSourceDBInfo()

		CheckAddEnable()

		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Uses the engineering library at index 2 of the available arrays as the source. SourceDBNum
	''' holds that same index.
	''' </summary>
	Private Sub OPT_SourceDBType_LocalUDB_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_LocalUDB.CheckedChanged
		BTN_SelectSourceDB.Enabled = False
		Cursor.Current = Cursors.WaitCursor

		Dim S As String
		Dim MB As Integer
		Dim NewSavedFlag As Boolean


		ClearSourceDBInfo()

		LBL_SourceDBFileName.Text = EngDBFilename(2)
		LBL_SourceDBTitle.Text = EngDBDescription(2)

		SourceDBNum = 2

		LoadSourceDBInfo()

		CheckAddEnable()

		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Same as the external option except that focus always moves to the select button.
	''' </summary>
	Private Sub OPT_SourceDBType_Other_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_Other.CheckedChanged
		BTN_SelectSourceDB.Enabled = False

		Cursor.Current = Cursors.WaitCursor

		Dim S As String
		Dim MB As Integer
		Dim NewSavedFlag As Boolean


		BTN_SelectSourceDB.Enabled = True
		BTN_TransferItems_Copy.Enabled = False
		BTN_TransferItems_Move.Enabled = False

		ClearSourceDBInfo()

		With BTN_SelectSourceDB
			If .Enabled And .Visible Then .Focus()
		End With

		CheckAddEnable()

		Cursor.Current = Cursors.Default

	End Sub

	''' <summary>
	''' The expand and collapse buttons pass True to expand and False to collapse, then give focus
	''' back to the tree only when it is enabled and visible.
	''' </summary>
	Private Sub BTN_ExpandTree_ConnectedDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree_ConnectedDB.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		CommonControls.ExpandEntireTree(True, TVW_ConnectedDB)
		With TVW_ConnectedDB
			If .Enabled = True And .Visible = True Then .Focus()
		End With

	End Sub

	Private Sub BTN_ExpandTree_AvailableDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree_AvailableDB.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		CommonControls.ExpandEntireTree(True, TVW_AvailableDB)
		With TVW_AvailableDB
			If .Enabled = True And .Visible = True Then .Focus()
		End With

	End Sub


	Private Sub BTN_ExpandNode_AvailableDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode_AvailableDB.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		CommonControls.ExpandTreeView(True, TVW_AvailableDB)
		With TVW_AvailableDB
			If .Enabled = True And .Visible = True Then .Focus()
		End With

	End Sub

	Private Sub BTN_ExpandNode_ConnectedDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode_ConnectedDB.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		CommonControls.ExpandTreeView(True, TVW_ConnectedDB)
		With TVW_ConnectedDB
			If .Enabled = True And .Visible = True Then .Focus()
		End With

	End Sub

	Private Sub BTN_CollapseTree_AvailableDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree_AvailableDB.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		CommonControls.ExpandEntireTree(False, TVW_AvailableDB)
		With TVW_AvailableDB
			If .Enabled = True And .Visible = True Then .Focus()
		End With

	End Sub

	Private Sub BTN_CollapseTree_ConnectedDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree_ConnectedDB.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		CommonControls.ExpandEntireTree(False, TVW_ConnectedDB)
		With TVW_ConnectedDB
			If .Enabled = True And .Visible = True Then .Focus()
		End With

	End Sub

	''' <summary>
	''' Opens the content viewer for one library. The available tree's selection is used only while
	''' the Add button is enabled; otherwise the connected tree's selection is used. The node text
	''' is the description that GetAvailableIndex resolves.
	''' </summary>
	Private Sub BTN_Content_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Content.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		Dim DBObjectName As String = ""
		Dim SelectedDBFileName As String
		Dim Index As Integer
		Dim ShowContentForm As DBShowContent_Form

		If BTN_AddConnection.Enabled And TVW_AvailableDB.SelectedNode IsNot Nothing Then
			DBObjectName = TVW_AvailableDB.SelectedNode.Text
		Else
			If TVW_ConnectedDB.SelectedNode IsNot Nothing Then
				DBObjectName = TVW_ConnectedDB.SelectedNode.Text
			End If
		End If

		If DBObjectName = "" Then
			Call ShowMessage("No database selected.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
			Exit Sub
		End If

		Cursor.Current = Cursors.WaitCursor
		ShowContentForm = New DBShowContent_Form


		' The sign picks the file list. For example, engineering entry 4 gives EngDBFilename(4),
		' while -2 gives CostDBFilename(2). A result of 0, such as the pipe header or an energy
		' library, closes the viewer without a message.
		Index = GetAvailableIndex(DBObjectName)
		If Index = 0 Then
			ShowContentForm.Dispose()
			Exit Sub
		ElseIf Index > 0 Then
			SelectedDBFileName = EngDBFilename(Index)
		Else
			SelectedDBFileName = CostDBFilename(Math.Abs(Index))
		End If

		Call ShowContentForm.ShowPredefinedFile(Me, SelectedDBFileName, DBObjectName)

		' The viewer is modal, so it is disposed only after the user closes it.
		ShowContentForm.ShowDialog(Me)
		ShowContentForm.Dispose()
		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' ListSelect takes -1 from the All buttons, 1 from Invert and 0 from None. Only the source
	''' buttons call CheckAddEnable, because copy and move depend on the source selection.
	''' </summary>
	Private Sub BTN_SelSource_All_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelSource_All.Click
		CommonControls.ListSelect(-1, LST_SourceDBItems, True)
		CheckAddEnable()
	End Sub

	Private Sub BTN_SelSource_Invert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelSource_Invert.Click
		CommonControls.ListSelect(1, LST_SourceDBItems, True)
		CheckAddEnable()
	End Sub

	Private Sub BTN_SelSource_None_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelSource_None.Click
		CommonControls.ListSelect(0, LST_SourceDBItems, True)
		CheckAddEnable()
	End Sub

	Private Sub BTN_SelTarget_All_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelTarget_All.Click
		CommonControls.ListSelect(-1, LST_TargetDBItems, True)
	End Sub

	Private Sub BTN_SelTarget_Invert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelTarget_Invert.Click
		CommonControls.ListSelect(1, LST_TargetDBItems, True)
	End Sub

	Private Sub BTN_SelTarget_None_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelTarget_None.Click
		CommonControls.ListSelect(0, LST_TargetDBItems, True)
	End Sub

	''' <summary>
	''' Copies the selected source items into the chosen section of the target file. The file names
	''' are compared upper-cased, so the same file in a different case is still refused.
	''' </summary>
	Private Sub BTN_TransferItems_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TransferItems_Copy.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		Dim TargetDB As String
		Dim SourceSectionNum As Integer

		TargetDB = LBL_TargetDBFileName.Text
		SourceSectionNum = CMB_SourceSection.RENVEVIAListSelectedValue

		If CommonStrings.ToUpperAFT(Me.LBL_SourceDBFileName.Text) = CommonStrings.ToUpperAFT(Me.LBL_TargetDBFileName.Text) Then
			ShowMessage("The source and target databases are the same.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
			Exit Sub
		End If

		ChangeDBSectionItems(dbmChangeMode.dbmCopyItems, TargetDB, SourceSectionNum)
		CheckAddEnable()

		DataChangedFlag = True

	End Sub

	''' <summary>
	''' A move is a copy to the target followed by an erase from the source, in that order, so items
	''' are taken out only after the copy step has run.
	''' </summary>
	Private Sub BTN_TransferItems_Move_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TransferItems_Move.Click
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		Dim TargetDB As String
		Dim SourceSectionNum As Integer
		Dim N As Integer
		Dim S As String

		TargetDB = LBL_TargetDBFileName.Text
		SourceSectionNum = CMB_SourceSection.RENVEVIAListSelectedValue

		If CommonStrings.ToUpperAFT(Me.LBL_SourceDBFileName.Text) = CommonStrings.ToUpperAFT(Me.LBL_TargetDBFileName.Text) Then
			S = "The source and target databases are the same."
			ShowMessage(S, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
			Exit Sub
		End If

		ChangeDBSectionItems(dbmChangeMode.dbmCopyItems, TargetDB, SourceSectionNum)

		S = LBL_SourceDBFileName.Text
		ChangeDBSectionItems(dbmChangeMode.dbmEraseMovedItems, S, SourceSectionNum)

		' SwitchFlag is raised during the refill so the section combo's change handler does not
		' relist items for a half-filled combo.
		SwitchFlag = True
		TempSourceDBObj.FillDBSections_Combo(CMB_SourceSection, -1, "", True)
		CMB_SourceSection.SelectedIndex = -1
		SwitchFlag = False

		' Reselects the moved section if it still exists, otherwise the first section. If there
		' are no sections, the item list is emptied. Setting SelectedIndex after SwitchFlag is
		' lowered makes the combo handler relist the items.
		N = CMB_SourceSection.RENVEVIAListGetIndex(SourceSectionNum)

		If N >= 0 Then
			CMB_SourceSection.SelectedIndex = N
		ElseIf CMB_SourceSection.RENVEVIAList.Count > 0 Then
			CMB_SourceSection.SelectedIndex = 0
		Else
			LST_SourceDBItems.BindStart()
			LST_SourceDBItems.BindEnd()
		End If

		CheckAddEnable()
		DataChangedFlag = True

	End Sub

	''' <summary>
	''' Only the database sections item acts, telling the current scenario to take its connections
	''' from its parent. The connected tree is reloaded for any item.
	''' </summary>
	Private Sub cmSameAsParent_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles cmSameAsParent.ItemClicked
		Me.Cursor = Cursors.WaitCursor
		Dim EventName As String = e.ClickedItem.Name

		Select Case EventName

			Case mDatabaseSections.Name
				ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetDBConnectsSameAsParent(1)

		End Select

		LoadConnectedDB()
		Me.Cursor = Cursors.Default

	End Sub

	Private Sub cmSameAsParent_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmSameAsParent.Opening
	End Sub
	Private Sub cmEditAvailableList_Opening(ByVal sender As Object, ByVal e As CancelEventArgs)
	End Sub
	''' <summary>
	''' Dispatches by the clicked item's Name; a name matching none of the four items does nothing.
	''' </summary>
	Private Sub cmEditAvailableList_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles cmEditAvailableList.ItemClicked

		cmEditAvailableList.Hide()
		Select Case (e.ClickedItem.Name)
			Case mAddEngineeringDatabase.Name
				AddEngineeringDB()

			Case mAddCostDatabase.Name
				AddCostDB()

			Case mAddEnergyCostDatabase.Name
				AddEnergyCostDB()

			Case mRemoveSelectedDatabase.Name
				RemoveAvailableDB()

		End Select
	End Sub

	''' <summary>
	''' Shows a checklist of the pipe material engineering libraries, keyed by their engineering
	''' index and pre-checked where already connected. After OK, newly checked libraries are
	''' connected and unchecked ones are disconnected; anything else closes with no change.
	''' </summary>
	Private Sub BTN_SetPipeMaterials_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetPipeMaterials.Click

		Dim DBIndex As Integer
		Dim DBConnection As String
		Dim DBFilename As String
		Dim Form As General_Checklist_Form
		Dim I As Integer
		Dim EngDBIndex As Integer
		Dim ChkListKey As Integer
		Dim DBExistsIndex As Integer


		Form = New General_Checklist_Form
		With Form
			.Text = "Pipe Material Databases"
			.LBL_GeneralCheckListHeader.Text = "Select Pipe Material Databases to Use"
			.HelpContextID = 107
			For I = 1 To NumEngDBs
				If EngDBIsPipeMatType(I) = True Then
					' GetDBIndex above 0 means the description is already among the connected
					' databases.
					If DBCustom_Mod.GetDBIndex(EngDBDescription(I)) > 0 Then
						.AddItemToList(I, EngDBDescription(I), True)
					Else
						.AddItemToList(I, EngDBDescription(I), False)
					End If
				End If
			Next
			.FinializeLists()

			.ShowDialog(Me)
		End With

		'Need to Add selected DBs
		If Form.DialogResult <> DialogResult.OK Then
			Form.Dispose()
			Exit Sub
		End If

		' The checked dictionary is walked by position, and each key is the engineering index
		' given to AddItemToList, so it indexes the EngDB arrays directly.
		For EngDBIndex = 0 To Form.FormChkListChecked.Count - 1
			ChkListKey = Form.FormChkListChecked.Keys.Item(EngDBIndex)
			If Form.FormChkListChecked(ChkListKey) Then
				DBExistsIndex = DBCustom_Mod.GetDBIndex(Form.FormChkListItems.Item(ChkListKey))
				' Only libraries not yet connected are added. The connection string joins "0", the
				' description, "1", the source type number and "None" with commas, for example
				' "0,Steel,1,<type>,None" for a library described as Steel.
				If DBExistsIndex = 0 Then
					DBConnection = "0"
					DBConnection = DBConnection & "," & EngDBDescription(ChkListKey)
					DBConnection = DBConnection & "," & CommonStrings.ToSTR(1)
					DBConnection = DBConnection & "," & CommonStrings.ToSTR(EngDBSourceType(ChkListKey))
					DBConnection = DBConnection & "," & "None"
					DBFilename = EngDBFilename(ChkListKey)

					SetNewConnectedDB(DBConnection, DBFilename)
				End If
			End If
		Next

		'Need to Remove deselected DBs
		For EngDBIndex = 0 To Form.FormChkListChecked.Count - 1
			ChkListKey = Form.FormChkListChecked.Keys.Item(EngDBIndex)
			If Form.FormChkListChecked(ChkListKey) = False Then
				DBIndex = DBCustom_Mod.GetDBIndex(Form.FormChkListItems.Item(ChkListKey))
				If DBIndex > 0 Then
					Dim ChildNodes As TreeNode()
					' Find searches all levels for nodes whose key is the library's file name. The
					' match is selected so the disconnect handler removes it and the databases
					' under it.
					ChildNodes = TVW_ConnectedDB.Nodes.Find(EngDBFilename(ChkListKey), True)
					If ChildNodes(0) IsNot Nothing Then
						TVW_ConnectedDB.SelectedNode = ChildNodes(0)
						BTN_DisconnectDB_Click(TVW_ConnectedDB, Nothing)
					End If
				End If
			End If
		Next

		Form.Dispose()
		Form = Nothing

	End Sub

	''' <summary>
	''' Scrolls three rows per wheel event. Upward scrolling happens only when TopRow is at least 1,
	''' and downward scrolling only while BottomRow is still below Rows.
	''' </summary>
	Private Sub GRD_GlobalMultipliers_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_GlobalMultipliers.MouseWheel
		With GRD_GlobalMultipliers
			If eventArgs.Delta > 0 And .TopRow >= 1 Then
				.TopRow = .TopRow - 3
			ElseIf eventArgs.Delta < 0 And .BottomRow < .Rows Then
				.TopRow = .TopRow + 3
			End If
		End With
	End Sub

	''' <summary>
	''' Lists the available libraries from the library lists and the connected ones from the
	''' model's database objects.
	''' </summary>
	Private Sub DBManager_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		If EXE_Mode Then On Error Resume Next
		SetFonts(Me)
		' The available lists are filled before the trees are built, since FillAvailableTrees
		' reads only these arrays.
		LoadAvailableEngDBs(DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, NumEngDBs, EngDBFilename, EngDBDescription, EngDBSourceType, EngDBIsPipeMatType)
		LoadAvailableCostDBs(NumCostDBs, CostDBFilename, CostDBType, CostDBDescription, CostDBEngLinkFilename, CostDBEngLinkDesc, CostDBSourceType)
		LoadAvailableEnergyCostDBs(DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, NumEnergyCostDBs, EnergyDBFilename, EnergyDBDescription, EnergyDBSourceType)
		' Close transfers the temporary connection fields, so each database starts from its own.
		For i As Integer = 1 To NumDatabases
			DatabaseObj(i).InitTempFields()
		Next
		FillAvailableTrees()
		LoadConnectedDB()
		SetupGridsAndTables()
		' The flags are reset last, so the setup above is not counted as a user change.
		ClearSourceDBInfo()
		ClearTargetDBInfo()
		AvailableChanged = False
		DataChangedFlag = False
	End Sub

	Private Sub BTN_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Help.Click
		HelpLinks(HelpEnum.Database_Manager).OpenHelpFile()
	End Sub

	''' <summary>
	''' A node's key is its library file; connecting it is left to the Add button or a double click.
	''' </summary>
	Private Sub TVW_AvailableDB_NodeClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_AvailableDB.NodeMouseClick
		' The node key, shown as the file name, is the library file set when the tree was filled.
		TVW_AvailableDB.SelectedNode = e.Node
		LBL_FileName.Text = e.Node.Name
		EnableConnectionButtons(1)
	End Sub

	Private Sub TVW_AvailableDB_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_AvailableDB.NodeMouseDoubleClick
		TVW_AvailableDB.SelectedNode = e.Node
		BTN_AddConnection_Click(BTN_AddConnection, New System.EventArgs())
	End Sub

	''' <summary>
	''' A connected node's Tag is its DatabaseObj index. Its sections are listed, checked where the
	''' section is connected.
	''' </summary>
	Private Sub TVW_ConnectedDB_NodeClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_ConnectedDB.NodeMouseClick
		' The section list is emptied before the Tag check, so clicking a node without a Tag still
		' clears the sections of the previous node.
		TVW_ConnectedDB.SelectedNode = e.Node
		LST_ConnectedDB.BindStart()
		LST_ConnectedDB.BindEnd()
		EnableConnectionButtons(If(e.Node Is Nothing, 0, 2))
		If e.Node Is Nothing OrElse e.Node.Tag Is Nothing Then Exit Sub

		With DatabaseObj(CInteger(e.Node.Tag, False))
			LBL_FileName.Text = .FileName
			' The checks are set while SwitchFlag is raised, so
			' LST_ConnectedDB_SelectedIndexChanged does not write them back as user edits. Each
			' check reflects the section's temporary field, not its stored connection.
			SwitchFlag = True
			.FillDBSections_List(LST_ConnectedDB, -2)
			For i As Integer = 0 To LST_ConnectedDB.RENVEVIAList.Count - 1
				LST_ConnectedDB.SetItemChecked(i, .GetTempField(LST_ConnectedDB.RENVEVIAList(i).Value) = DatabaseObject.dbFieldStatusEnum.dbFieldConnected)
			Next
			SwitchFlag = False
		End With
	End Sub

	''' <summary>
	''' Connects or disconnects the chosen section of the selected database, following its check.
	''' </summary>
	Private Sub LST_ConnectedDB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_ConnectedDB.SelectedIndexChanged
		' Skips programmatic fills and the no-selection state. Each section's check writes the
		' Connected or NotConnected status into that database's temporary field.
		If SwitchFlag Or LST_ConnectedDB.SelectedIndex < 0 Then Exit Sub
		If TVW_ConnectedDB.SelectedNode Is Nothing OrElse TVW_ConnectedDB.SelectedNode.Tag Is Nothing Then Exit Sub
		Dim Section As Integer = LST_ConnectedDB.RENVEVIAList(LST_ConnectedDB.SelectedIndex).Value
		DatabaseObj(CInteger(TVW_ConnectedDB.SelectedNode.Tag, False)).SetTempField(Section, If(LST_ConnectedDB.GetItemChecked(LST_ConnectedDB.SelectedIndex), DatabaseObject.dbFieldStatusEnum.dbFieldConnected, DatabaseObject.dbFieldStatusEnum.dbFieldNotConnected))
		DataChangedFlag = True
	End Sub

	''' <summary>
	''' Drops the selected database from the connections, with the databases under it.
	''' </summary>
	Private Sub BTN_DisconnectDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DisconnectDB.Click
		Dim Node As TreeNode = TVW_ConnectedDB.SelectedNode
		If Node Is Nothing Then
			ShowMessage("No database selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			Exit Sub
		End If
		' Child databases are removed from DatabaseObj by their node text before the parent, and
		' the tree node goes only after all of them.
		For Each Child As TreeNode In Node.Nodes
			RemoveDatabaseObject(Child.Text)
		Next
		RemoveDatabaseObject(Node.Text)
		Node.Remove()
		LST_ConnectedDB.BindStart()
		LST_ConnectedDB.BindEnd()
		BTN_DisconnectDB.Enabled = False
		DataChangedFlag = True
	End Sub

	Private Sub BTN_SetDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SetDefaults.Click
		' No is the default button, so pressing Enter keeps the old defaults.
		If ShowMessage("Setting the current database connections as the default will erase the previous user default connections. Are you sure you want to change the user defaults?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then Exit Sub
		Write_INI_Database()
	End Sub

	''' <summary>
	''' Puts back the connections stored as the user default.
	''' </summary>
	Private Sub BTN_UserDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_UserDefaults.Click
		' The connected tree is rebuilt from what Read_INI_Database loaded, and the change is
		' marked so it is kept like any other edit.
		Read_INI_Database()
		LoadConnectedDB()
		DataChangedFlag = True
	End Sub

	''' <summary>
	''' The target is a database file chosen by the user, which the items are copied or moved to.
	''' </summary>
	Private Sub BTN_SelectTargetDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectTargetDB.Click
		' The chosen path comes from the MDI form's shared open dialog, and the title shown is the
		' name GetDBName reads from that file.
		If DisplayOpenFileDialog("Select Target Database", "Database (*.dat)|*.dat|All (*.*)|*.*", ".dat", "*.dat", Me, Nothing) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
		LBL_TargetDBFileName.Text = FORMMDI.CMDialogOpen.FileName
		LBL_TargetDBTitle.Text = GetDBName(LBL_TargetDBFileName.Text)
		LoadTargetDBObj(False)
		CheckAddEnable()
	End Sub

	''' <summary>
	''' Lists the items of the chosen section. Section values above 200 are custom component
	''' sections, as ChangeDBSectionItems reads them.
	''' </summary>
	Private Sub CMB_SourceSection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_SourceSection.SelectedIndexChanged
		' Section values above 200 are read as section 2 plus a custom index. For example, 203
		' lists section 2 with custom index 3, while 5 lists section 5 with custom index 0. The
		' item count, data lines and names are stored in the source arrays.
		If SwitchFlag Or CMB_SourceSection.SelectedIndex < 0 Or TempSourceDBObj Is Nothing Then Exit Sub
		Dim SectionID As Integer = CMB_SourceSection.RENVEVIAListSelectedValue()
		Dim ErrFlag As Integer
		ListDBSectionItems(LST_SourceDBItems, TempSourceDBObj.FileName, 0, If(SectionID > 200, 2, SectionID), If(SectionID > 200, SectionID - 200, 0), NumSourceDBItems, SourceDBDataLine, SourceDBItemName, ErrFlag)
		CheckAddEnable()
	End Sub

	Private Sub CMB_TargetSection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_TargetSection.SelectedIndexChanged
		If SwitchFlag Or CMB_TargetSection.SelectedIndex < 0 Or TempTargetDBObj Is Nothing Then Exit Sub
		Dim SectionID As Integer = CMB_TargetSection.RENVEVIAListSelectedValue()
		Dim ErrFlag As Integer
		ListDBSectionItems(LST_TargetDBItems, TempTargetDBObj.FileName, 0, If(SectionID > 200, 2, SectionID), If(SectionID > 200, SectionID - 200, 0), NumTargetDBItems, TargetDBDataLine, TargetDBItemName, ErrFlag)
		' Choosing a target section allows deleting the whole section. Deleting single items waits
		' until items are selected in the target list.
		BTN_DeleteSection.Enabled = True
		BTN_DeleteTargetItem.Enabled = False
		CheckAddEnable()
	End Sub

	Private Sub LST_SourceDBItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_SourceDBItems.SelectedIndexChanged
		CheckAddEnable()
	End Sub

	Private Sub LST_TargetDBItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_TargetDBItems.SelectedIndexChanged
		BTN_DeleteTargetItem.Enabled = LST_TargetDBItems.SelectedItems.Count > 0
	End Sub

	''' <summary>
	''' The edit page shows the copy and move state for the source and target now chosen.
	''' </summary>
	Private Sub TAB_Databases_SelectedPageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_Databases.SelectedPageChanged
		' Only the edit page rechecks copy and move, since those buttons are on that page.
		If TAB_Databases.SelectedTabPage Is TAB_EditDatabase Then CheckAddEnable()
	End Sub

End Class
