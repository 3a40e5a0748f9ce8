' Splits the hyphen-separated row IDs of the cost application grid into their parts, turns them
' into captions, fills the cost-library lists, and prepares and closes the form. A row ID in
' RowData holds, in order, an object-kind field, the object index, the category symbol and the
' item. The Get...FromID helpers parse these fields, and SetOptionCaptions, FindFirstRowOfCategory
' and UpdateMaxCostGroupInfo use them to read grid rows. SetupForm stores the object type and
' index in form fields and saves a backup chosen by them. BTN_Cancel_Click restores that backup
' and BTN_OK_Click releases it, using the same branching, so the three must be changed together.
Imports System.Math
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Arrow.Utilities
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports Arrow.CommonNumbers
Imports Arrow.CommonStrings
Imports Arrow.CommonCurrency
Imports Arrow.CommonConversions
Imports Arrow.CommonStatTools
Imports Arrow.CommonMath
Partial Friend Class CostApplicationMgr_Form
	Inherits System.Windows.Forms.Form
	
	'backup pipe and junction objects
	
	Private Function FindFirstRowOfCategory() As Integer

		' In EXE mode a runtime error skips to the next statement instead of raising, so a
		' malformed row ID yields whatever row the walk had reached.
		If EXE_Mode Then On Error Resume Next

		'GetStuff
		With GRD_CostApply
			'get the row col of the preset row
			Dim FndStartRow As Integer = .Row
			' The category of the starting row is the level the upward walk must stay inside.
			Dim tmpStartLevel As catEnum = GetCategoryFromID(.RowData(FndStartRow))
			Dim Row As Integer
			For Row = FndStartRow To 1 Step -1
				' A row with fewer than four ID parts has the item "None" and stops the walk; that
				' row itself is returned.
				If GetItemStringFromID(.RowData(Row)) = "None" Then
					Exit For
				ElseIf GetCategoryFromID(.RowData(Row)) = tmpStartLevel Then
					'are we at the same level then go to the end of this level
				Else
					' A row of another category means the first row of this category is the one
					' just below it. For example, with rows 5 to 7 in the multipliers category and
					' row 4 in cost libraries, starting at row 7 stops at 4 and returns 5.
					Row += 1
					Exit For
				End If
			Next Row
			' When the loop runs to the end without an Exit For, Row is left at 0, so it is
			' clamped to the first data row.
			If Row = 0 Then Row = 1

			Return Row
		End With

	End Function

	''' <summary>
	''' The short names fit the option captions set in SetOptionCaptions. A category not listed here
	''' returns Nothing.
	''' </summary>
	Private Function GetCatName(ByRef CatType As catEnum, Optional ByRef ShortName As Boolean = False) As String
		'gets the cat name
		Select Case CatType

			Case catEnum.catCostDBs
				If ShortName Then
					GetCatName = "Cost Libs"
				Else
					GetCatName = "Cost Libraries"
				End If

			Case catEnum.catEnergyCostDBs
				If ShortName Then
					GetCatName = "Energy Libs"
				Else
					GetCatName = "Energy Cost Libraries"
				End If

			Case catEnum.catMultipliers
				If ShortName Then
					GetCatName = "Multipliers"
				Else
					GetCatName = "Multipliers"

				End If

			Case catEnum.catMaxCostGroups
				If ShortName Then
					GetCatName = "Max Groups"
				Else
					GetCatName = "Maximum Cost Groups"
				End If

			Case catEnum.catService
				If ShortName Then
					GetCatName = "Service"
				Else
					GetCatName = "Service Duration (optional)"
				End If
		End Select

	End Function
	''' <summary>
	''' The returned symbol is the third field of a row ID, and GetCategoryFromID matches against
	''' it, so each category needs a distinct symbol.
	''' </summary>
	Private Function GetCatSymbol(ByRef CatType As catEnum) As String
		'gets the symble to the item Id string
		Select Case CatType
			Case catEnum.catCostDBs
				GetCatSymbol = CostDBFlag
			Case catEnum.catEnergyCostDBs
				GetCatSymbol = EnergyCostDBFlag
			Case catEnum.catMultipliers
				GetCatSymbol = "M"
			Case catEnum.catMaxCostGroups
				GetCatSymbol = MaxCostGroupFlag
			Case catEnum.catService
				GetCatSymbol = "S"
		End Select
	End Function
	''' <summary>
	''' The description arrays are 1-based and are filled by LoadCostDBs, so their counts must be
	''' current. Index 0, a negative index or an index above the count gives "None".
	''' </summary>
	Private Function GetGridCostDBDesc(ByRef ObjectType As ComponentData.objtypesEnum, ByRef Index As Integer) As String
		Select Case ObjectType
			Case ComponentData.objtypesEnum.objtypePipe
				If Index > 0 And Index <= mvarNumPipeCostDBs Then
					Return mvarPipeCostDBs(Index)
				Else
					Return "None"
				End If
			Case ComponentData.objtypesEnum.objtypeJct
				If Index > 0 And Index <= mvarNumJctCostDBs Then
					Return mvarJctCostDBs(Index)
				Else
					Return "None"
				End If
			Case ComponentData.objtypesEnum.objtypeEnergy
				If Index > 0 And Index <= mvarNumEnergyCostDBs Then
					Return mvarEnergyCostDBs(Index)
				Else
					Return "None"
				End If
		End Select

	End Function

	''' <summary>
	''' Turns a category and its item field into the text shown after "Current Item --". For
	''' example, catMultipliers with "U" gives "Multiplier Units".
	''' </summary>
	Private Function GetItemText(ByRef TempCat As catEnum, ByRef ItemDescriptor As String) As String
		Dim DisplayStr As String = ""
		Dim ObjectiveCostType As optobjCostTypeEnum


		Select Case TempCat
			Case CostApplicationMgr_Form.catEnum.catCostDBs, CostApplicationMgr_Form.catEnum.catEnergyCostDBs
				Select Case ItemDescriptor
					Case "A" : DisplayStr = "All Libraries Selection"
					Case "S" : DisplayStr = "Select Libraries Selection"
					Case Else : DisplayStr = "Library #" & ItemDescriptor
				End Select
			Case CostApplicationMgr_Form.catEnum.catMultipliers
				Select Case ItemDescriptor
					Case "U" : DisplayStr = "Multiplier Units"
					Case "0" : DisplayStr = "Fittings/Losses Multiplier"
					Case Else
						' Any multiplier item other than "U" and "0" is read as a numeric cost
						' type value. CInt throws on a non-numeric string, which EXE-mode error
						' skipping in the callers absorbs.
						ObjectiveCostType = CType(CInt(ItemDescriptor), optobjCostTypeEnum)
						DisplayStr = GetObjectiveCostTypeName(ObjectiveCostType, False) & " Multiplier"
				End Select
			Case CostApplicationMgr_Form.catEnum.catMaxCostGroups
				Select Case ItemDescriptor
					Case Else
						' Every max-cost-group item is a numeric cost type value, so a non-numeric
						' item fails here.
						ObjectiveCostType = CType(CInt(ItemDescriptor), optobjCostTypeEnum)
						DisplayStr = GetObjectiveCostTypeName(ObjectiveCostType, False) & " Group"

				End Select
			Case CostApplicationMgr_Form.catEnum.catService
				' A service item other than "U", "S" or "E" leaves the text empty.
				Select Case ItemDescriptor
					Case "U" : DisplayStr = "Service Units"
					Case "S" : DisplayStr = "Service Start"
					Case "E" : DisplayStr = "Service End"

				End Select
		End Select

		Return DisplayStr
	End Function
	''' <summary>
	''' Returns 0 for a pipe row, -1 for a range-set row, and otherwise a junction type number read
	''' from the first field.
	''' </summary>
	Private Function GetPipeOrJctTypeFromID(ByRef RowID As String) As Integer
		Dim TempStr As String

		If RowID.Substring(0, 1) = "P" Then
			Return 0
		ElseIf (RowID.Substring(0, 2) = RangeSetFlag) Then
			Return -1
		Else

			' The number is taken from the characters after the first two, up to the first hyphen,
			' or up to the end of the ID when there is no hyphen.
			Dim Pos As Integer = GetPosOfNthCharacter(RowID, "-", 1)
			If Pos < 0 Then
				Pos = RowID.Length
			End If
			TempStr = RowID.Substring(2, Pos - 2)
			Return CInteger(TempStr, False)
		End If

	End Function

	''' <summary>
	''' Example: "A-3-M-U" splits into four parts, so the index is 3. An ID with no hyphen gives -1,
	''' which callers treat as "no single object".
	''' </summary>
	Private Function GetObjIndexFromID(ByRef RowID As String) As Integer
		Dim ArrayValues() As String = RowID.Split("-")
		If ArrayValues.Length > 1 Then
			Return CInteger(ArrayValues(1), False)
		Else
			Return -1
		End If

	End Function

	Private Function GetCategoryFromID(ByRef RowID As String) As catEnum
		Dim ArrayValues() As String = RowID.Split("-")
		Dim i As catEnum

		' IDs with only an object-kind field and an index have no category part and map to
		' catNone.
		If ArrayValues.Length < 3 Then
			Return catEnum.catNone
		Else
			GetCategoryFromID = catEnum.catNone
			' The scan tries every enum value from catCostDBs through catService and matches the
			' third field against each one's symbol. With "A-3-M-U" the field "M" matches
			' catMultipliers, and no match leaves catNone.
			For i = catEnum.catCostDBs To catEnum.catService
				If ArrayValues(2) = GetCatSymbol(i) Then
					Return i
				End If
			Next i

		End If

	End Function

	Private Function GetItemNumFromID_DEAD(ByRef RowID As String) As Integer

	End Function
	''' <summary>
	''' The fourth part is the item. Rows without one report "None", which FindFirstRowOfCategory
	''' and SetOptionCaptions test for.
	''' </summary>
	Private Function GetItemStringFromID(ByRef RowID As String) As String
		Dim ArrayValues() As String = RowID.Split("-")
		If ArrayValues.Length < 4 Then
			Return "None"
		Else
			Return ArrayValues(3)
		End If

	End Function
	''' <summary>
	''' Rebuilds, for one object type, the list of database descriptions whose connected fields make
	''' them usable as cost libraries. GetGridCostDBDesc reads these lists.
	''' </summary>
	Private Sub LoadCostDBs(ByRef ObjectType As ComponentData.objtypesEnum)

		'fill in the descriptions for the cost databases
		Dim DBIndex As Integer
		Dim IsUsed As Boolean
		'For Pipes
		If ObjectType = ComponentData.objtypesEnum.objtypePipe Then
			'see if there are cost databases for this pipe
			mvarNumPipeCostDBs = 0
			' Resizing to 0 discards the previous list, and slot 0 stays unused so that entries
			' are numbered from 1.
			ReDim mvarPipeCostDBs(mvarNumPipeCostDBs)


			For DBIndex = 1 To ComponentData.NumDatabases
				IsUsed = False
				' A database counts for pipes if either field 12 or field 13 is connected.
				If ComponentData.DatabaseObj(DBIndex).IsDBFieldConnected(12) Then
					IsUsed = True
				ElseIf ComponentData.DatabaseObj(DBIndex).IsDBFieldConnected(13) Then
					IsUsed = True
				End If
				If IsUsed Then
					mvarNumPipeCostDBs += 1
					' The array grows by one per match and keeps the earlier entries. If databases
					' 2 and 5 qualify, the count becomes 2, with slot 1 holding database 2's
					' description and slot 2 holding database 5's.
					ReDim Preserve mvarPipeCostDBs(mvarNumPipeCostDBs)
					mvarPipeCostDBs(mvarNumPipeCostDBs) = ComponentData.DatabaseObj(DBIndex).Description
				End If
			Next DBIndex
		ElseIf ObjectType = ComponentData.objtypesEnum.objtypeJct Then
			mvarNumJctCostDBs = 0
			ReDim mvarJctCostDBs(mvarNumJctCostDBs)

			For DBIndex = 1 To ComponentData.NumDatabases
				IsUsed = False
				If ComponentData.DatabaseObj(DBIndex).IsDBFieldConnected(11) Then
					IsUsed = True
				End If
				If IsUsed Then
					mvarNumJctCostDBs += 1
					ReDim Preserve mvarJctCostDBs(mvarNumJctCostDBs)
					mvarJctCostDBs(mvarNumJctCostDBs) = ComponentData.DatabaseObj(DBIndex).Description
				End If
			Next DBIndex
		ElseIf ObjectType = ComponentData.objtypesEnum.objtypeEnergy Then
			mvarNumEnergyCostDBs = 0
			ReDim mvarEnergyCostDBs(mvarNumEnergyCostDBs)


			For DBIndex = 1 To ComponentData.NumDatabases
				IsUsed = False
				If ComponentData.DatabaseObj(DBIndex).IsDBFieldConnected(15) Then
					IsUsed = True
				End If
				If IsUsed Then
					mvarNumEnergyCostDBs += 1
					ReDim Preserve mvarEnergyCostDBs(mvarNumEnergyCostDBs)
					mvarEnergyCostDBs(mvarNumEnergyCostDBs) = ComponentData.DatabaseObj(DBIndex).Description
				End If
			Next DBIndex
		End If
	End Sub
	''' <summary>
	''' Reads the selected row's ID and sets the enabled state and captions of the "data to change"
	''' and "apply to" options and the Use Current button.
	''' </summary>
	Private Sub SetOptionCaptions()

		'uses the current selected row to find the type of info and
		'redefine the options to select to change
		Dim TempCat As catEnum
		Dim CurrentItem As String
		Dim PipeOrJct As Integer
		Dim ObjIndex As Integer

		If EXE_Mode Then On Error Resume Next

		With GRD_CostApply

			'get the category of the currently selected row
			'from the current selected grid row
			TempCat = GetCategoryFromID(.RowData(.Row))

			'get the item from the id
			CurrentItem = GetItemStringFromID(.RowData(.Row))
			'get a pipe or junction from the grid ID flag
			PipeOrJct = GetPipeOrJctTypeFromID(.RowData(.Row))
			ObjIndex = GetObjIndexFromID(.RowData(.Row))

		End With

		' Range-set rows leave every option exactly as it was.
		If PipeOrJct = -1 Then
			Exit Sub
		End If

		'check if the row contains a valid item
		If CurrentItem = "None" Or TempCat = catEnum.catNone Then
			OPT_DataToChange_CurrentItem.Enabled = False
			OPT_DataToChange_CurrentItem.Text = "Current Item --"
		Else
			OPT_DataToChange_CurrentItem.Enabled = True
			OPT_DataToChange_CurrentItem.Text = "Current Item -- " & GetItemText(TempCat, CurrentItem)
		End If

		'check if we can set from the category
		If TempCat = catEnum.catNone Then
			OPT_DataToChange_CurrentCategory.Enabled = False
			OPT_DataToChange_CurrentCategory.Text = "Current Category --"
		Else
			OPT_DataToChange_CurrentCategory.Enabled = True
			OPT_DataToChange_CurrentCategory.Text = "Current Category -- " & GetCatName(TempCat, True)
		End If

		'check if we can apply to a object
		If ObjIndex < 0 Then
			OPT_ApplyTo_ThisObject.Enabled = False
			OPT_ApplyTo_ThisObject.Text = "This Object --"
		Else
			OPT_ApplyTo_ThisObject.Enabled = True
			' ObjIndex indexes PipeObj for pipe rows and JctObj for all other rows, so it must be
			' within those arrays.
			If PipeOrJct = 0 Then
				'it is a pipe
				OPT_ApplyTo_ThisObject.Text = "This Object -- Pipe P" & ToSTR(PipeObj(ObjIndex).Number)
			Else
				OPT_ApplyTo_ThisObject.Text = "This Object -- Junction J" & ToSTR(JctObj(ObjIndex).Number)
			End If
		End If

		If PipeOrJct = 0 Then
			'it is a pipe
			OPT_ApplyTo_AllObjectsInGroup.Text = "All Objects in Group -- Pipes"
		Else
			' The junction type number is compared with AllJctFlag. Any other value is used to
			' look up a type name, which is made plural with "s".
			If PipeOrJct = AllJctFlag Then
				OPT_ApplyTo_AllObjectsInGroup.Text = "All Objects in Group -- Junctions"
			Else
				OPT_ApplyTo_AllObjectsInGroup.Text = "All Objects in Group -- " & ComponentData.JunctionTypeText(PipeOrJct) & "s"
			End If

		End If

		' Use Current is enabled only when the row has a recognised category.
		If TempCat = catEnum.catNone Or TempCat = catEnum.catNone Then
			BTN_ChangeData_UseCurrent.Enabled = False
		Else
			BTN_ChangeData_UseCurrent.Enabled = True
		End If

	End Sub

	''' <summary>
	''' Must run before the form is shown. It fills the view choices and the grid, then saves the
	''' backup that Cancel restores and OK releases.
	''' </summary>
	Friend Sub SetupForm(ByRef ObjectType As ComponentData.objtypesEnum, ByRef ObjIndex As Integer)

		'sets up the form to handle which item
		Dim CostDBIndex As Integer

		If EXE_Mode Then On Error Resume Next

		' The view choices carry values 0 to 4, from least to most expanded. Later calls select
		' them by their text, so the text must stay as it is.
		With Me.CMB_ExpandCollapse
			.BindStart()
			.RENVEVIAListAdd("Main Groups", 0)
			.RENVEVIAListAdd("Objects Only", 1)
			.RENVEVIAListAdd("Objects and Categories", 2)
			.RENVEVIAListAdd("Expand All But Libraries", 3)
			.RENVEVIAListAdd("Expand All", 4)
			.BindEnd()
		End With

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' These fields are read again by the OK and Cancel handlers to pick the same backup branch
		' as below.
		mvarFormObjType = ObjectType
		mvarFormObjIndex = ObjIndex

		' When full cost info is off and the count for component type 17 is zero, the form cancels
		' before it fills the grid or takes any backup.
		If Not ShowFullCostInfo() And ComponentData.NumberOfComponentTypes(17) = 0 Then

			'must have a pump when there is no cost info, also there will be no junctions tabs in the grid
			'This mean it will not have enough height, so show warning msg to user
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ShowMessage("There is no pump to set the energy cost information.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
			Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
			Exit Sub
		End If

		'make sure there are elements
		If ObjectType = ComponentData.objtypesEnum.objtypePipeRangeSet Then

		ElseIf MaxPipeIndex + MaxJctIndex = 0 Then
			' Only types other than a range set reach this check. A model with no pipe or junction
			' indices is cancelled here.
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			ShowMessage("There are no pipes or junctions to set costs.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
			Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
			Exit Sub
		End If

		'Fills in the cost apply grid
		FillCostApplyGrid()

		' An index of -1 means the form covers many objects. With full cost info, the whole group
		' chosen by the object type is backed up.
		If ObjIndex = -1 And ShowFullCostInfo() Then

			'grid does not have any junctions or pipes, USE menu to select all pipes or all junctions
			Me.CMB_ExpandCollapse.RENVEVIAListSetSelectedItem("Objects Only", True)

			'backups all the data so you can effectively escape

			If mvarFormObjType = ComponentData.objtypesEnum.objtypeBoth Then
				ObjectBackup.SaveObjects(backupEnum.backupPipesAndJunctions)
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypePipe Then
				ObjectBackup.SaveObjects(backupEnum.backupPipes)
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypeJct Then
				ObjectBackup.SaveObjects(backupEnum.backupJunctions)
			End If


		ElseIf ObjIndex = -1 Then

			' Without full cost info, only junction data is saved, and Cancel restores only
			' junctions to match.
			Me.CMB_ExpandCollapse.RENVEVIAListSetSelectedItem("Expand All", True)

			'save the junction data
			ObjectBackup.SaveObjects(backupEnum.backupJunctions)

		Else
			Me.CMB_ExpandCollapse.RENVEVIAListSetSelectedItem("Expand All", True)

			If mvarFormObjType = ComponentData.objtypesEnum.objtypePipe Then
				'make a local copy of the pipe so you can back it up
				LocalBackupPipeObj = New Pipe_Cls
				' The temporary copy holds the object's state in mode 2, and Cancel copies it back
				' in the same mode.
				With LocalBackupPipeObj
					.ThisIsATempObj = True
					.CopyMeFrom(PipeObj(mvarFormObjIndex), 2)   'IMPORT ALL MODE
				End With

			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypeJct Then
				'make a local copy of the junction so you can back it up
				LocalBackupJctObj = New JunctionCommon
				With LocalBackupJctObj
					.ThisIsATempObj = True
					.InitializeJctType(JctObj(mvarFormObjIndex).JctType)      'For this case, we need all the sizes to be initialized
					.CopyMeFrom(JctObj(mvarFormObjIndex), 2)   'IMPORT ALL MODE
				End With

			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypePipeRangeSet Then

				' For a range set, only the count and the library descriptions are saved. Cancel
				' rebuilds the set's libraries from this copy.
				With PipeSizeRange(mvarFormObjIndex)
					mvarSaveNumCostDBs = .NumCostDBsUsed
					ReDim mvarSaveCostDBDesc(mvarSaveNumCostDBs)
					For CostDBIndex = 1 To mvarSaveNumCostDBs
						mvarSaveCostDBDesc(CostDBIndex) = .CostDBDesc(CostDBIndex)
					Next CostDBIndex
				End With
			End If
		End If

		'Hide the junctions section if only pipes are shown since we have enough height
		If ObjectType = ComponentData.objtypesEnum.objtypePipe Or ObjIndex >= 0 Then
			'show pipes, prop group
			Me.FRM_SortJcts.Visible = False
		End If

		'Currently cos tools only works in the "more info mode", so if the
		'more info is not being shown then we must deactivate it
		If Not ShowFullCostInfo() Then
			'show pipes, prop group
			Me.FRM_SortJcts.Visible = False
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub
	''' <summary>
	''' Refreshes the value column of every max-cost-group row that belongs to the given cost type.
	''' The object index in such a row is used as a junction index.
	''' </summary>
	Private Sub UpdateMaxCostGroupInfo(ByRef MaxCostGrpType As optobjCostTypeEnum)
		Dim CategoryType As catEnum
		Dim Item As String
		Dim JctIndex As Integer
		Dim Row As Integer

		With GRD_CostApply
			' Row 0 is skipped, and every later row is checked, so rows from all junctions are
			' refreshed.
			For Row = 1 To .Rows - 1
				CategoryType = GetCategoryFromID(.RowData(Row))
				If CategoryType = catEnum.catMaxCostGroups Then
					Item = GetItemStringFromID(.RowData(Row))
					If Item <> "None" Then
						' The item field holds the cost type's numeric value as text. For example,
						' a type whose value is 3 matches only rows whose item is "3".
						If Item = ToSTR(CInt(MaxCostGrpType)) Then
							JctIndex = GetObjIndexFromID(.RowData(Row))
							' Column 2 receives the junction's current group for that type.
							.TextMatrix(Row, 2) = JctObj(JctIndex).GetMaxCostGroup(MaxCostGrpType)
						End If
					End If

				End If
			Next Row
		End With

	End Sub

	''' <summary>
	''' Undoes the edits by restoring whichever backup SetupForm saved, following the same branches
	''' based on the stored type and index.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		Dim k As Integer

		If mvarFormObjIndex = -1 And ShowFullCostInfo() Then

			If mvarFormObjType = ComponentData.objtypesEnum.objtypeBoth Then
				ObjectBackup.RestoreObjects(backupEnum.backupPipesAndJunctions)
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypePipe Then
				ObjectBackup.RestoreObjects(backupEnum.backupPipes)
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypeJct Then
				ObjectBackup.RestoreObjects(backupEnum.backupJunctions)
			End If

		ElseIf mvarFormObjIndex = -1 Then
			'restore junctions
			ObjectBackup.RestoreObjects(backupEnum.backupJunctions)

		Else

			If mvarFormObjType = ComponentData.objtypesEnum.objtypePipe Then
				With PipeObj(mvarFormObjIndex)
					.CopyMeFrom(LocalBackupPipeObj, 2)
				End With

			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypeJct Then
				'restore from the local object
				With JctObj(mvarFormObjIndex)
					.CopyMeFrom(LocalBackupJctObj, 2)  'IMPORT ALL MODE
				End With

			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypePipeRangeSet Then
				' The set's libraries are cleared first and then re-added in the saved order,
				' which brings back the list as SetupForm found it.
				ClearAllRangeSetCostDBs(mvarFormObjIndex)
				For k = 1 To mvarSaveNumCostDBs
					AddRangeSetCostDB(mvarFormObjIndex, mvarSaveCostDBDesc(k))
				Next k
			End If

		End If

		' The result is set before closing so that the caller sees Cancel.
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

		Me.Close()


	End Sub

	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		' Opens the help topic for this form.
		Call HelpLinks(HelpEnum.Cost_Application_Manager).OpenHelpFile()
	End Sub

	''' <summary>
	''' Keeps the edits and discards the backup that SetupForm saved, using the same branches as
	''' Cancel.
	''' </summary>
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

		If mvarFormObjIndex = -1 And ShowFullCostInfo() Then

			If mvarFormObjType = ComponentData.objtypesEnum.objtypeBoth Then
				ObjectBackup.ReleaseObjects(backupEnum.backupPipesAndJunctions)
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypePipe Then
				ObjectBackup.ReleaseObjects(backupEnum.backupPipes)
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypeJct Then
				ObjectBackup.ReleaseObjects(backupEnum.backupJunctions)
			End If

		ElseIf mvarFormObjIndex = -1 Then
			'release junctions
			ObjectBackup.ReleaseObjects(backupEnum.backupJunctions)

		Else
			If mvarFormObjType = ComponentData.objtypesEnum.objtypePipe Then
				' Dropping the local copies and the saved descriptions releases the single-object
				' backups.
				LocalBackupPipeObj = Nothing
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypeJct Then
				LocalBackupJctObj = Nothing
			ElseIf mvarFormObjType = ComponentData.objtypesEnum.objtypePipeRangeSet Then
				mvarSaveCostDBDesc = Nothing
			End If
		End If


		' Because costs have changed, output windows are cleared and the model is flagged as not
		' saved.
		ClearOutputWindows(False, True, False, False, False)
		ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()

	End Sub

End Class
