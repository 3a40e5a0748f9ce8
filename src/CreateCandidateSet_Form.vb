' Lets the user build a candidate set (a list of "size, type" entries for one material) and writes
' it into a PipeSizeRange record. OPT_Sort_Standard_Clicked fills the tree from PipeMaterialList
' in one of two layouts: sizes with their types beneath, or type groups with their sizes beneath.
' The add handlers turn the chosen nodes into LST_PipeDataSet entries, each keyed by its
' GetMaterialID_Feet value times 10000. Each add or delete ends with SortDataSetByDiameter, which
' reorders the list and drops repeated names. On OK, UpdateCurrentPipeCandidateSetInfo rewrites
' record CurrentCandidateSetIndex only when the list differs from it, pruning and checking duct
' sizes first for Geometry 4 materials.
Imports System.Windows

Partial Friend Class CreateCandidateSet_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Material whose sizes fill the tree and whose names are passed to every catalogue lookup;
	''' Load reads it, so it must be set before the form is shown, and it is replaced when
	''' CMB_PipeMaterials changes.
	''' </summary>
	Friend MaterialName As String
	
	''' <summary>
	''' Index into PipeSizeRange of the record that OK writes to; a value of zero or less makes
	''' UpdateCurrentPipeCandidateSetInfo write nothing.
	''' </summary>
	Friend CurrentCandidateSetIndex As Integer
	
	''' <summary>
	''' Material the tree was last built for, so selecting the same material again in
	''' CMB_PipeMaterials skips the rebuild.
	''' </summary>
	Friend PreviousMaterialName As String
	
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub PipeSizeSelectionForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = e.KeyCode
		' Integer division by &H10000 moves the Shift, Control and Alt bits down, so Shift+A
		' (&H10041) gives 1, Control gives 2 and Alt gives 4.
		Dim ShiftKey As Integer = e.KeyData \ &H10000
		
		If (e.Modifiers = System.Windows.Forms.Keys.Control) And (e.KeyCode = System.Windows.Forms.Keys.K) Then
			KeyCode = 0
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 
			' F1 goes through the same handler as the Help button, so both open the same topic.
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub PipeSizeSelectionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		' Fonts are applied before the tree is filled.
		SetFonts(Me)
		
		' In EXE_Mode, runtime errors in the rest of Load are skipped rather than raised.
		If EXE_Mode Then On Error Resume Next
		
		' Checking this option raises CheckedChanged, and that event rebuilds the tree grouped by
		' type whenever the value actually changes.
		OPT_Sort_TypeScheduleClass.Checked = True
		' The handler returns at once unless its sender is checked, so this explicit call rebuilds
		' the tree only if OPT_Sort_Standard is still checked.
		OPT_Sort_Standard_Clicked(OPT_Sort_Standard, New System.EventArgs())
		
		' Geometry 4 is the case that every duct-specific path in this form keys on, so the
		' range-based duct add is offered only for such materials.
		If PipeMaterialList(GetMatNameIndex(MaterialName)).Geometry = 4 Then
			BTN_AddDuct.Visible = True
		Else
			BTN_AddDuct.Visible = False
		End If
	End Sub
	'-----------------------------------------------------------------------------------------------------------------
	Private Function GetSelectedType() As String
		' Returns the type text that belongs to the selected node, based on which layout the tree
		' is in, or an empty string when no node is selected or a childless root is selected in
		' the standard layout.
		Dim i As Integer
		Dim SortType As Integer
		
		GetSelectedType = ""
		
		' SortType 0 means size roots with type children; SortType 1 means type-group roots with
		' size children. The same test is repeated in each handler.
		If OPT_Sort_Standard.Checked = True Then SortType = 0 Else SortType = 1
		
		If TVW_MaterialSizes.SelectedNode Is Nothing Then
			GetSelectedType = ""
		Else
			If TVW_MaterialSizes.SelectedNode.Parent Is Nothing Then
				Select Case SortType
					Case 0
						If TVW_MaterialSizes.SelectedNode.Nodes.Count > 0 Then
							' The first child always has Index 0, so this reads the text of the
							' top-level node at position 0.
							i = TVW_MaterialSizes.SelectedNode.Nodes.Item(0).Index
							GetSelectedType = TVW_MaterialSizes.Nodes.Item(i).Text
						End If
					Case 1
						' In the type layout a root node is itself the type group.
						GetSelectedType = TVW_MaterialSizes.SelectedNode.Text
				End Select
			Else
				Select Case SortType
					Case 0
						GetSelectedType = TVW_MaterialSizes.SelectedNode.Text
					Case 1
						' In the type layout a child is a size, so its type is the parent group.
						GetSelectedType = TVW_MaterialSizes.SelectedNode.Parent.Text
				End Select
			End If
		End If
	End Function
	'-----------------------------------------------------------------------------------------------------------------
	Private Function IsValidDuct(ByVal TempSize As String, ByVal TempType As String, ByVal MaxWidth As Single, ByVal MinWidth As Single, ByVal IncrWidth As Single, ByVal MaxHeight As Single, ByVal MinHeight As Single, ByVal IncrHeight As Single, ByVal SelectedSchedule As String) As Boolean
		' True when TempType equals SelectedSchedule and the duct's width and height, both in
		' feet, lie on the grid from Min to Max in steps of Incr, in either orientation. With a
		' zero increment and Min not past Max, the loops never end, which is why the caller
		' replaces zero steps with 1.
		Dim i As Single
		Dim j As Single
		Dim k As Single
		Dim l As Single
		
		IsValidDuct = False
		
		' The schedule test is an exact string match, so it runs before the size lookups.
		If Not TempType = SelectedSchedule Then Exit Function
		
		l = GetMaterialDuctWidth_Feet(MaterialName, TempSize, TempType)
		k = GetMaterialDuctHeight_Feet(MaterialName, TempSize, TempType)
		
		j = MinHeight
		' A negative step counts down: the loop then runs while j is at or above MaxHeight.
		Do While IIf(IncrHeight >= 0, j <= MaxHeight, j >= MaxHeight)
			' Normal orientation: the duct's height is on the height grid, so its width is
			' searched on the width grid.
			If NearRealNumbers(k, j) Then
				i = MinWidth
				Do While IIf(IncrWidth >= 0, i <= MaxWidth, i >= MaxWidth)
					If NearRealNumbers(l, i) Then
						IsValidDuct = True
						Exit Function
					End If
					i = i + IncrWidth
				Loop
			Else
				' Rotated orientation: the duct's width is on the height grid, so its height is
				' searched on the width grid. With heights 0.5 to 1 and widths 1 to 3 in steps of
				' 1, a duct 0.5 wide and 2 high passes at j = 0.5 and i = 2.
				If NearRealNumbers(l, j) Then
					i = MinWidth
					Do While IIf(IncrWidth >= 0, i <= MaxWidth, i >= MaxWidth)
						If NearRealNumbers(k, i) Then
							IsValidDuct = True
							Exit Function
						End If
						i = i + IncrWidth
					Loop
				End If
			End If
			j = j + IncrHeight
		Loop
	End Function
	'-----------------------------------------------------------------------------------------------------------------
	Private Sub SortDataSetByDiameter()
		'Sort LST_PipeDataSet by true diameter to make things look pretty!
		Dim ArrayUnderlimit As Integer
		' Rebuilds LST_PipeDataSet in diameter order with repeated names dropped. Every add and
		' delete path ends here, so this is where the list order and uniqueness are restored.
		Dim ArrayUpperlimit As Integer
		Dim i As Integer
		Dim j As Integer
		
		If LST_PipeDataSet.RENVEVIAList.Count = 0 Then Exit Sub
		
		' The arrays are 1-based, with element 0 unused, to match the list position i - 1.
		ArrayUnderlimit = 1
		ArrayUpperlimit = LST_PipeDataSet.RENVEVIAList.Count
		
		'Load pipe Sizes and Diameters into arrays
		Dim SizeString(ArrayUpperlimit) As String
		Dim Diameter(ArrayUpperlimit) As Integer
		For i = ArrayUnderlimit To ArrayUpperlimit
			SizeString(i) = LST_PipeDataSet.RENVEVIAList(i - 1).Name
			Diameter(i) = LST_PipeDataSet.RENVEVIAList(i - 1).Value
		Next i
		
		' Both arrays are handed over together, so each name stays paired with its diameter key
		' while the entries are reordered.
		Sort_Long_Array_With_StringData(Diameter, SizeString, ArrayUpperlimit)
		
		'Remove duplicates
		For i = ArrayUnderlimit To ArrayUpperlimit - 1
			' Only neighbours are compared, so a repeated name is blanked when the sort left it
			' next to its twin. This is how whole-group and duct adds, which skip the contains
			' check, lose their repeats without a warning.
			If SizeString(i) = SizeString(i + 1) Then SizeString(i + 1) = ""
		Next i
		
		' The refill is bracketed by BindStart and BindEnd, and blank names are skipped inside it.
		LST_PipeDataSet.BindStart()
		'Refill LST_RangeDataSet list with new data
		For i = ArrayUnderlimit To ArrayUpperlimit
			If Not String.IsNullOrEmpty(SizeString(i)) = True Then LST_PipeDataSet.RENVEVIAListAdd(SizeString(i), Diameter(i))
		Next i
		LST_PipeDataSet.BindEnd()
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Add.Click
		' Adds the selected tree node to the candidate list. For a root node every child is added;
		' for a child node only that one pair is added, and a pair already in the list is reported
		' instead of added.
		Dim PipeDiameter As Single
		Dim ImpliedPrecision As Integer
		Dim SortType As Integer
		Dim NodeIndex As Integer
		Dim DisplaySize As String
		Dim DisplayType As String
		Dim tmp_PipeInfo As PipeSize
		Dim tmp_MaterialIndex As Integer
		Dim tmp_SizeIndex As Integer
		Dim tmp_TypeIndex As Integer
		Dim tmpMsg As String
		Dim str_Renamed As String
		
		str_Renamed = ""
		' Diameters in feet are stored as integers scaled by 10000, so 0.0875 ft becomes the key
		' 875, and the sort and contains checks compare these integers.
		ImpliedPrecision = 10000
		
		If OPT_Sort_Standard.Checked = True Then SortType = 0 Else SortType = 1
		
		If TVW_MaterialSizes.SelectedNode Is Nothing Then
			tmpMsg = "Please select a size/type from the list on the left."
			ShowMessage(tmpMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
			Exit Sub
		Else
			If TVW_MaterialSizes.SelectedNode.Parent Is Nothing Then
				If TVW_MaterialSizes.SelectedNode.Nodes.Count > 0 Then
					' NodeIndex starts at the first child, which is 0, and the loop below walks
					' every child up to LastNode.Index.
					NodeIndex = TVW_MaterialSizes.SelectedNode.Nodes.Item(0).Index
					If SortType = 0 Then
						DisplaySize = TVW_MaterialSizes.SelectedNode.Text
						DisplayType = TVW_MaterialSizes.SelectedNode.Nodes(NodeIndex).Text
					Else
						'Find the pipe size index corresponding to the type
						'and add the pipe size index to name/title
						GetPipeMST(MaterialName, TVW_MaterialSizes.Nodes(NodeIndex).Text, TVW_MaterialSizes.SelectedNode.Text, tmp_MaterialIndex, tmp_SizeIndex, tmp_TypeIndex)

                        ' In the type layout the root text is a group label that MSTMatch matched
                        ' loosely against the type names. When GetPipeMST resolves all three
                        ' indexes, the catalogue's own size and type names are used instead of the
                        ' tree text, so the names stored in the list work in later lookups.
                        If tmp_MaterialIndex > 0 And tmp_SizeIndex > 0 And tmp_TypeIndex > 0 Then
                            tmp_PipeInfo = PipeMaterialList(tmp_MaterialIndex).PipeSize(tmp_SizeIndex)
                            DisplaySize = tmp_PipeInfo.Name
                            DisplayType = tmp_PipeInfo.PipeType(tmp_TypeIndex).Name
                            tmp_PipeInfo = Nothing
                        Else
                            DisplaySize = TVW_MaterialSizes.Nodes(NodeIndex).Text
                            DisplayType = TVW_MaterialSizes.SelectedNode.Text
                        End If
					End If
					' Whatever is computed here is computed again for each child in the loop, and
					' only the loop's values are added.
					PipeDiameter = GetMaterialID_Feet(MaterialName, DisplaySize, DisplayType)
					Do Until NodeIndex > TVW_MaterialSizes.SelectedNode.LastNode.Index
						If SortType = 0 Then
							DisplaySize = TVW_MaterialSizes.SelectedNode.Text
							DisplayType = TVW_MaterialSizes.SelectedNode.Nodes(NodeIndex).Text
						Else
							'Find the pipe size index corresponding to the type
							'and add the pipe size index to name/title
							GetPipeMST(MaterialName, TVW_MaterialSizes.SelectedNode.Nodes(NodeIndex).Text, TVW_MaterialSizes.SelectedNode.Text, tmp_MaterialIndex, tmp_SizeIndex, tmp_TypeIndex)

                            If tmp_MaterialIndex > 0 And tmp_SizeIndex > 0 And tmp_TypeIndex > 0 Then
                                tmp_PipeInfo = PipeMaterialList(tmp_MaterialIndex).PipeSize(tmp_SizeIndex)
                                DisplaySize = tmp_PipeInfo.Name
                                DisplayType = tmp_PipeInfo.PipeType(tmp_TypeIndex).Name
                                tmp_PipeInfo = Nothing
                            Else
                                DisplaySize = TVW_MaterialSizes.Nodes(NodeIndex).Text
                                DisplayType = TVW_MaterialSizes.SelectedNode.Text
                            End If
						End If
						PipeDiameter = GetMaterialID_Feet(MaterialName, DisplaySize, DisplayType)
						' Whole-group adds skip the contains check, and SortDataSetByDiameter
						' drops any repeated names afterwards without a message.
						LST_PipeDataSet.RENVEVIAListAdd(DisplaySize & ", " & DisplayType, CInt(PipeDiameter * ImpliedPrecision))
						NodeIndex = NodeIndex + 1
					Loop
				End If
			Else
				If SortType = 0 Then
					PipeDiameter = GetMaterialID_Feet(MaterialName, TVW_MaterialSizes.SelectedNode.Parent.Text, TVW_MaterialSizes.SelectedNode.Text)
					' A pair already present, matched on the same name and the same scaled
					' diameter, is collected into a CRLF-separated list to report, not added
					' twice.
					If LST_PipeDataSet.RENVEVIAListcontains(TVW_MaterialSizes.SelectedNode.Parent.Text & ", " & TVW_MaterialSizes.SelectedNode.Text, CInt(PipeDiameter * ImpliedPrecision)) Then
						str_Renamed = str_Renamed & TVW_MaterialSizes.SelectedNode.Parent.Text & ", " & TVW_MaterialSizes.SelectedNode.Text & Chr(13) & Chr(10)
					Else
						LST_PipeDataSet.RENVEVIAListAdd(TVW_MaterialSizes.SelectedNode.Parent.Text & ", " & TVW_MaterialSizes.SelectedNode.Text, CInt(PipeDiameter * ImpliedPrecision))
					End If
				Else
					' Here the selected child is the size and its parent is the type group, so
					' GetPipeMST is asked with size first and type second.
					Call GetPipeMST(MaterialName, TVW_MaterialSizes.SelectedNode.Text, TVW_MaterialSizes.SelectedNode.Parent.Text, tmp_MaterialIndex, tmp_SizeIndex, tmp_TypeIndex)
					PipeDiameter = GetMaterialID_Feet(MaterialName, TVW_MaterialSizes.SelectedNode.Text, TVW_MaterialSizes.SelectedNode.Parent.Text)

                    If tmp_MaterialIndex > 0 And tmp_SizeIndex > 0 And tmp_TypeIndex > 0 Then
                        tmp_PipeInfo = PipeMaterialList(tmp_MaterialIndex).PipeSize(tmp_SizeIndex)
                        DisplaySize = tmp_PipeInfo.Name
                        DisplayType = tmp_PipeInfo.PipeType(tmp_TypeIndex).Name
                        tmp_PipeInfo = Nothing
                    Else
                        DisplaySize = TVW_MaterialSizes.SelectedNode.Text
                        DisplayType = TVW_MaterialSizes.Nodes(NodeIndex).Text
                    End If

                    If tmp_MaterialIndex > 0 And tmp_SizeIndex > 0 And tmp_TypeIndex > 0 Then
                        tmp_PipeInfo = PipeMaterialList(tmp_MaterialIndex).PipeSize(tmp_SizeIndex)
                        If LST_PipeDataSet.RENVEVIAListcontains(DisplaySize & ", " & DisplayType, CInt(PipeDiameter * ImpliedPrecision)) Then
                            str_Renamed = str_Renamed & DisplaySize & ", " & DisplayType & Chr(13) & Chr(10)
                        Else
                            LST_PipeDataSet.RENVEVIAListAdd(DisplaySize & ", " & DisplayType, CInt(PipeDiameter * ImpliedPrecision))
                        End If
                        tmp_PipeInfo = Nothing
                    Else
                        If LST_PipeDataSet.RENVEVIAListcontains(DisplaySize & ", " & DisplayType, CInt(PipeDiameter * ImpliedPrecision)) Then
                            str_Renamed = str_Renamed & DisplaySize & ", " & DisplayType & Chr(13) & Chr(10)
                        Else
                            LST_PipeDataSet.RENVEVIAListAdd(DisplaySize & ", " & DisplayType, CInt(PipeDiameter * ImpliedPrecision))
                        End If
                    End If
                End If
			End If
			
			' One message lists every pair that was rejected as already present.
			If Not String.IsNullOrEmpty(str_Renamed) Then
				tmpMsg = "You are trying to add items already in the list: " & Chr(13) & Chr(10) & str_Renamed
				ShowMessage(tmpMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
			End If
			
			' The list is re-sorted even when nothing was added.
			Call SortDataSetByDiameter()
		End If
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_AddDuct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_AddDuct.Click
		' Collects duct ranges from DuctSize_Form, scans every child node in the tree with
		' IsValidDuct, and appends each matching size/type pair to the candidate list.
		Dim i As Integer
		Dim NumTypes As Integer
		Dim TempArray(1) As String
		Dim PipeMaterialIndex As Integer
		Dim TempType As String
		Dim TempSize As String
		Dim MaxHeight As Single
		Dim MinHeight As Single
		Dim IncrHeight As Single
		Dim MaxWidth As Single
		Dim MinWidth As Single
		Dim IncrWidth As Single
		Dim SortType As Integer
		Dim tvw_Parent As System.Windows.Forms.TreeNode
		Dim SelectedSchedule As String
		Dim conversion_factor_from_feet As Single
		Dim PipeDiameter As Single
		Dim ImpliedPrecision As Integer
		Dim dlgResult As System.Windows.Forms.DialogResult
		
		' The wait cursor covers filling the schedule combo and is put back before the dialog
		' opens.
		Dim PreviousMouseCursor As System.Windows.Forms.Cursor
		PreviousMouseCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		ImpliedPrecision = 10000
		
		If OPT_Sort_Standard.Checked = True Then SortType = 0 Else SortType = 1
		
		Dim duct_size_form_instance As New DuctSize_Form()
		With duct_size_form_instance
			'Get all material sizes and types and add schedule to combo box
			PipeMaterialIndex = GetMatNameIndex(MaterialName)
			' The schedule combo lists every type of the material, stored with value 0, so the
			' user picks one exact schedule to match.
			Call GetAllMaterialTypes(PipeMaterialList(PipeMaterialIndex), TempArray, NumTypes, False)
			
			With .CMB_Schedule
				.BindStart()
				For i = 1 To NumTypes
					.RENVEVIAListAdd(TempArray(i), 0)
				Next i
				.BindEnd()
				
				' In the type layout the combo opens on the selected node's type; otherwise, or
				' when nothing is selected, it opens on the first entry.
				If OPT_Sort_TypeScheduleClass.Checked = True Then
					TempType = GetSelectedType
					If Not String.IsNullOrEmpty(TempType) Then
						.SelectedIndex = .RENVEVIAListGetIndex(TempType)
					Else
						.SelectedIndex = 0
					End If
				Else
					.SelectedIndex = 0
				End If
			End With
			System.Windows.Forms.Cursor.Current = PreviousMouseCursor
			
			'Display the form
			.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
			dlgResult = .ShowDialog(Me)
			
			' Cancel leaves the candidate list untouched.
			If dlgResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			'Get selected values
			With duct_size_form_instance
				' Every range value is scaled to feet by the factor for the chosen unit, so the
				' values compare directly with GetMaterialDuct*_Feet results.
				conversion_factor_from_feet = Convert_To_Feet(.CMB_Units.RENVEVIAListSelectedNameText)
				MaxHeight = conversion_factor_from_feet * CSingle(.TXT_MaxHeight.Text, False, False)
				MinHeight = conversion_factor_from_feet * CSingle(.TXT_MinHeight.Text, False, False)
				IncrHeight = conversion_factor_from_feet * CSingle(.TXT_IncrHeight.Text, False, False)
				MaxWidth = conversion_factor_from_feet * CSingle(.TXT_MaxWidth.Text, False, False)
				MinWidth = conversion_factor_from_feet * CSingle(.TXT_MinWidth.Text, False, False)
				IncrWidth = conversion_factor_from_feet * CSingle(.TXT_IncrWidth.Text, False, False)
				SelectedSchedule = .CMB_Schedule.Text
				
				' A zero step would stop the grid loops in IsValidDuct from advancing, so it
				' becomes 1 ft after conversion.
				If IncrWidth = 0 Then IncrWidth = 1
				If IncrHeight = 0 Then IncrHeight = 1
			End With
		End With
		
		'Find all pipes that match criteria
		'Select all types to check
		With TVW_MaterialSizes
			' Each child node is a size/type pair in both layouts; which end is the size depends
			' on SortType.
			For i = 0 To .Nodes.Count - 1
				tvw_Parent = .Nodes.Item(i)
				
				For Each node As System.Windows.Forms.TreeNode In tvw_Parent.Nodes
					If SortType = 0 Then
						TempType = node.Text
						TempSize = node.Parent.Text
					Else
						TempSize = node.Text
						TempType = node.Parent.Text
					End If

                    If IsValidDuct(TempSize, TempType, MaxWidth, MinWidth, IncrWidth, MaxHeight, MinHeight, IncrHeight, SelectedSchedule) Then
						PipeDiameter = GetMaterialID_Feet(MaterialName, TempSize, TempType)
						' No contains check is made here, and repeats are removed by the sort at
						' the end.
						Me.LST_PipeDataSet.RENVEVIAListAdd(TempSize & ", " & TempType, CInt(PipeDiameter * ImpliedPrecision))
						Me.LST_PipeDataSet.BindEnd()
					End If
				Next node
				tvw_Parent = Nothing
			Next i
		End With
		
		Call SortDataSetByDiameter()

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
		Dim tmpMsg As String
		' OK requires at least one entry, and the record is written before the dialog closes with
		' OK.
		If LST_PipeDataSet.RENVEVIAList.Count < 1 Then
			tmpMsg = "Add at least one pipe size, or select Cancel."
			ShowMessage(tmpMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
			Exit Sub
        End If
			
		Call UpdateCurrentPipeCandidateSetInfo()
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Function RangeSetChanged(ByVal rsIndex As Long) As Boolean
		' Returns False for an empty list. It returns True when the count or any entry differs
		' from DiscreteSizeList, matched position by position, so the same pairs in another order
		' also count as a change.
		With LST_PipeDataSet
			If .RENVEVIAList.Count = 0 Then Exit Function
		End With
		
		If PipeSizeRange(rsIndex).NumDiscreteSizes <> LST_PipeDataSet.RENVEVIAList.Count Then
			RangeSetChanged = True
			Exit Function
		End If

        Dim NumSizes As Integer
        Dim i As Integer
        Dim j As Integer

        With LST_PipeDataSet
            NumSizes = .RENVEVIAList.Count

            ' List entries are 0-based and DiscreteSizeList is 1-based, hence i - 1 against i.
            For i = 1 To NumSizes
                ' Each entry is split at its first comma, so "2 in, Sch 40" gives size "2 in" and
                ' type "Sch 40". Every add path writes ", " between the parts, so the comma is
                ' always there.
                j = .RENVEVIAList(i - 1).Name.IndexOf(",")
                If PipeSizeRange(rsIndex).DiscreteSizeList(i).MSize <> .RENVEVIAList(i - 1).Name.Substring(0, j) Then
                    RangeSetChanged = True
                    Exit Function
                End If
                If PipeSizeRange(rsIndex).DiscreteSizeList(i).MType <> .RENVEVIAList(i - 1).Name.Substring(j + 1).Trim Then
                    RangeSetChanged = True
                    Exit Function
                End If
            Next i
        End With
    End Function
	'----------------------------------------
	Private Sub RemoveDuplicateRectangles()
		' For Geometry 4 materials, repeatedly finds two list entries that are the same duct with
		' width and height swapped, removes one of them, and reports how many were removed.
		Dim PipeMaterialIndex As Integer
		Dim FindComma As Integer
		Dim CandSet_TrueDiam_1 As Single
		Dim CandSet_TrueDiam_2 As Single
		Dim CandSet_SizeIndex_1 As Integer
		Dim CandSet_SizeIndex_2 As Integer
		Dim CandSet_TypeIndex_1 As Integer
		Dim CandSet_TypeIndex_2 As Integer
		Dim i As Long
		Dim j As Long
		Dim PipeStandard As String
		Dim cur_pipe_shape As Integer
		
		' In EXE_Mode, errors are skipped, which includes lookups that return index 0.
		If EXE_Mode Then On Error Resume Next
		
		' The material is read from the combo, whose change handler also copies it into
		' MaterialName.
		PipeStandard = CMB_PipeMaterials.Text
		cur_pipe_shape = PipeMaterialList(GetMatNameIndex(PipeStandard)).Geometry
		If Not cur_pipe_shape = 4 Then Exit Sub
		
		If LST_PipeDataSet.RENVEVIAList.Count = 0 Then Exit Sub

		Dim PreviousMouseCursor As System.Windows.Forms.Cursor
		PreviousMouseCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		'Step through list and remove all duplicates of height and width
		Dim FoundMatch As Boolean
		Dim avg_Width As Single
		Dim avg_Height As Single
		Dim SizeName As String
		Dim TypeName As String
		Dim NumBeforeDup As Integer
		
		FoundMatch = True
		NumBeforeDup = 0
		With LST_PipeDataSet
			'To start, make a complete pass through all pairs of pipe types
			Do While FoundMatch = True
				' After any removal both For loops are left and the scan restarts from the top,
				' because Remove shifts the positions that i and j refer to.
				FoundMatch = False
				For i = 1 To .RENVEVIAList.Count
					FindComma = .RENVEVIAList(i - 1).Name.IndexOf(",")
					SizeName = .RENVEVIAList(i - 1).Name.Substring(0, FindComma)
					TypeName = .RENVEVIAList(i - 1).Name.Substring(FindComma + 1).Trim
					Call GetPipeMST(PipeStandard, SizeName, TypeName, PipeMaterialIndex, CandSet_SizeIndex_1, CandSet_TypeIndex_1)

					' j runs from the end of the list down to i + 1, so each unordered pair is
					' checked once per pass.
					For j = .RENVEVIAList.Count To i + 1 Step - 1
						FindComma = .RENVEVIAList(j - 1).Name.IndexOf(",")
						SizeName = .RENVEVIAList(j - 1).Name.Substring(0, FindComma)
						TypeName = .RENVEVIAList(j - 1).Name.Substring(FindComma + 1).Trim
						Call GetPipeMST(PipeStandard, SizeName, TypeName, PipeMaterialIndex, CandSet_SizeIndex_2, CandSet_TypeIndex_2)

						With PipeMaterialList(PipeMaterialIndex)
							' Only entries whose ID values are near each other and share ID units
							' can be a rotated pair.
							CandSet_TrueDiam_1 = .PipeSize(CandSet_SizeIndex_1).PipeType(CandSet_TypeIndex_1).ID
							CandSet_TrueDiam_2 = .PipeSize(CandSet_SizeIndex_2).PipeType(CandSet_TypeIndex_2).ID
						End With
                        If NearRealNumbers(CandSet_TrueDiam_1, CandSet_TrueDiam_2) Then
                            With PipeMaterialList(PipeMaterialIndex)
                                If .PipeSize(CandSet_SizeIndex_2).PipeType(CandSet_TypeIndex_2).IDUnits = .PipeSize(CandSet_SizeIndex_1).PipeType(CandSet_TypeIndex_1).IDUnits Then
                                    ' NonCylinder1 is read as width and NonCylinder2 as height.
                                    ' Entry 2's width is checked against entry 1's height, then
                                    ' entry 2's height against entry 1's width, and each check
                                    ' also requires the units to match.
                                    avg_Width = .PipeSize(CandSet_SizeIndex_2).PipeType(CandSet_TypeIndex_2).NonCylinder1
                                    avg_Height = .PipeSize(CandSet_SizeIndex_1).PipeType(CandSet_TypeIndex_1).NonCylinder2
                                    ' Example: entry 1 is 24 wide by 12 high and entry 2 is 12
                                    ' wide by 24 high. Both cross checks pass, entry 2 is taller,
                                    ' so it is removed and the 24 by 12 orientation is kept.
                                    If NearRealNumbers(avg_Width, avg_Height) _
                                        And .PipeSize(CandSet_SizeIndex_2).PipeType(CandSet_TypeIndex_2).NonCylinder1Units = .PipeSize(CandSet_SizeIndex_1).PipeType(CandSet_TypeIndex_1).NonCylinder2Units Then
                                        avg_Height = .PipeSize(CandSet_SizeIndex_2).PipeType(CandSet_TypeIndex_2).NonCylinder2
                                        avg_Width = .PipeSize(CandSet_SizeIndex_1).PipeType(CandSet_TypeIndex_1).NonCylinder1
                                        If NearRealNumbers(avg_Width, avg_Height) _
                                            And .PipeSize(CandSet_SizeIndex_2).PipeType(CandSet_TypeIndex_2).NonCylinder2Units = .PipeSize(CandSet_SizeIndex_1).PipeType(CandSet_TypeIndex_1).NonCylinder1Units Then

                                            'Now we know we have an equivalent duct size pair
                                            If (.PipeSize(CandSet_SizeIndex_2).PipeType(CandSet_TypeIndex_2).NonCylinder2 > .PipeSize(CandSet_SizeIndex_1).PipeType(CandSet_TypeIndex_1).NonCylinder2) Then
                                                'Remove pipe item 2 because it has a larger height
                                                LST_PipeDataSet.RENVEVIAList.Remove(LST_PipeDataSet.RENVEVIAList(j - 1))
                                            Else
                                                'Remove pipe item 1 because it has a larger or equal height
                                                LST_PipeDataSet.RENVEVIAList.Remove(LST_PipeDataSet.RENVEVIAList(i - 1))
                                            End If

                                            'Mark that we have a match
                                            FoundMatch = True
                                            ' Two entries with identical dimensions also pass both
                                            ' checks; entry 1 is then removed because its height
                                            ' is not smaller.
                                            NumBeforeDup = NumBeforeDup + 1
                                            Exit For
                                        End If
                                    End If
                                End If
                            End With
                        End If
                        ' Leaving both loops here ends the pass, and FoundMatch sends the Do loop
                        ' round again.
                        If FoundMatch = True Then Exit For
                    Next j
                    If FoundMatch = True Then Exit For
                Next i
            Loop
		End With
		System.Windows.Forms.Cursor.Current = PreviousMouseCursor
		
		If NumBeforeDup > 0 Then
			Dim tmpMsg As String
			If NumBeforeDup = 1 Then
				tmpMsg = "There was 1 duplicate duct size."
			Else
				tmpMsg = "There were " & CStr(NumBeforeDup) & " duplicate duct sizes."
			End If
			tmpMsg = tmpMsg & " All duplicates were removed from the candidate set."
			ShowMessage(tmpMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
		End If
	End Sub
	'----------------------------------------
	Private Sub ValidDuctSizeRange()
		' For Geometry 4 materials, lists every width/height combination (width at least height)
		' built from the widths and heights in the list that no single entry has, and shows these
		' in a General_Info_Form.
		Dim FindComma As Integer
		Dim larger_index As Integer
		Dim smaller_index As Integer
		Dim type_index As Integer
        Const MAX_NUM_WIDTHS As Integer = 1
        Const MAX_NUM_HEIGHTS As Integer = 1
		' These arrays start at two elements and grow with ReDim Preserve; index 0 is never used.
		Dim unique_height(MAX_NUM_HEIGHTS) As Single
		Dim unique_width(MAX_NUM_WIDTHS) As Single
		Dim SizeName As String
		Dim TypeName As String
		Dim StandardName As String
		Dim cur_pipe_shape As Integer
		Dim i As Integer
		Dim j As Integer
		Dim k As Integer
		Dim FoundUniqueWidth As Boolean
		Dim avg_Height As Single
		Dim NumValidSizeRanges As Integer
		Dim VSR(1) As String
		Dim num_unique_widths As Integer
		Dim num_unique_heights As Integer
		' cur_width and cur_height keep each entry's own size in feet at position i, so
		' combinations can be matched against real entries later.
		Dim cur_width(LST_PipeDataSet.RENVEVIAList.Count) As Single
		Dim cur_height(LST_PipeDataSet.RENVEVIAList.Count) As Single
		Dim conversion_factor_to_feet As Single
		Dim width As Single
		
		StandardName = CMB_PipeMaterials.Text
		cur_pipe_shape = PipeMaterialList(GetMatNameIndex(StandardName)).Geometry
		If Not cur_pipe_shape = 4 Then Exit Sub
		
		If LST_PipeDataSet.RENVEVIAList.Count = 0 Then Exit Sub

		Dim PreviousMouseCursor As System.Windows.Forms.Cursor
		PreviousMouseCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		num_unique_heights = 0
		num_unique_widths = 0
		'Step through list and find all the unique widths and heights
		'width, height combinations.
		With LST_PipeDataSet
			For i = 1 To .RENVEVIAList.Count
				FindComma = .RENVEVIAList(i - 1).Name.IndexOf(",")
				SizeName = .RENVEVIAList(i - 1).Name.Substring(0, FindComma)
				TypeName = .RENVEVIAList(i - 1).Name.Substring(FindComma + 1).Trim
				' GetPipeMST fills larger_index, smaller_index and type_index, which are used
				' below as the material, size and type indexes into PipeMaterialList. An entry
				' with any index at 0 is left out of every list.
				Call GetPipeMST(StandardName, SizeName, TypeName, larger_index, smaller_index, type_index)
				If larger_index > 0 And smaller_index > 0 And type_index > 0 Then
					FoundUniqueWidth = False
					With PipeMaterialList(larger_index).PipeSize(smaller_index).PipeType(type_index)
						' Width and height are converted to feet separately because each has its
						' own units field.
						conversion_factor_to_feet = Convert_To_Feet(.NonCylinder1Units)
						width = .NonCylinder1 * conversion_factor_to_feet
					End With
					cur_width(i) = width
					' Values within NearRealNumbers of a stored width count as the same width, so
					' each unique width is stored once.
					For j = 1 To num_unique_widths
						If NearRealNumbers(width, unique_width(j)) Then
							FoundUniqueWidth = True
							Exit For
						End If
					Next j
					If FoundUniqueWidth = False Then
						num_unique_widths = num_unique_widths + 1
						ReDim Preserve unique_width(num_unique_widths)
						With PipeMaterialList(larger_index).PipeSize(smaller_index).PipeType(type_index)
							unique_width(num_unique_widths) = width
						End With
					End If
					
					'Find unique heights
					FoundUniqueWidth = False
					With PipeMaterialList(larger_index).PipeSize(smaller_index).PipeType(type_index)
						conversion_factor_to_feet = Convert_To_Feet(.NonCylinder2Units)
						avg_Height = .NonCylinder2 * conversion_factor_to_feet
					End With
					cur_height(i) = avg_Height
					For k = 1 To num_unique_heights
						If NearRealNumbers(avg_Height, unique_height(k)) Then
							FoundUniqueWidth = True
							Exit For
						End If
					Next k
					If FoundUniqueWidth = False Then
						num_unique_heights = num_unique_heights + 1
						ReDim Preserve unique_height(num_unique_heights)
						With PipeMaterialList(larger_index).PipeSize(smaller_index).PipeType(type_index)
							unique_height(num_unique_heights) = avg_Height
						End With
					End If
				End If
			Next i
			
			'Step through all pairs of unique heights and widths to create
			'a list of invalid height, width combinations
			NumValidSizeRanges = 0
			' Only combinations with width at least height are tested, the same orientation that
			' RemoveDuplicateRectangles keeps.
			For j = 1 To num_unique_widths
				For k = 1 To num_unique_heights
					' Example: entries 2 by 1 ft and 1.5 by 0.5 ft give widths {2, 1.5} and
					' heights {1, 0.5}; the combinations 2 by 0.5 and 1.5 by 1 have no entry and
					' are listed.
					If unique_width(j) >= unique_height(k) Then
						'Check to see if width,height combination already checked for
						FoundUniqueWidth = False
						For i = 1 To .RENVEVIAList.Count
							If NearRealNumbers(cur_width(i), unique_width(j)) And NearRealNumbers(cur_height(i), unique_height(k)) Then
								FoundUniqueWidth = True
								Exit For
							End If
						Next i
						If FoundUniqueWidth = False Then
							'Add height/Width pair to invalid range list if not hit
							NumValidSizeRanges = NumValidSizeRanges + 1
							ReDim Preserve VSR(NumValidSizeRanges)
							' Values are converted from feet to the unit named by
							' PreferredUnits(10), and that unit name is appended to the line.
							VSR(NumValidSizeRanges) = "Width= " & FormatStandard(unique_width(j) * GetConversionFactor(10, "feet", ComponentData.ParameterData.PreferredUnits(10)), True) & " x Height= " & FormatStandard(unique_height(k) * GetConversionFactor(10, "feet", ComponentData.ParameterData.PreferredUnits(10)), True) & " " & ComponentData.ParameterData.PreferredUnits(10)
						End If
					End If
				Next k
			Next j
		End With
		System.Windows.Forms.Cursor.Current = PreviousMouseCursor
		
		' The info form is shown only when at least one combination is missing; nothing is removed
		' or added here.
		If NumValidSizeRanges > 0 Then
			Dim tmp_Form As General_Info_Form
			tmp_Form = New General_Info_Form()
			With tmp_Form
				If .HelpTopic = AFT_HELP_NULL_ENTRY Then .HelpTopic = HelpSource.HelpEnum.Optimizing_Duct_Systems
				.Text = "Missing Required Duct Sizes"
				.LBL_Header.Text = "Missing Duct Size Combinations That Must Be Added"
				.LST_Info.RENVEVIAListAdd("The duct size combinations shown below do not exist in the current")
				.LST_Info.RENVEVIAListAdd("candidate set '" & Me.LBL_ConstraintName.Text & "'.")
				.LST_Info.RENVEVIAListAdd("These duct sizes must be added before you can use this candidate set in")
				.LST_Info.RENVEVIAListAdd("an actual automated sizing run.")
				.LST_Info.RENVEVIAListAdd("")
				For i = 1 To NumValidSizeRanges
					.LST_Info.RENVEVIAListAdd(VSR(i))
				Next i
				Dim dlgResult As System.Windows.Forms.DialogResult
				dlgResult = .ShowDialog(Me)
			End With
			tmp_Form = Nothing
		End If
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub UpdateCurrentPipeCandidateSetInfo()
		' Writes the candidate list into PipeSizeRange(CurrentCandidateSetIndex). It does nothing
		' when the list is empty, the index is zero or less, or RangeSetChanged finds no
		' difference. In EXE_Mode, errors are skipped.
		If EXE_Mode Then On Error Resume Next
		
		'Exit if a valid Pipe Candidate set is not selected
		If LST_PipeDataSet.RENVEVIAList.Count < 1 Then Exit Sub
		
		'Current selected range index
		Dim PreviousIndex As Long = CurrentCandidateSetIndex
		
		'Do nothing if an invalid previous index is selected
		If PreviousIndex <= 0 Then Exit Sub
		
		'Do nothing if nothing has changed
		If Not RangeSetChanged(PreviousIndex) Then Exit Sub
		
		'First, zero out the entire current range data record by selecting the "None" range
        PipeSizeRange(PreviousIndex).Material = "None"
        PipeSizeRange(PreviousIndex).NumDiscreteSizes = 0
        PipeSizeRange(PreviousIndex).DiscreteSizeList = Nothing
		Dim tmp_Geometry As Integer
        Dim i As Long
		
		With PipeSizeRange(PreviousIndex)
            ' The material comes from the combo, and its Geometry decides whether the duct steps
            ' run.
            .Material = CMB_PipeMaterials.Text
            tmp_Geometry = PipeMaterialList(GetMatNameIndex(.Material)).Geometry

                ' Rotated duplicates are removed before the missing combinations are checked and
                ' before the count is taken, so the record stores the pruned list.
                If tmp_Geometry = 4 Then
                    'Find invalid width/height combinations for ducts
                    Call RemoveDuplicateRectangles()
                    Call ValidDuctSizeRange()
                End If

                ' The count is taken from the list after the duct steps, not from what
                ' RangeSetChanged compared.
                .NumDiscreteSizes = LST_PipeDataSet.RENVEVIAList.Count

                If .NumDiscreteSizes > 0 Then
                    ' DiscreteSizeList is 1-based, so it is sized to NumDiscreteSizes and index 0
                    ' is left unused.
                    ReDim .DiscreteSizeList(.NumDiscreteSizes)

                    Dim j As Integer
                    For i = 1 To .NumDiscreteSizes
                        ' Geometry is assigned only inside this loop, so it is set only when the
                        ' list has entries.
                        .Geometry = tmp_Geometry
                        With .DiscreteSizeList(i)
                            j = LST_PipeDataSet.RENVEVIAList(i - 1).Name.IndexOf(",")
                            .MSize = LST_PipeDataSet.RENVEVIAList(i - 1).Name.Substring(0, j)
                            .MType = LST_PipeDataSet.RENVEVIAList(i - 1).Name.Substring(j + 1).Trim
                            ' TrueDiameter and, for ducts, TrueDuctWidth and TrueDuctHeight are
                            ' looked up in feet from the stored size and type names.
                            .TrueDiameter = GetMaterialID_Feet(PipeSizeRange(CInt(PreviousIndex)).Material, .MSize, .MType)
                            If tmp_Geometry = 4 Then
                                .TrueDuctWidth = GetMaterialDuctWidth_Feet(PipeSizeRange(PreviousIndex).Material, .MSize, .MType)
                                .TrueDuctHeight = GetMaterialDuctHeight_Feet(PipeSizeRange(PreviousIndex).Material, .MSize, .MType)
                            End If
                        End With
                    Next
                End If

                ' Ducts get their extra setup only after every DiscreteSizeList entry is filled.
                If .Geometry = 4 Then
                    SetupDuctDiscreteSizes(.Name)
                End If
            End With
    End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
		' Cancel closes without touching PipeSizeRange.
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Help.Click
		HelpSource.HelpLinks(HelpSource.HelpEnum.Candidate_Set_Panel).OpenHelpFile()
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub LST_PipeDataSet_DblClick() Handles LST_PipeDataSet.DoubleClick
		' Double-clicking the list deletes the selected entries through the Delete button handler,
		' which also re-sorts the list.
		If LST_PipeDataSet.SelectedIndex = - 1 Then Exit Sub

		Call BTN_Select_Delete_Click(Nothing, Nothing)
    End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub TVW_MaterialSizes_DblClick() Handles TVW_MaterialSizes.DoubleClick
		If TVW_MaterialSizes.SelectedNode Is Nothing Then Exit Sub
		' Only child nodes add on double-click; a root is added as a whole group only through the
		' Add button.
		If TVW_MaterialSizes.SelectedNode.Parent Is Nothing Then Exit Sub
		
		Call BTN_Add_Click(Nothing, Nothing)
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub OPT_Sort_Standard_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Sort_Standard.CheckedChanged, OPT_Sort_TypeScheduleClass.CheckedChanged
		' Rebuilds the tree for MaterialName in the layout of the radio button that raised the
		' event. Both buttons share this handler.
		Dim i As Integer
		Dim j As Integer
		Dim index As Integer
		Dim NumTypes As Integer
		Dim SizeString As String
		Dim TypeString As String
		Dim TVW_Parent As System.Windows.Forms.TreeNode
		Dim TVW_Child As System.Windows.Forms.TreeNode
		Dim NumMaterials As Integer
		Dim OptionPrefix As String
		Dim TempTypeArray(1) As String
		Dim PipeMaterialIndex As Integer
		
		Dim tmp_radio_button As System.Windows.Forms.RadioButton
		tmp_radio_button = CType(sender, System.Windows.Forms.RadioButton)
		
		' CheckedChanged also fires for the button being unchecked; this test makes only the newly
		' checked one rebuild.
		If Not tmp_radio_button.Checked = True Then Exit Sub
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		'Populate tree view from the pipe material list
		Call TVW_MaterialSizes.Nodes.Clear()
		
		PipeMaterialIndex = GetMatNameIndex(MaterialName)
		
		If tmp_radio_button.Name = OPT_Sort_Standard.Name Then
			'Sort by standard
			With PipeMaterialList(PipeMaterialIndex)
				NumMaterials = .NumSizes
				For index = 1 To NumMaterials
					' Node keys embed the material and size indexes, so each key is unique. For
					' example, material 3, size 2 gives "S3-2", and its type 1 gives "T3-2-1"
					' under it.
					SizeString = "S" & CStr(PipeMaterialIndex) & "-" & CStr(index)
					TVW_Parent = AddNodeToTreeView(TVW_MaterialSizes, "", SizeString, .PipeSize(index).Name)
					With .PipeSize(index)
						NumTypes = .NumTypes
						For i = 1 To NumTypes
							TypeString = "T" & CStr(PipeMaterialIndex) & "-" & CStr(index) & "-" & CStr(i)
							TVW_Child = AddNodeToTreeView(TVW_MaterialSizes, SizeString, TypeString, .PipeType(i).Name)
						Next i
					End With
				Next index
			End With
		Else
			'Sort by type, schedule, class
			'Get all material types
			Call GetAllMaterialTypes(PipeMaterialList(PipeMaterialIndex), TempTypeArray, NumTypes, True)
			' The group list is 1-based and built with the True flag, unlike the schedule combo in
			' BTN_AddDuct_Click, which passes False.
			With PipeMaterialList(PipeMaterialIndex)
				For index = 1 To NumTypes
					OptionPrefix = "O" & CStr(PipeMaterialIndex) & "-" & CStr(index)
					TVW_Parent = AddNodeToTreeView(TVW_MaterialSizes, "", OptionPrefix, TempTypeArray(index))
					For i = 1 To .NumSizes
						With .PipeSize(i)
							For j = 1 To .NumTypes
								' The Exit For leaves only the j loop, so a size appears at most
								' once under each group, named after its first matching type.
								If MSTMatch(TempTypeArray(index), .PipeType(j).Name) Then
									SizeString = "R" & CStr(PipeMaterialIndex) & "-" & CStr(i) & "-" & CStr(j)
									TVW_Child = AddNodeToTreeView(TVW_MaterialSizes, OptionPrefix, SizeString, .Name)
									'Exit innermost search loops
									Exit For
								End If
							Next j
						End With
					Next i
				Next index
			End With
		End If
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_Select_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_Delete.Click
		' Deleting is followed by the sort so that the list goes back through the same ordering as
		' every add.
		LST_PipeDataSet.RENVEVIADeleteSelectedItems()
		SortDataSetByDiameter()
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_Select_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_All.Click
		Dim i As Integer
		
		' Select All, Select None and Invert change only the list's selection, which Delete then
		' acts on.
		For i = 0 To LST_PipeDataSet.Items.Count - 1
			LST_PipeDataSet.SetSelected(i, True)
		Next i
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_Select_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_None.Click
		Dim i As Integer
		
		For i = 0 To LST_PipeDataSet.Items.Count - 1
			LST_PipeDataSet.SetSelected(i, False)
		Next i
	End Sub
	'---------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_Select_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_Invert.Click
		Dim i As Integer
		
		For i = 0 To LST_PipeDataSet.Items.Count - 1
			LST_PipeDataSet.SetSelected(i, Not LST_PipeDataSet.GetSelected(i))
		Next i
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_ExpandTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ExpandTree.Click
		' In EXE_Mode, errors while expanding or collapsing are skipped.
		If EXE_Mode Then On Error Resume Next
		Call ExpandEntireTree(True, TVW_MaterialSizes)
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_ExpandNode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ExpandNode.Click
		If EXE_Mode Then On Error Resume Next
		Call ExpandTreeView(True, TVW_MaterialSizes)
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub BTN_CollapseTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CollapseTree.Click
		If EXE_Mode Then On Error Resume Next
		Call ExpandEntireTree(False, TVW_MaterialSizes)
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub LST_PipeDataSet_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_PipeDataSet.DoubleClick
	End Sub
	'------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub CMB_PipeMaterials_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_PipeMaterials.SelectedIndexChanged
		With CMB_PipeMaterials
            MaterialName = .Text
            ' Picking the same material again keeps the tree and the list as they are.
            If PreviousMaterialName = MaterialName Then Exit Sub
            ' Checking OPT_Sort_Standard first makes the following check of
            ' OPT_Sort_TypeScheduleClass a real change that raises CheckedChanged. If that button
            ' is still checked, the handler is called directly, so either way the tree is rebuilt
            ' grouped by type for the new material.
            OPT_Sort_Standard.Checked = True
            If OPT_Sort_TypeScheduleClass.Checked = False Then
                OPT_Sort_TypeScheduleClass.Checked = True
            Else
                OPT_Sort_Standard_Clicked(OPT_Sort_TypeScheduleClass, New System.EventArgs())
            End If
            ' BindStart and BindEnd are called with nothing added between them, the same pair that
            ' brackets the refill in SortDataSetByDiameter.
            LST_PipeDataSet.BindStart()
            LST_PipeDataSet.BindEnd()
            ' PreviousMaterialName is updated only after the rebuild, so the early exit above
            ' compares against the material actually shown.
            PreviousMaterialName = MaterialName
        End With
		
		' The duct button and the label follow the new material, just as they do in Load.
		If PipeMaterialList(GetMatNameIndex(MaterialName)).Geometry = 4 Then
			BTN_AddDuct.Visible = True
		Else
			BTN_AddDuct.Visible = False
		End If
		
		LBL_MaterialName.Text = MaterialName
	End Sub
    '------------------------------------------------------------------------------------------------------------------------------------------
End Class
