Option Explicit On

Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports ParametricDataDotNetStandard
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraVerticalGrid.Rows
Imports C1.Win.C1Report
Imports AFT
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid.Classic.CellPropertySettings
Imports C1.Win.C1FlexGrid.Classic.CellCheckedSettings
Imports C1.Win.C1FlexGrid.Classic.AlignmentSettings

Partial Module CommonControls


	Friend Function FindTreeNodeByText(ByVal LocalTreeView As TreeView, ByVal TargetNodeText As String) As TreeNode
		Dim ReturnNode As TreeNode
		Dim CurrentNode As TreeNode
		' This is a depth-first search in node order. The first match wins, and the function
		' returns Nothing when no node matches.
		For Each CurrentNode In LocalTreeView.Nodes
			ReturnNode = FindTreeNodeByText_Recursive(TargetNodeText, CurrentNode)
			If ReturnNode IsNot Nothing Then
				Return ReturnNode
			End If
		Next CurrentNode
	End Function

	Private Function FindTreeNodeByText_Recursive(ByVal TargetNodeText As String, ByVal RootNode As TreeNode) As TreeNode
		Dim ReturnNode As TreeNode
		Dim CurrentNode As TreeNode

		'return the root node if it's the target node
		If RootNode.Text = TargetNodeText Then
			Return RootNode
		End If

		'iterate through all child nodes while recursively calling this function
		For Each CurrentNode In RootNode.Nodes
			'return this node if it's the target node
			If CurrentNode.Text = TargetNodeText Then
				ReturnNode = CurrentNode
				Return ReturnNode
			Else
				'iterate through all child nodes of this parent node if it's not the target node
				ReturnNode = FindTreeNodeByText_Recursive(TargetNodeText, CurrentNode)

				'make sure that the current node being passed back is something
				If ReturnNode IsNot Nothing Then
					Return ReturnNode
				End If
			End If
		Next
	End Function

	Friend Function FindTreeNodebyTag(ByVal LocalTreeView As TreeView, ByVal targettag As Integer, Optional ByVal PartialMatch As Boolean = False) As TreeNode
		Dim ReturnNode As TreeNode
		Dim CurrentNode As TreeNode
		For Each CurrentNode In LocalTreeView.Nodes
			ReturnNode = FindTreeNodebyTag_Recursive(targettag, CurrentNode, PartialMatch)
			If ReturnNode IsNot Nothing Then
				Return ReturnNode
			End If
		Next CurrentNode
	End Function

	Friend Function FindTreeNodebyTag(ByVal LocalTreeView As TreeView, ByVal targettag As String, Optional ByVal PartialMatch As Boolean = False) As TreeNode
		Dim ReturnNode As TreeNode
		Dim CurrentNode As TreeNode
		For Each CurrentNode In LocalTreeView.Nodes
			ReturnNode = FindTreeNodebyTag_Recursive(targettag, CurrentNode, PartialMatch)
			If ReturnNode IsNot Nothing Then
				Return ReturnNode
			End If
		Next CurrentNode
	End Function


	Private Function FindTreeNodebyTag_Recursive(ByVal TargetTag As Integer, ByVal RootNode As TreeNode, Optional ByVal PartialMatch As Boolean = False) As TreeNode
		Dim ReturnNode As TreeNode
		Dim CurrentNode As TreeNode

		'return the root node if it's the target node
		If RootNode.Tag = TargetTag Then
			Return RootNode
		End If

		'iterate through all child nodes while recursively calling this function
		For Each CurrentNode In RootNode.Nodes
			'return this node if it's the target node
			If CurrentNode.Tag = TargetTag Then
				ReturnNode = CurrentNode
				Return ReturnNode
			ElseIf PartialMatch AndAlso CurrentNode.Tag.ToString.Contains(CStr(TargetTag)) Then
				ReturnNode = CurrentNode
				Return ReturnNode
			Else
				'iterate through all child nodes of this parent node if it's not the target node
				ReturnNode = FindTreeNodebyTag_Recursive(TargetTag, CurrentNode, PartialMatch)

				'make sure that the current node being passed back is something
				If ReturnNode IsNot Nothing Then
					Return ReturnNode
				End If
			End If
		Next
	End Function

	Private Function FindTreeNodebyTag_Recursive(ByVal TargetTag As String, ByVal RootNode As TreeNode, Optional ByVal PartialMatch As Boolean = False) As TreeNode
		Dim ReturnNode As TreeNode
		Dim CurrentNode As TreeNode

		'return the root node if it's the target node
		If RootNode.Tag = TargetTag Then
			Return RootNode
		End If

		'iterate through all child nodes while recursively calling this function
		For Each CurrentNode In RootNode.Nodes
			'return this node if it's the target node
			If CurrentNode.Tag = TargetTag Then
				ReturnNode = CurrentNode
				Return ReturnNode
			ElseIf PartialMatch AndAlso CurrentNode.Tag.ToString.Contains(TargetTag) Then
				ReturnNode = CurrentNode
				Return ReturnNode
			Else
				'iterate through all child nodes of this parent node if it's not the target node
				ReturnNode = FindTreeNodebyTag_Recursive(TargetTag, CurrentNode, PartialMatch)

				'make sure that the current node being passed back is something
				If ReturnNode IsNot Nothing Then
					Return ReturnNode
				End If
			End If
		Next
	End Function

	Friend Sub HideAllControlsinFrame(ByRef SourceForm As System.Windows.Forms.Control, ByRef SourceContainer As System.Windows.Forms.Control)
		Dim ctrl As System.Windows.Forms.Control
		' Only direct children are hidden. Nested controls keep their own Visible value.
		For Each ctrl In SourceContainer.Controls
			ctrl.Visible = False
		Next ctrl
	End Sub

	''' <summary>
	''' NotValid is preset by the caller and remains when no check-type branch assigns a value.
	''' </summary>
	Private Enum usedflagEnum
		usedflagNotValid = 0
		usedflagYes = 1
		usedflagNo = 2
		usedflagOtherHeader = 3
	End Enum

	''' <summary>
	''' MyCurrentRow is ByRef: the recursive call advances it past the whole deeper block, so the
	''' caller resumes at the first row after that block.
	''' </summary>
	Private Sub ProcessGridOutlineLevel(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef CheckType As Integer, ByRef CheckColumn As Integer, ByRef MyCurrentRow As Integer, ByRef CheckString As String, ByRef CheckLong As Integer, ByRef AtLeastOneUsed As Boolean, ByRef FavoriteCol As Integer)
		If MyCurrentRow > LocalGrid.Rows - 1 Then
			Exit Sub
		End If

		Dim ThisOutlineLevel As Integer
		' Zero means no header row has been recorded yet. This works only because
		' CollapseGridToUsed starts at row 1.
		Dim FirstHeaderRow As Integer = 0
		Dim ParentUsedFlag As Boolean
		Dim BottomRow As Integer
		Dim ChildUsed As Boolean
		Dim ItemUsed As usedflagEnum

		ThisOutlineLevel = LocalGrid.RowOutlineLevel(MyCurrentRow)
		LocalGrid.IsCollapsed(MyCurrentRow) = False
		With LocalGrid
			Do
				If .RowOutlineLevel(MyCurrentRow) = ThisOutlineLevel Then
					'current level
					BottomRow = MyCurrentRow
					ItemUsed = usedflagEnum.usedflagNotValid
					CheckGridRowUsed(LocalGrid, CheckType, CheckColumn, MyCurrentRow, CheckString, CheckLong, FavoriteCol, ItemUsed)  'passing 2 means check Column (Braces, for instance)
					If ItemUsed = usedflagEnum.usedflagNo Then
						.RowHidden(MyCurrentRow) = True
						ChildUsed = False
					ElseIf ItemUsed = usedflagEnum.usedflagYes Then
						AtLeastOneUsed = True
						ChildUsed = True
						.RowHidden(MyCurrentRow) = False
					ElseIf ItemUsed = usedflagEnum.usedflagOtherHeader Then
						' A row marked "not used" by its source letter still counts as used at
						' level 1 for check type 3, so its block stays open.
						If ThisOutlineLevel = 1 And CheckType = 3 Then
							ChildUsed = True
						Else
							ChildUsed = False
						End If
					Else
						ChildUsed = False
					End If
					' The header for a deeper block is the last same-level row before it, and
					' ParentUsedFlag starts over for that block.
					FirstHeaderRow = MyCurrentRow
					ParentUsedFlag = False
					MyCurrentRow += 1
				ElseIf .RowOutlineLevel(MyCurrentRow) > ThisOutlineLevel Then
					'call ourselves with next lower level
					ProcessGridOutlineLevel(LocalGrid, CheckType, CheckColumn, MyCurrentRow, CheckString, CheckLong, ParentUsedFlag, FavoriteCol)
					If Not ParentUsedFlag And Not ChildUsed Then

						.IsCollapsed(FirstHeaderRow) = True
						' Level 1 headers are only collapsed, never hidden, so the top outline
						' stays visible.
						If Not ThisOutlineLevel = 1 Then
							.RowHidden(FirstHeaderRow) = True
						End If
					Else
						AtLeastOneUsed = True
						.IsCollapsed(FirstHeaderRow) = False
						' A header row that was itself used keeps its own hidden state from the
						' check above.
						If Not ChildUsed Then
							.RowHidden(FirstHeaderRow) = False
						End If
					End If
					' The header is cleared only when the block is followed by another row at this
					' level. A shallower row ends the loop instead.
					If MyCurrentRow <= .Rows - 1 Then
						If .RowOutlineLevel(MyCurrentRow) = ThisOutlineLevel Then
							FirstHeaderRow = 0
						End If
					End If
				ElseIf .RowOutlineLevel(MyCurrentRow) < ThisOutlineLevel Then
					'jump out of the loop back to the next higher level
					Exit Do
				End If
			Loop Until MyCurrentRow > .Rows - 1
		End With
	End Sub

	Friend Sub RemoveUnusedColumns(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByRef CheckDataValue As Object = 0)
		' In EXE mode any error in the loop is skipped and the remaining columns are still
		' processed.
		If GlobalDeclarations.EXE_Mode Then
			On Error Resume Next
		End If
		Dim ColumnsRemoved As Integer = 0
		Dim c As Integer

		With Grid1
			' Columns are walked from the right so that moving column c to the end shifts only
			' columns already examined. For example, with 5 columns where 1 and 3 match: moving 3
			' gives 0,1,2,4,3, moving 1 gives 0,2,4,3,1, and trimming 2 leaves 0,2,4.
			For c = .Cols - 1 To 0 Step -1
				If .ColData(c) = CheckDataValue Then
					ColumnsRemoved += 1
					.ColPosition(c) = .Cols - 1
				End If
			Next c

			If ColumnsRemoved > 0 Then
				' The matching columns are now grouped at the right, so reducing Cols removes
				' exactly those.
				.Cols = .Cols - ColumnsRemoved
			End If
		End With

	End Sub

	Private Sub CheckGridRowUsed(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef CheckType As Integer, ByRef CheckColumn As Integer, ByRef CheckRow As Integer, ByRef CheckString As String, ByRef CheckLong As Integer, ByRef FavoriteCol As Integer, ByRef ItemUsed As usedflagEnum)
		Dim RowString As String
		With LocalGrid
			Select Case CheckType
				Case 1 'Checkbox version Set with C1FlexGridClassic.Cell(flexcpChecked, CurrentRow, FaderCol) = TrueFalse
					If .Cell(flexcpChecked, CheckRow, CheckColumn) = flexChecked Then
						ItemUsed = usedflagEnum.usedflagYes
					Else
						ItemUsed = usedflagEnum.usedflagNo
					End If
				Case 2 'rowdata version, CheckLong is length of string to check
					' Only the first CheckLong characters of RowData are compared. An empty
					' CheckString accepts every row. If the prefix does not match, ItemUsed stays
					' as the caller set it, so the row is neither hidden nor counted.
					If .RowData(CheckRow).Substring(0, CheckLong) = CheckString Or CheckString = "" Then
						If CInteger(.TextMatrix(CheckRow, CheckColumn)) > 0 Then
							ItemUsed = usedflagEnum.usedflagYes
						Else
							ItemUsed = usedflagEnum.usedflagNo
						End If
					End If
				Case 3
					RowString = CStr(.Cell(flexcpData, CheckRow, CheckColumn))
					Select Case RowString
						Case ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceNotUsed)
							ItemUsed = usedflagEnum.usedflagOtherHeader
						Case Else
							' An empty cell value gives IndexOf 0, so it counts as used.
							If CheckString.IndexOf(RowString) >= 0 Then
								ItemUsed = usedflagEnum.usedflagYes
							Else
								ItemUsed = usedflagEnum.usedflagNo
							End If
					End Select
				Case Else
			End Select

			' A FavoriteCol of -1 skips this step. Otherwise an unchecked favorite turns a used
			' row into an unused one, and never the reverse.
			If FavoriteCol >= 0 Then
				If .Cell(flexcpChecked, CheckRow, FavoriteCol) = flexUnchecked And ItemUsed = usedflagEnum.usedflagYes Then
					ItemUsed = usedflagEnum.usedflagNo
				End If
			End If
		End With

	End Sub

	Friend Sub CollapseGridToUsed(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef CheckType As Integer, ByRef CheckColumn As Integer, ByRef CheckString As String, ByRef CheckLong As Integer, Optional ByRef FavoriteCol As Integer = -1)
		Dim ParentUsedFlag As Boolean
		Dim BottomRow As Integer

		' Row 0 is skipped. The walk starts at row 1 and takes its outline level from that row.
		BottomRow = 1
		ParentUsedFlag = False
		ProcessGridOutlineLevel(LocalGrid, CheckType, CheckColumn, BottomRow, CheckString, CheckLong, ParentUsedFlag, FavoriteCol)
	End Sub

	Friend Sub CopyGridToClipboard(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
		'DESCRIPTION:   Gets all text from a FlexGrid and copies it to a tab-delimited string in the clipboard.
		Dim strClip As String = ""
		Dim r As Integer
		Dim c As Integer
		With Grid1
			For r = 0 To .Rows - 1
				For c = 0 To .Cols - 1
					' Only the header row goes through RemoveNotesCRLF. Other cells are copied as
					' they are.
					If r = 0 Then
						strClip &= RemoveNotesCRLF(.TextMatrix(r, c))
					Else
						strClip &= .TextMatrix(r, c)
					End If
					If c < .Cols - 1 Then
						strClip &= vbTab
					Else
						' Every row, including the last, ends with a single CR rather than CRLF.
						strClip &= vbCr
					End If
				Next
			Next
		End With

		' Clearing first ensures no earlier formats remain alongside the new text.
		My.Computer.Clipboard.Clear()
		My.Computer.Clipboard.SetText(strClip)
	End Sub

	Public Sub GridClickCheck(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
		Dim r As Integer = grd.Row 'current row selected
		Dim c As Integer = grd.Col 'current column selected
		' Clicks outside column 1 are ignored. A row with RowData 0 is a section header whose
		' tri-state box sits in column 0.
		If c = 1 Then 'if a checkbox column is checked process heading row and rows below as long as no heading rows are encountered (note Test column has rowdata of 1)
			If grd.RowData(r) = 0 Then
				If grd.Cell(flexcpChecked, r, 0) = flexTSUnchecked Then
					grd.Cell(flexcpChecked, r, 0) = flexTSChecked
					SetCheckedRows(grd, r, flexChecked)
				Else
					grd.Cell(flexcpChecked, r, 0) = flexTSUnchecked
					SetCheckedRows(grd, r, flexUnchecked)
				End If
			Else
				SetHeaderRow(grd, r)
			End If
		End If
	End Sub

	Public Sub SetCheckedRows(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal checked As C1.Win.C1FlexGrid.Classic.CellCheckedSettings, Optional ByVal c As Integer = 1)
		' The fill stops at the next subtotal row. Section headers added by
		' AddCheckBoxGridHeaderSection are subtotal rows, so only one section is changed.
		For i As Integer = r + 1 To grd.Rows - 1
			If grd.IsSubtotal(i) Then Exit For
			grd.Cell(flexcpChecked, i, c) = checked
		Next
	End Sub

	Public Sub SetHeaderRow(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer)
		Dim uniform As Boolean = True 'all child rows same check as heading? assume true
		Dim childrownum As Integer
		Dim headerChecked As Boolean
		'first check box heading belongs to is found (one above on a row with User Selectable True (precedesrow -2)
		'Selectable Value (that is, not grandchild row) If/Then in CommCalcs allows True or False
		If grd.Cell(flexcpChecked, r, 1) = flexChecked Then
			headerChecked = True
		Else
			headerChecked = False
		End If
		Dim isChecked As Boolean
		' This walks up to the nearest header row (RowData 0). If none exists, childrownum ends at
		' row 0.
		For parentrow As Integer = r To 0 Step -1
			childrownum = parentrow
			If grd.RowData(parentrow) = 0 Then Exit For
		Next

		'scan for same value children below headerrow; go no further than next row that has a 0 in User Selectable
		For i As Integer = childrownum + 1 To grd.Rows - 1
			If grd.RowData(i) = 0 Then Exit For
			If grd.Cell(flexcpChecked, i, 1) = flexChecked Then
				isChecked = True
			Else
				isChecked = False
			End If
			' The children are compared with the clicked row's state, not the header's. The first
			' mismatch makes the header grayed.
			If headerChecked = isChecked Then Continue For
			uniform = False
			Exit For
		Next

		If uniform Then 'all children match header
			If headerChecked Then
				grd.Cell(flexcpChecked, childrownum, 0) = flexTSChecked
			Else
				grd.Cell(flexcpChecked, childrownum, 0) = flexTSUnchecked
			End If
		Else
			grd.Cell(flexcpChecked, childrownum, 0) = flexTSGrayed
		End If
	End Sub

	Public Sub SetHeaderRowByColumn(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer)
		Dim uniform As Boolean = True 'all child rows same check as heading? assume true
		Dim childrownum As Integer
		Dim headerChecked As Boolean
		Dim isChecked As Boolean
		'first check box heading belongs to is found (one above on a row with User Selectable True (precedesrow -2)
		'Selectable Value (that is, not grandchild row) If/Then in CommCalcs allows True or False
		If r = grd.Rows - 1 Then
			grd.Cell(flexcpChecked, r, c) = flexNoCheckbox
			Return
		End If
		If grd.RowData(r + 1) = 0 Then
			grd.Cell(flexcpChecked, r, c) = flexNoCheckbox
			Return
		End If
		If grd.RowData(r + 1) < 0 Then
			grd.Cell(flexcpChecked, r, c) = flexNoCheckbox
			Return
		End If

		' The reference state is taken from the first child row.
		If grd.Cell(flexcpChecked, r + 1, c) = flexChecked Then
			headerChecked = True
		Else
			headerChecked = False
		End If
		For parentrow As Integer = r To 0 Step -1
			childrownum = parentrow
			If grd.RowData(parentrow) = 0 Then Exit For
		Next

		'scan for same value children below headerrow; go no further than next row that has a 0 in User Selectable
		For i As Integer = childrownum + 1 To grd.Rows - 1
			If grd.RowData(i) = 0 Then Exit For
			' Rows with RowData -1 do not affect the header state.
			If grd.RowData(i) = -1 Then
				Continue For
			End If
			If grd.Cell(flexcpChecked, i, c) = flexChecked Then
				isChecked = True
			Else
				isChecked = False
			End If
			If headerChecked = isChecked Then Continue For
			uniform = False
			Exit For
		Next

		If uniform Then 'all children match header
			If headerChecked Then
				grd.Cell(flexcpChecked, childrownum, c) = flexTSChecked
			Else
				grd.Cell(flexcpChecked, childrownum, c) = flexTSUnchecked
			End If
		Else
			grd.Cell(flexcpChecked, childrownum, c) = flexTSGrayed
		End If
	End Sub

	Friend Function AddCheckBoxGridHeaderSection(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef SectionLabel As String, ByRef ComboBoxType As Integer, ByRef GEDataType As Integer, Optional ByVal TwoColGrid As Boolean = False, Optional SetReadOnly As Boolean = False) As Boolean
		'----------------------------------------------------------
		'Adds a section Label to a check box grid whose format has
		'been set previously.
		'----------------------------------------------------------
		With LocalGrid
			Dim NewRow As C1.Win.C1FlexGrid.Row
			NewRow = .AddItem(SectionLabel & vbTab & vbTab & vbTab & vbTab)
			' The subtotal flag marks the section boundary that SetCheckedRows stops at.
			.IsSubtotal(.Rows - 1) = True
			.RowOutlineLevel(.Rows - 1) = -1
			If SetReadOnly Then
				NewRow.AllowEditing = False
			End If
			.Cell(flexcpAlignment, .Rows - 1, 0) = flexAlignLeftCenter
			.Cell(flexcpFontBold, .Rows - 1, 0) = True
			If Not TwoColGrid Then
				.Cell(flexcpData, .Rows - 1, 2) = ComboBoxType 'store the combobox drop down type (how it is populated) in the cell data
			End If
			.Cell(flexcpChecked, .Rows - 1, 0) = flexTSUnchecked
			.Cell(flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.LightSteelBlue
			' Two-column grids store the string "0", which the loosely typed RowData = 0 tests
			' treat as a header.
			.RowData(.Rows - 1) = If(TwoColGrid, "0", GEDataType) 'RowData holds a GEDataType (we store some usage information in the index of the GETypes variable equal to the RowData value
		End With
	End Function

	Friend Function AddCheckBoxGridRow(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef DataLabel As String, ByRef DataValue As Object, ByRef ComboBoxType As Integer, ByRef GEDataType As Integer, Optional ByRef ComboText As String = "", Optional ByVal TwoColGrid As Boolean = False, Optional ByVal TwoColGridRowData As String = "") As Object
		'----------------------------------------------------------
		'Adds a Label, Value and Combobox to the check box grid whose format has
		'been set previously.
		'----------------------------------------------------------

		With LocalGrid
			.AddItem(If(TwoColGrid, vbTab & DataLabel, vbTab & vbTab & vbTab & DataLabel & vbTab & DataValue)) 'Empty 2-column grid.
			.IsSubtotal(.Rows - 1) = False
			.RowOutlineLevel(.Rows - 1) = 1
			If TwoColGrid Then
				.Cell(flexcpPictureAlignment, .Rows - 1, 0) = flexAlignCenterCenter
				.Cell(flexcpChecked, .Rows - 1, 0) = flexUnchecked
				.RowData(.Rows - 1) = TwoColGridRowData
			Else
				.Cell(flexcpPictureAlignment, .Rows - 1, 1) = flexAlignRightCenter 'right aligned
				.Cell(flexcpChecked, .Rows - 1, 1) = flexUnchecked
				.Cell(flexcpData, .Rows - 1, 2) = ComboBoxType 'store the combobox drop down type (how it is populated) in the cell data
				' When the cell background is already blue, the text uses the window text color so
				' it stays readable.
				If CType(.Cell(flexcpBackColor, .Rows - 1, 4), System.Drawing.Color) <> System.Drawing.Color.Blue Then 'allow for document changes of color
					.Cell(flexcpForeColor, .Rows - 1, 4) = System.Drawing.Color.Blue
				Else
					.Cell(flexcpForeColor, .Rows - 1, 4) = SystemColors.WindowText
				End If
				.RowData(.Rows - 1) = GEDataType 'RowData holds a GEDataType (we store some usage information in the index of the GETypes variable equal to the RowData value
				If ComboText <> "" Then
					.TextMatrix(.Rows - 1, 2) = ComboText
				End If
			End If

		End With
	End Function

	Friend Sub CheckboxGrid_SelectAll(GRD As RENVEVIAGrid, Optional RowHeaderValue As Integer = 0)
		' The grid is hidden while rows are checked one by one and shown again at the end.
		GRD.Visible = False
		Dim ActiveSelectableHeader As Integer = -1
		For rowid As Integer = 0 To GRD.Rows - 1
			' Rows whose RowData is not RowHeaderValue are child rows, including any before the
			' first header.
			If Not GRD.RowData(rowid) = RowHeaderValue Then 'subrows (RowData = 0)
				GRD.SetCellCheck(rowid, 0, CheckEnum.Checked)
			Else 'Selectable Row Heading 
				' A header's state is set only when the next header is reached, after all its rows
				' have been checked. The last section is handled after the loop.
				If ActiveSelectableHeader > -1 Then
					CheckboxGrid_SetHeaderCheckState(GRD, ActiveSelectableHeader, RowHeaderValue)
				End If
				ActiveSelectableHeader = rowid
			End If
		Next
		If ActiveSelectableHeader > -1 Then
			CheckboxGrid_SetHeaderCheckState(GRD, ActiveSelectableHeader, RowHeaderValue)
		End If
		GRD.Visible = True
	End Sub

	Friend Sub CheckboxGrid_SelectNone(GRD As RENVEVIAGrid, Optional RowHeaderValue As Integer = 0)
		GRD.Visible = False
		For rowid As Integer = 0 To GRD.Rows - 1
			If Not GRD.RowData(rowid) = RowHeaderValue Then 'subrows 
				GRD.SetCellCheck(rowid, 0, CheckEnum.Unchecked)
			Else
				'Selectable Row Heading
				GRD.SetCellCheck(rowid, 0, CheckEnum.TSUnchecked)
			End If
		Next
		GRD.Visible = True
	End Sub

End Module
