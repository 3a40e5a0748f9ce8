' Writes design-requirement constraint values for pipes or junctions into an Excel worksheet as a
' grid, with one row per object and one column per constraint set. The export item's type decides
' whether one object or every object of its type is exported, and whether one constraint set or
' the full output list is used. It then writes optional name and constraint headers and a units
' row. The value grid is written last, and each cell goes through CheckForCellData before it is
' written. Each constraint value comes from the matching constraint manager (pipe, junction, pump
' or control valve) and is converted by CalcConstraintValue_Arrow.
Option Strict Off
Option Explicit On

Partial Friend Class ExcelExportManager

	'Cell formatting
#Region "Export Data"

	''' <summary>
	''' Builds three things from ExportItem: an ordered set of objects, a list of constraint set
	''' indices, and parallel lists of unit families and unit strings. It then writes the headers,
	''' the units and the value cells relative to ExportItem.StartCell. ExportItemRow is passed on
	''' to CheckForCellData and ProcessComments so that overwrite checks and comments can be tied
	''' back to this item.
	''' </summary>
	Friend Sub ProcessExcelExportItemDesignReq(ByRef ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet, _
																							 ExportItem As ExcelExportItem, ExportItemRow As Integer)

		' Key is the object tag and value is the pipe or junction index. Because SortedList orders
		' by key, output rows follow ascending tag order.
		Dim ExportItemObjectTagIndexList As New SortedList(Of Integer, Integer)
		Dim ExportItemParamList As New List(Of Integer)
		Dim ExportItemParamUnitTypeList As New List(Of Integer)
		Dim ExportItemUnitsList As New List(Of String)
		Dim TotalNumberOfSubItemsToProcess As Integer = 1
		Dim TotalNumberOfRows As Integer = 0

		' The "Single" types use the one object named by ExportItem.ObjectTag, while the "List"
		' types take every object of SourceObjectType. The "AllOutputs" types take every output
		' parameter instead of ExportItem.ParameterID.
		Select Case ExportItem.ExportType
			Case ExcelExportItemTypeEnum.SourceParameterSingle

				'Enter data for fixed parameters only entered once
				Select Case ExportItem.SourceObjectType
					Case Is = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
						' The pipe tag is looked up as given. Junction tags are passed through
						' Math.Abs first, but the unmodified tag is still used as the key.
						Dim PipeIndex As Integer = PipeIndexFromTag(ExportItem.ObjectTag)
						ExportItemObjectTagIndexList.Add(ExportItem.ObjectTag, PipeIndex)
					Case Else
						Dim JunctionIndex As Integer = JctIndexFromTag(Math.Abs(ExportItem.ObjectTag))
						ExportItemObjectTagIndexList.Add(ExportItem.ObjectTag, JunctionIndex)
				End Select

				' The ParameterID stored here is used later as an index into the manager's
				' ConstraintSet, both for headers and for values.
				ExportItemParamList.Add(ExportItem.ParameterID)
				ExportItemParamUnitTypeList.Add(ExportItem.UnitFamily)
				ExportItemUnitsList.Add(ExportItem.Units)
			Case ExcelExportItemTypeEnum.SourceParameterList
				' Replaces the empty list with the full tag-to-index list for this object type, so
				' one row is written per object.
				ExportItemObjectTagIndexList = FileIO_Mod.GetSortedTagIndexList(ExportItem.SourceObjectType)
				ExportItemParamList.Add(ExportItem.ParameterID)
				ExportItemParamUnitTypeList.Add(ExportItem.UnitFamily)
				ExportItemUnitsList.Add(ExportItem.Units)
			Case ExcelExportItemTypeEnum.SourceParameterListAllOutputs
				Select Case ExportItem.SourceObjectType
					Case Is = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
						Dim PipeIndex As Integer = PipeIndexFromTag(ExportItem.ObjectTag)
						ExportItemObjectTagIndexList.Add(ExportItem.ObjectTag, PipeIndex)
					Case Else
						Dim JunctionIndex As Integer = JctIndexFromTag(Math.Abs(ExportItem.ObjectTag))
						ExportItemObjectTagIndexList.Add(ExportItem.ObjectTag, JunctionIndex)
				End Select
				' Fills the three parallel lists together. Their positions must stay aligned,
				' because units and unit filters are read by the same index as the constraint set.
				FileIO_Mod.GetListOfOutputParams(ExportItem.SourceObjectType, ExportItemParamList, ExportItemParamUnitTypeList, ExportItemUnitsList, 0)
			Case ExcelExportItemTypeEnum.SourceParameterListAllOutputsList
				ExportItemObjectTagIndexList = FileIO_Mod.GetSortedTagIndexList(ExportItem.SourceObjectType)
				FileIO_Mod.GetListOfOutputParams(ExportItem.SourceObjectType, ExportItemParamList, ExportItemParamUnitTypeList, ExportItemUnitsList, 0)
		End Select

		Dim ObjectTags As String = ""
		Dim ExcelDataRow As Integer = 0
		Dim ExcelDataCol As Integer = 0
		Dim UnitsFilter As String = ""
		Dim ExcelDataRow1 As Integer = 0
		Dim ExcelDataCol1 As Integer = 0
		Dim CurrentUnitString As String = ""
		Dim SheetName As String
		Dim StartRow As Integer
		Dim StartCol As Integer
		Dim JctIndex As Integer

		' Splits the start cell reference into a row, a column and a sheet name. Every write below
		' is offset from StartRow and StartCol.
		CommonStrings.ConvertExcelCellReferenceToRC(ExportItem.StartCell, StartRow, StartCol, SheetName)

		' With a header, list exports shift the grid down one row (for constraint headers) and
		' right one column (for object names). A Single export only shifts right, because its name
		' and parameter share one cell.
		If ExportItem.ExcelHeader Then
			Select Case ExportItem.ExportType
				Case ExcelExportItemTypeEnum.SourceParameterSingle
					ExcelDataRow = 0
					ExcelDataCol = 1
				Case Else
					ExcelDataRow = 1
					ExcelDataCol = 1
			End Select
		End If
		' With units, list exports add one more row between the header row and the data. Single
		' exports put the units to the right of the value, so they need no extra offset.
		If ExportItem.ExcelUnits Then
			Select Case ExportItem.ExportType
				Case ExcelExportItemTypeEnum.SourceParameterSingle
					ExcelDataRow1 = 0
					ExcelDataCol1 = 0
				Case Else
					ExcelDataRow1 = 1
					ExcelDataCol1 = 0
			End Select
		End If
		Dim Iterator As Integer = 0
		Dim CurObjectType As ComponentData.objtypesEnum
		Dim ListKey As Integer
		Dim UnitsFilterIndex As Integer
		Dim ListVal As Integer
		Dim bShowShortDesc As Boolean
		Dim bShowTag As Boolean
		Dim bDescFirst As Boolean
		Dim ConstraintType As Integer
		Dim tmpConstraintSetIndex As Integer
		Dim tmpConstraintManager As DesignRequirementMgr
		Dim LangString As String
		Dim dummy As String
		Dim dummy1 As String
		Dim dummy2 As String
		Dim dummy3 As String
		Dim dummy4 As String
		Dim dummy5 As String
		Dim tmpListPos As Integer
		Dim ConstraintValue2 As Single

		If ExportItem.ExcelHeader Then

			Iterator = 0
			' Writes one object label per row in the first column, using the same row offsets as
			' the data grid so that names line up with their values.
			For Each ListKey In ExportItemObjectTagIndexList.Values
				CurObjectType = ExportItem.SourceObjectType
				Select Case CurObjectType
					Case Is = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
						CurrentUnitString = PipeObj(ListKey).NumberAndName(True, 1, False)
					Case Else
						CurrentUnitString = JctObj(ListKey).NumberAndName(True, 1, False)
				End Select

				' For a Single export, the parameter header is appended into the same cell as the
				' object name, because no separate header row exists.
				If ExportItem.ExportType = ExcelExportItemTypeEnum.SourceParameterSingle Then
					CurrentUnitString &= " " & GetParameterHeaderNoUnits(ExportItem.SourceObjectType, ExportItemParamList(Iterator))
				End If
				' Every cell write is preceded by this check on the target cell, using the same
				' row and column that are about to be written.
				CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, StartRow + ExcelDataRow + ExcelDataRow1 + Iterator, StartCol)
				ExcelWorksheet.Cells(StartRow + ExcelDataRow + ExcelDataRow1 + Iterator, StartCol).Value2 = CurrentUnitString
				Iterator += 1
			Next

			'fill the constraints if they exist
			If ExportItem.ExportType <> ExcelExportItemTypeEnum.SourceParameterSingle Then
				' One header cell per constraint set, placed along row StartRow starting after the
				' name column.
				For ListIterator = 0 To ExportItemParamList.Count - 1
					Select Case ExportItem.SourceObjectType
						Case Is = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
							' The family name of the set's Min entry is used as the lookup key for
							' the localized constraint label.
							CurrentUnitString = PipeConstraints.ConstraintTypeFamilyName(PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator))(ComponentData.ConstraintIndexEnum.Min))
							dummy = ""
							dummy1 = ""
							dummy2 = ""
							dummy3 = ""
							dummy4 = ""
							dummy5 = ""
							LangString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCONSTRAINTS, CurrentUnitString, dummy, dummy1, dummy2, dummy3, dummy4, dummy5)
							ConstraintType = PipeConstraints(PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator))(ComponentData.ConstraintIndexEnum.Min))
							' The sign of the manager's value for the Min entry picks the prefix:
							' a negative value gives "> ", a positive value gives "< ", and zero
							' gives no prefix before the value and units.
							If ConstraintType < 0 Then
								CurrentUnitString = LangString & vbCrLf & "> " & PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintValue(ComponentData.ConstraintIndexEnum.Min) & " " & PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
							ElseIf ConstraintType > 0 Then
								CurrentUnitString = LangString & vbCrLf & "< " & PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintValue(ComponentData.ConstraintIndexEnum.Min) & " " & PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
							Else
								CurrentUnitString = LangString & vbCrLf & PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintValue(ComponentData.ConstraintIndexEnum.Min) & " " & PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
							End If
							' A third line of the header shows the constraint set name in
							' brackets.
							CurrentUnitString &= vbCrLf & "[" & PipeConstraints.ConstraintSet(ExportItemParamList(ListIterator)).SetName & "]"
						Case Is = ComponentData.objtypesEnum.objtypeSizingJunctionDesignReq, ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
							' The text built in this loop depends only on the set index and the
							' manager, not on ListKey. Each pass therefore produces the same
							' string, and it is written once after the loop.
							For Each ListKey In ExportItemObjectTagIndexList.Values
								'get the current jct constraint
								Select Case ExportItem.SourceObjectType
									' Here the manager is chosen by the export's SourceObjectType.
									' The data loop instead chooses it per junction from JctType.
									Case Is = ComponentData.objtypesEnum.objtypeSizingPumpDesignReq
										tmpConstraintManager = PumpConstraints
									Case Is = ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
										tmpConstraintManager = CVConstraints
									Case Else
										tmpConstraintManager = JctConstraints
								End Select
								CurrentUnitString = tmpConstraintManager.ConstraintTypeFamilyName(tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator))(ComponentData.ConstraintIndexEnum.Min))
								dummy5 = ""
								dummy4 = ""
								dummy3 = ""
								dummy2 = ""
								dummy1 = ""
								dummy = ""
								LangString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCONSTRAINTS, CurrentUnitString, dummy5, dummy4, dummy3, dummy2, dummy1, dummy)
								ConstraintType = tmpConstraintManager(tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator))(ComponentData.ConstraintIndexEnum.Min))
								If ConstraintType < 0 Then
									CurrentUnitString = LangString & vbCrLf & "> " & tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintValue(ComponentData.ConstraintIndexEnum.Min) & " " & tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
								ElseIf ConstraintType > 0 Then
									CurrentUnitString = LangString & vbCrLf & "< " & tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintValue(ComponentData.ConstraintIndexEnum.Min) & " " & tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
								Else
									CurrentUnitString = LangString & vbCrLf & tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintValue(ComponentData.ConstraintIndexEnum.Min) & " " & tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator)).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
								End If
								CurrentUnitString &= vbCrLf & "[" & tmpConstraintManager.ConstraintSet(ExportItemParamList(ListIterator)).SetName & "]"
							Next
							Exit Select

					End Select
					' Header cells for constraint sets go in the top row. They are offset by
					' ExcelDataCol so they clear the name column when headers are on.
					CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, StartRow, StartCol + ExcelDataCol + ListIterator)
					ExcelWorksheet.Cells(StartRow, StartCol + ExcelDataCol + ListIterator).Value2 = CurrentUnitString

				Next
			End If

		End If


		If ExportItem.ExcelUnits Then
			For UnitsFilterIndex = 0 To ExportItemParamList.Count - 1
				UnitsFilter = ExportItemUnitsList.Item(UnitsFilterIndex)
				' Units of "None", "N/A" or "ALL" leave the units cell untouched rather than
				' writing the text.
				If UnitsFilter = "None" Or UnitsFilter = "N/A" Or UnitsFilter = "ALL" Then

					'Don't show anything for params where "None" is specified
				Else

					Select Case ExportItem.ExportType
						Case ExcelExportItemTypeEnum.SourceParameterSingle
							' For a Single export, the units go one column to the right of the
							' value cell (StartCol + ExcelDataCol).
							CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, StartRow, StartCol + ExcelDataCol + 1)
							ExcelWorksheet.Cells(StartRow, StartCol + ExcelDataCol + 1).Value2 = ExportItemUnitsList.Item(UnitsFilterIndex)
						Case Else
							' For list exports, units sit in the row just above the data, under
							' the matching constraint header column.
							CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, StartRow + ExcelDataRow, StartCol + ExcelDataCol + UnitsFilterIndex)
							ExcelWorksheet.Cells(StartRow + ExcelDataRow, StartCol + ExcelDataCol + UnitsFilterIndex).Value2 = ExportItemUnitsList.Item(UnitsFilterIndex)
					End Select

				End If
			Next
		End If

		' The outer loop runs over constraint set columns and the inner loop over object rows.
		' ConstraintValue2 carries each cell's value, or NaN, from the Select to the write below.
		For ListIndex = 0 To ExportItemParamList.Count - 1
			For tmpListPos = 0 To ExportItemObjectTagIndexList.Count - 1
				Dim tmpDisplayNumberName As String = ""
				Select Case ExportItem.SourceObjectType
					Case Is = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
						Dim tmpCurPipe As Integer = ExportItemObjectTagIndexList.Values(tmpListPos)
						Dim tmpCurConstraintSetIndex As Integer = ExportItemParamList(ListIndex)

						Dim tmpConstraintSetName As String = PipeConstraints.ConstraintSet(tmpCurConstraintSetIndex).SetName
						Dim CurrentValue As Single
						Dim ValueUnits As String
						Dim CurrentConstraintType As Integer
						Dim CurrentConstraintMode As Integer
						Dim ConvertedValue As Single
						Dim ConvertedStatus As String

						Dim TempConstraintExists As Boolean

						' The value is filled in only when this pipe holds a constraint with the
						' set's name. Otherwise NaN marks the cell as one to blank.
						TempConstraintExists = PipeObj(tmpCurPipe).FindConstraint(tmpConstraintSetName, 0)
						If TempConstraintExists Then
							CurrentValue = PipeConstraints.ConstraintSet(tmpCurConstraintSetIndex).ConstraintValue(ComponentData.ConstraintIndexEnum.Min)
							ValueUnits = PipeConstraints.ConstraintSet(tmpCurConstraintSetIndex).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
							CurrentConstraintType = PipeConstraints.ConstraintSet(tmpCurConstraintSetIndex)(ComponentData.ConstraintIndexEnum.Min)
							CurrentConstraintMode = PipeConstraints.ConstraintType(PipeConstraints.ConstraintSet(tmpCurConstraintSetIndex)(ComponentData.ConstraintIndexEnum.Min))
							' Converts the stored Min value, in its stored units, for this
							' specific pipe. The result comes back through ConvertedValue and
							' ConvertedStatus.
							CalcConstraintValue_Arrow(CurrentConstraintMode, tmpCurPipe, CType(CurrentValue, Double), ValueUnits,
																False, CurrentConstraintType, ValueUnits, ConvertedValue, ConvertedStatus, False, True)
							ConstraintValue2 = ConvertedValue
						Else
							ConstraintValue2 = Single.NaN
						End If
					Case Else
						Dim tmpCurJunction As Integer = ExportItemObjectTagIndexList.Values(tmpListPos)
						Dim tmpCurConstraintSetIndex As Integer = ExportItemParamList(ListIndex)
						' The manager is picked per junction from its type, so a pump row reads
						' PumpConstraints and a control valve row reads CVConstraints.
						Select Case JctObj(tmpCurJunction).JctType
							Case Is = JunctionTypeEnum.PUMP
								tmpConstraintManager = PumpConstraints
							Case Is = JunctionTypeEnum.CONTROL_VALVE
								tmpConstraintManager = CVConstraints
							Case Else
								tmpConstraintManager = JctConstraints
						End Select
						Dim tmpConstraintSetName As String = tmpConstraintManager.ConstraintSet(tmpCurConstraintSetIndex).SetName
						Dim JunctionHasConstraint As Boolean
						' The constraint counts as present only when the junction's specific type
						' has constraints, has at least one, and holds one with this set's name.
						If JctObj(tmpCurJunction).SpecificJunctionType.JctHasConstraints Then
							If JctObj(tmpCurJunction).SpecificJunctionType.NumConstraints > 0 Then

								' We have found a specific junction type that has constraints, do they have the required constraint?
								JunctionHasConstraint = JctObj(tmpCurJunction).SpecificJunctionType.FindConstraint(tmpConstraintSetName)

							Else
								' No - just proceed to next junction
								JunctionHasConstraint = False
							End If
						Else
							' No - just proceed to next junction
							JunctionHasConstraint = False
						End If

						Dim ConvertedValue2 As Single
						Dim ConvertedStatus2 As String

						Dim CurrentValue2 As Single
						Dim ValueUnits2 As String
						Dim CurrentConstraintType2 As Integer
						Dim CurrentConstraintMode2 As Integer

						' We've already made sure the junction has the constraint, which
						' is indicated by JunctionHasConstraint which will now be True
						If JunctionHasConstraint Then
							CurrentValue2 = tmpConstraintManager.ConstraintSet(tmpCurConstraintSetIndex).ConstraintValue(ComponentData.ConstraintIndexEnum.Min)
							ValueUnits2 = tmpConstraintManager.ConstraintSet(tmpCurConstraintSetIndex).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
							CurrentConstraintType2 = tmpConstraintManager.ConstraintSet(tmpCurConstraintSetIndex)(ComponentData.ConstraintIndexEnum.Min)
							CurrentConstraintMode2 = tmpConstraintManager.ConstraintType(tmpConstraintManager.ConstraintSet(tmpCurConstraintSetIndex)(ComponentData.ConstraintIndexEnum.Min))
							CalcConstraintValue_Arrow(CurrentConstraintMode2, tmpCurJunction, CType(CurrentValue2, Double), ValueUnits2,
													  False, CurrentConstraintType2, ValueUnits2, ConvertedValue2, ConvertedStatus2, False, True)
							ConstraintValue2 = ConvertedValue2
						Else
							ConstraintValue2 = Single.NaN
						End If

				End Select
				' Example: list export with header and units on, and StartCell at row 5, column 2.
				' The name for object 0 goes at (7,2), the header for set 0 at (5,3), its unit at
				' (6,3), and the value at (7,3).
				Dim row As Integer = StartRow + ExcelDataRow + ExcelDataRow1
				Dim col As Integer = StartCol + ExcelDataCol + ExcelDataCol1
				' NaN is only a marker for "no constraint". It is written as an empty string so
				' the cell shows blank instead of a number.
				If Single.IsNaN(ConstraintValue2) Then
					CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, row + tmpListPos, col + ListIndex)
					ExcelWorksheet.Cells(row + tmpListPos, col + ListIndex).Value2 = ""
				Else
					CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, row + tmpListPos, col + ListIndex)
					ExcelWorksheet.Cells(row + tmpListPos, col + ListIndex).Value2 = ConstraintValue2
				End If
				' The number format is applied to every grid cell, including blanked ones.
				ExcelWorksheet.Cells(row + tmpListPos, col + ListIndex).NumberFormat = EXCELNUMBERFORMAT

				If ExportItem.ExcelComments Then
					' JctIndex holds the object index for both pipes and junctions and selects
					' which object's name and number becomes the comment.
					JctIndex = ExportItemObjectTagIndexList.Values(tmpListPos)
					Dim CurrentComment As String
					Select Case ExportItem.SourceObjectType
						Case Is = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
							CurrentComment = PipeObj(JctIndex).NumberAndName(True, 1, False)
						Case Else
							CurrentComment = JctObj(JctIndex).NumberAndName(True, 1, False)
					End Select
					' Blank cells get no comment, so comments appear only next to real constraint
					' values, together with that column's unit string.
					If Not Single.IsNaN(ConstraintValue2) Then
						ProcessComments(ExcelWorksheet, ExportItemRow, row + tmpListPos, col + ListIndex, CurrentComment, ExportItemUnitsList(ListIndex))
					End If
				End If

			Next
		Next

	End Sub
#End Region

End Class
