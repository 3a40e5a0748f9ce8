' Applies one edit made in the sizing-cost database grids to the model objects it concerns, and to
' every dependent design-case copy of each object. The grid row is first turned into an object
' index: for pipes, from the assignment grid's column 0 or the modify grid's row data; for
' junctions, from either grid's row data; for pumps and control valves, from a junction list built
' for that tab. The change type then chooses what is rewritten: the assigned cost or energy
' database names, a cost multiplier, or the service start and end values. Every handled change
' ends by setting the model's save flag. In range-set mode a pipe edit applies to the range's own
' list and to every pipe in that pipe-size range, not to one row.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports Optimization_Module.Optimization_Mod
Partial Friend Class SizingCostDatabase_UC
	Inherits System.Windows.Forms.UserControl
	
	''' <summary>
	''' Callers pass the raw grid row, which is shifted down here before use. col is the clicked
	''' grid column, sEdit is the edited text for numeric changes, and localDBIndex picks the
	''' pipe-size range when isRangeSet is True. DBName is not read in this method.
	''' </summary>
	Private Sub UpdateObjectField(ByVal changeType As dbChangeType, Optional ByVal row As Integer = 0, Optional ByVal col As Integer = 0, Optional ByVal sEdit As String = "", Optional ByVal isRangeSet As Boolean = False, Optional ByVal DBName As String = "", Optional ByVal localDBIndex As Integer = 0)
		
		' Filled only on the pump, control-valve and junction tabs; the pump and control-valve
		' branches below index it by the shifted row.
		Dim JCTIndex() As Integer
		Dim JunctionCount As Integer
		
		' Cost-database assignment changes (all, selected, single check) shift by 2; every other
		' change, including single uncheck and all energy changes, shifts by 1. For example, a
		' single cost-database check on grid row 4 reaches object row 2.
		Select Case changeType
			Case dbChangeType.dbAssignCBDAll, dbChangeType.dbAssignCBDSelected, dbChangeType.dbAssignCBDCheckSingle
				row = row - 2
			Case Else
				row = row - 1
		End Select
		
		' Each tab asks for all junctions with a different final filter value, so JCTIndex(row)
		' lines up with the rows shown for that tab.
		If selectedTab = dbObjectTypeEnum.dbPumps Then
			Call Workspace_Mod.FillJctArray(ObjSelectEnum.ObjSelectAll, JCTIndex, JunctionCount, True, -1, 17)
		ElseIf selectedTab = dbObjectTypeEnum.dbCVs Then 
			Call Workspace_Mod.FillJctArray(ObjSelectEnum.ObjSelectAll, JCTIndex, JunctionCount, True, -1, 9)
		ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
			Call Workspace_Mod.FillJctArray(ObjSelectEnum.ObjSelectAll, JCTIndex, JunctionCount, True, -1, 0)
		End If
		
		' Holds the object indices of the dependent design-case copies. Each branch below fills
		' it, possibly with an empty list, so the later For Each loops never see Nothing.
		Dim ddcList As List(Of Integer)
		If selectedTab = dbObjectTypeEnum.dbPipes Then
			If isRangeSet Then
				' In range-set mode the edit reaches pipes by their range name instead, so no
				' dependent list is needed.
				ddcList = New List(Of Integer)
			Else
				'SAMPLE MULTI CASE MODE--------------------------------------------
				'SELECTIVE UPDATE BASED ON SELECTED ROW AND DEPENDENT PIPES IN DDC
				'SAMPLE MULTI CASE MODE--------------------------------------------
				Select Case changeType
					Case dbChangeType.dbAssignCBDAll, dbChangeType.dbAssignCBDSelected, dbChangeType.dbAssignEDBAll, dbChangeType.dbAssignEDBSelected, dbChangeType.dbAssignCBDCheckSingle, dbChangeType.dbAssignCDBUncheckSingle
						'assign all and selected cost DB's in multi case mode
						Dim pipeIndex As Integer = CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)
						' A pipe index of 0 or less means the assignment row holds no pipe, and
						' the dependents fall back to an empty list.
						If pipeIndex > 0 Then
							ddcList = GetDependentDesignCasePipeIndicesWithParentPipeTag(GlobalDeclarations.PipeObj(pipeIndex).Number)
						Else
							ddcList = New List(Of Integer)
						End If
					Case Else
						' Modify-grid changes find the pipe through the modify grid's row data
						' instead of the assignment grid.
						ddcList = GetDependentDesignCasePipeIndicesWithParentPipeTag(GlobalDeclarations.PipeObj(CInt(GRD_DBModify.RowData(row))).Number)
				End Select
			End If
		ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
			Select Case changeType
				Case dbChangeType.dbAssignCBDAll, dbChangeType.dbAssignCBDSelected, dbChangeType.dbAssignEDBAll, dbChangeType.dbAssignEDBSelected, dbChangeType.dbAssignCBDCheckSingle, dbChangeType.dbAssignCDBUncheckSingle
					' Only junctions that have a base record in the dependent-design manager have
					' dependents; otherwise the list stays empty. Option Strict Off lets the
					' Object row data index JctObj directly.
					If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(JctObj(GRD_DBAssignments.RowData(row)).Number) Then
						ddcList = OptimizationData.DependentDesignJctMgr.BaseJct(JctObj(GRD_DBAssignments.RowData(row)).Number).GetDDCJcts
					Else
						ddcList = New List(Of Integer)
					End If
				Case Else
					If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(JctObj(GRD_DBModify.RowData(row)).Number) Then
						ddcList = OptimizationData.DependentDesignJctMgr.BaseJct(JctObj(GRD_DBModify.RowData(row)).Number).GetDDCJcts
					Else
						ddcList = New List(Of Integer)
					End If
			End Select
		Else
			' Pumps and control valves take their junction from JCTIndex. Any other tab also lands
			' here, whatever grid the change came from.
			If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(JctObj(JCTIndex(row)).Number) Then
				ddcList = OptimizationData.DependentDesignJctMgr.BaseJct(JctObj(JCTIndex(row)).Number).GetDDCJcts
			Else
				ddcList = New List(Of Integer)
			End If
		End If
		
		' Each assignment case below rewrites the target object's database list first and then
		' repeats the same steps for each index in ddcList.
		Select Case changeType
			Case dbChangeType.dbAssignCBDAll 'ASSIGN ALL cost database DB
				
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					If isRangeSet Then
						' The range's own list is cleared and set to "%ALL%" before the pipes are
						' touched, so the range and its pipes end up with the same assignment.
						Call ClearAllRangeSetCostDBs(localDBIndex)
						Call AddRangeSetCostDB(localDBIndex, "%ALL%")
						Dim sRangeName As String = PipeSizeRange(localDBIndex).Name
						Dim indexList As New List(Of Integer)
						For i As Integer = 1 To MaxPipeIndex
							' With Option Compare Text this name match ignores case, so a range
							' named "Small" also matches pipes tagged "SMALL".
							If PipeObj(i).PipeSizeRangeName = sRangeName Then
								indexList.Add(i)
								PipeObj(i).ClearAllCostDBs()
							End If
						Next
						' Indices are gathered in the first pass, and the second pass adds "%ALL%"
						' to exactly the pipes that were cleared.
						For Each index As Integer In indexList
							PipeObj(index).AddCostDB("%ALL%") 'Add all
						Next
					Else
						' The pipe is cleared before "%ALL%" is added, so it ends with that one
						' entry and no earlier names.
						PipeObj(CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)).ClearAllCostDBs()
						PipeObj(CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)).AddCostDB("%ALL%") 'Add all
						For Each ddcIndex As Integer In ddcList
							PipeObj(ddcIndex).ClearAllCostDBs()
							PipeObj(ddcIndex).AddCostDB("%ALL%") 'Add all
						Next ddcIndex
					End If
				End If
				
				If selectedTab = dbObjectTypeEnum.dbCVs Or selectedTab = dbObjectTypeEnum.dbPumps Then
					
					' False is passed in every cost-database branch and True in every energy
					' branch, so the flag picks which of the object's two lists is changed.
					JctObj(JCTIndex(row)).ClearAllCostDBs(False)
					JctObj(JCTIndex(row)).AddCostDB("%ALL%", False)
					
					For Each ddcIndex As Integer In ddcList
						
						JctObj(ddcIndex).ClearAllCostDBs(False)
						JctObj(ddcIndex).AddCostDB("%ALL%", False)
					Next ddcIndex
				End If
				
				If selectedTab = dbObjectTypeEnum.dbJcts Then
					' On the junction tab the junction index comes from the assignment grid's row
					' data, not from JCTIndex.
					JctObj(CInteger(GRD_DBAssignments.RowData(row),)).ClearAllCostDBs(False)
					JctObj(CInteger(GRD_DBAssignments.RowData(row),)).AddCostDB("%ALL%", False)
					For Each ddcIndex As Integer In ddcList
						
						JctObj(ddcIndex).ClearAllCostDBs(False)
						JctObj(ddcIndex).AddCostDB("%ALL%", False)
					Next ddcIndex
				End If
				
			Case dbChangeType.dbAssignCBDSelected 'ASSIGN SPECIFIC cost database DB's
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					If isRangeSet Then
						' The range list is rebuilt from scratch with every name in CostDBs, so
						' any earlier selection is replaced and not merged.
						Call ClearAllRangeSetCostDBs(localDBIndex)
						For Each entry As String In CostDBs
							Call AddRangeSetCostDB(localDBIndex, entry)
						Next
						
						Dim sRangeName As String = PipeSizeRange(localDBIndex).Name
						Dim indexList As New List(Of Integer)
						For i As Integer = 1 To MaxPipeIndex
							If PipeObj(i).PipeSizeRangeName = sRangeName Then
								indexList.Add(i)
								PipeObj(i).ClearAllCostDBs()
							End If
						Next
						' Every matching pipe gets the full CostDBs list, in the order CostDBs
						' holds it.
						For Each index As Integer In indexList
							For Each entry As String In CostDBs
								PipeObj(index).AddCostDB(entry) 'Add all
							Next
						Next
					Else
						' The row's pipe is cleared first, so after the loop it holds exactly the
						' names in CostDBs. Each dependent pipe is then cleared and filled the
						' same way.
						PipeObj(CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)).ClearAllCostDBs()
						
						For Each entry As String In CostDBs
							PipeObj(CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)).AddCostDB(entry)
						Next entry
						For Each ddcIndex As Integer In ddcList
							PipeObj(ddcIndex).ClearAllCostDBs()
							For Each entry As String In CostDBs
								PipeObj(ddcIndex).AddCostDB(entry)
							Next entry
						Next ddcIndex
					End If
				End If
				
				If selectedTab = dbObjectTypeEnum.dbCVs Or selectedTab = dbObjectTypeEnum.dbPumps Then
					JctObj(JCTIndex(row)).ClearAllCostDBs(False)
					
					For Each entry As String In CostDBs
						JctObj(JCTIndex(row)).AddCostDB(entry, False)
					Next entry
					
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ClearAllCostDBs(False)
						For Each entry As String In CostDBs
							JctObj(ddcIndex).AddCostDB(entry, False)
						Next entry
					Next ddcIndex
				End If
				
				If selectedTab = dbObjectTypeEnum.dbJcts Then
					JctObj(CInteger(GRD_DBAssignments.RowData(row),)).ClearAllCostDBs(False)
					
					For Each entry As String In CostDBs
						JctObj(CInteger(GRD_DBAssignments.RowData(row),)).AddCostDB(entry, False)
					Next entry
					
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ClearAllCostDBs(False)
						For Each entry As String In CostDBs
							JctObj(ddcIndex).AddCostDB(entry, False)
						Next entry
					Next ddcIndex
				End If
				
			Case dbChangeType.dbAssignCBDCheckSingle 'assign one cost database DB
				
				' When the check leaves every cost-database column in the row checked, the change
				' is handled as "assign all". The call passes the row with this method's shift
				' undone, so the nested call's own shift reaches the same row.
				Dim selectRowAllCol As Boolean = True
				' The cost-database check columns sit right after the general selected-CDBs
				' column, one column per CostDBs entry. For example, if that column maps to grid
				' column 3 and CostDBs holds 4 names, columns 4 to 7 are checked.
				Dim colStartIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
				Dim colEndIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
				For colIndex As Integer = colStartIndex To colEndIndex
					If GRD_DBAssignments.GetCellCheck(row, colIndex) <> C1.Win.C1FlexGrid.CheckEnum.Checked Then selectRowAllCol = False
				Next colIndex
				' Any unchecked cell in that span clears the flag, so a row with one blank column
				' takes the single-add path.
				If selectRowAllCol Then
					Call UpdateObjectField(dbChangeType.dbAssignCBDAll, row + 2, col, sEdit, isRangeSet, DBName, localDBIndex)
				Else
					If selectedTab = dbObjectTypeEnum.dbPipes Then 'ASSIGN SPECIFIC cost database DB's
						
						If isRangeSet Then
							' Only the clicked column's database name, read from grid row 1, is
							' added. Nothing is cleared, so the range and its matching pipes keep
							' their other entries.
							Call AddRangeSetCostDB(localDBIndex, GRD_DBAssignments.TextMatrix(1, col))
							Dim sRangeName As String = PipeSizeRange(localDBIndex).Name
							For i As Integer = 1 To MaxPipeIndex
								If PipeObj(i).PipeSizeRangeName = sRangeName Then
									PipeObj(i).AddCostDB(GRD_DBAssignments.TextMatrix(1, col))
								End If
							Next
						Else
							' The row's pipe and each dependent pipe get the clicked column's name
							' added on top of what they already hold.
							PipeObj(CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)).AddCostDB(GRD_DBAssignments.TextMatrix(1, col))
							For Each ddcIndex As Integer In ddcList
								PipeObj(ddcIndex).AddCostDB(GRD_DBAssignments.TextMatrix(1, col))
							Next
						End If
					End If
					
					If selectedTab = dbObjectTypeEnum.dbCVs Or selectedTab = dbObjectTypeEnum.dbPumps Then
						' For pumps and control valves the name comes from CostDBs, not from the
						' grid header: col minus the base column minus 1 gives the list index.
						' With base 3, clicking column 5 adds CostDBs(1).
						JctObj(JCTIndex(row)).AddCostDB(CostDBs(col - GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) - 1), False)
						For Each ddcIndex As Integer In ddcList
							JctObj(ddcIndex).AddCostDB(CostDBs(col - GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) - 1), False)
						Next ddcIndex
					End If
					
					If selectedTab = dbObjectTypeEnum.dbJcts Then
						' Junctions take the name from grid row 1 of the clicked column, as pipes
						' do.
						JctObj(CInteger(GRD_DBAssignments.RowData(row),)).AddCostDB(GRD_DBAssignments.TextMatrix(1, col), False)
						For Each ddcIndex As Integer In ddcList
							JctObj(ddcIndex).AddCostDB(GRD_DBAssignments.TextMatrix(1, col), False)
						Next ddcIndex
					End If
				End If
				
			Case dbChangeType.dbAssignCDBUncheckSingle 'deselect one cost database DB
				If selectedTab = dbObjectTypeEnum.dbPipes Then 'DESELECT SPECIFIC cost database DB's
					If isRangeSet Then
						' An uncheck is handled by rebuilding: the range list and every matching
						' pipe are cleared, then refilled from the columns that are still checked
						' in this row.
						Call ClearAllRangeSetCostDBs(localDBIndex)
						Dim sRangeName As String = PipeSizeRange(localDBIndex).Name
						Dim indexList As New List(Of Integer)
						For i As Integer = 1 To MaxPipeIndex
							If PipeObj(i).PipeSizeRangeName = sRangeName Then
								indexList.Add(i)
								PipeObj(i).ClearAllCostDBs()
							End If
						Next
						Dim colStartIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
						Dim colEndIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
						For colIndex As Integer = colStartIndex To colEndIndex
							' The check state is read from the grid, so the cell just unchecked is
							' already excluded and its database is left out of the rebuilt lists.
							If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
								Call AddRangeSetCostDB(localDBIndex, GRD_DBAssignments.TextMatrix(1, colIndex))
								For Each index As Integer In indexList
									PipeObj(index).AddCostDB(GRD_DBAssignments.TextMatrix(1, colIndex))
								Next
							End If
						Next colIndex
					Else
						' The row's pipe is cleared and refilled from the checked columns.
						' Dependent pipes below are rebuilt from the same row's checks, so they
						' copy the parent's final selection.
						PipeObj(CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)).ClearAllCostDBs()
						Dim colStartIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
						Dim colEndIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
						For colIndex As Integer = colStartIndex To colEndIndex
							If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
								PipeObj(CommonControls.GetGridCellDataInteger(GRD_DBAssignments, row, 0)).AddCostDB(GRD_DBAssignments.TextMatrix(1, colIndex))
							End If
						Next colIndex
						
						' The column span is the same on every pass; it is only recomputed for
						' each dependent.
						For Each ddcIndex As Integer In ddcList
							colStartIndex = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
							colEndIndex = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
							For colIndex As Integer = colStartIndex To colEndIndex
								If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
									PipeObj(ddcIndex).AddCostDB(GRD_DBAssignments.TextMatrix(1, colIndex))
								End If
							Next colIndex
						Next ddcIndex
					End If
				End If
				
				If selectedTab = dbObjectTypeEnum.dbCVs Or selectedTab = dbObjectTypeEnum.dbPumps Then 'DESELECT SPECIFIC cost database DB's
					
					' Pumps and control valves rebuild their cost list the same way, mapping each
					' checked column to a CostDBs entry by its offset from the base column.
					With JctObj(JCTIndex(row))
						.ClearAllCostDBs(False)
						
						Dim colStartIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
						Dim colEndIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
						For colIndex As Integer = colStartIndex To colEndIndex
							If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
								.AddCostDB(CostDBs(colIndex - GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) - 1), False)
							End If
						Next colIndex
					End With
					
					For Each ddcIndex As Integer In ddcList
						With JctObj(ddcIndex)
							.ClearAllCostDBs(False)
							Dim colStartIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
							Dim colEndIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
							For colIndex As Integer = colStartIndex To colEndIndex
								If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
									.AddCostDB(CostDBs(colIndex - GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) - 1), False)
								End If
							Next colIndex
						End With
					Next ddcIndex
				End If
				
				If selectedTab = dbObjectTypeEnum.dbJcts Then
					' Junctions rebuild from the checked columns too, but take each name from grid
					' row 1 instead of CostDBs.
					With JctObj(CInteger(GRD_DBAssignments.RowData(row),))
						.ClearAllCostDBs(False)
						Dim colStartIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
						Dim colEndIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
						For colIndex As Integer = colStartIndex To colEndIndex
							If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
								.AddCostDB(GRD_DBAssignments.TextMatrix(1, colIndex), False)
							End If
						Next colIndex
					End With
					
					For Each ddcIndex As Integer In ddcList
						With JctObj(ddcIndex)
							.ClearAllCostDBs(False)
							Dim colStartIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
							Dim colEndIndex As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count
							For colIndex As Integer = colStartIndex To colEndIndex
								If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
									.AddCostDB(GRD_DBAssignments.TextMatrix(1, colIndex), False)
								End If
							Next colIndex
						End With
					Next ddcIndex
				End If
				
			' The energy-database cases act only on the pump tab; on any other tab they change
			' nothing but still set the save flag.
			Case dbChangeType.dbAssignEDBAll 'ASSIGN ALL ENERGY database DB
				If selectedTab = dbObjectTypeEnum.dbPumps Then
					' The True flag targets the pump's energy list, which is cleared and set to
					' the single entry "%ALL%".
					JctObj(JCTIndex(row)).ClearAllCostDBs(True)
					JctObj(JCTIndex(row)).AddCostDB("%ALL%", True)
					
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ClearAllCostDBs(True)
						JctObj(ddcIndex).AddCostDB("%ALL%", True)
					Next ddcIndex
				End If
				
			Case dbChangeType.dbAssignEDBSelected 'ASSIGN SPECIFIC ENERGY database DB's
				If selectedTab = dbObjectTypeEnum.dbPumps Then
					JctObj(JCTIndex(row)).ClearAllCostDBs(True)
					' The pump and each dependent are cleared and given every name in EnergyDBs.
					For Each entry As String In EnergyDBs
						JctObj(JCTIndex(row)).AddCostDB(entry, True)
					Next entry
					
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ClearAllCostDBs(True)
						For Each entry As String In EnergyDBs
							JctObj(ddcIndex).AddCostDB(entry, True)
						Next entry
					Next ddcIndex
				End If
				
			Case dbChangeType.dbAssignEDBCheckSingle 'assign one energy database DB
				If selectedTab = dbObjectTypeEnum.dbPumps Then
					
					'Use the following code to make fix for the issue in ticket PWX-11959
					'Here are the detailed steps
					' 1) make the required selection in the grid
					' 2) place cursor on the a cell in the row for which we want assignment for pump
					' 3) cursor selected cells outside the row if edit or delete is pressed
					' 4) press delete in one of the selected cells
					' 5) pump is assigned the selected cost databases assigned to only if all other
					'    DB's in the group are also selected. If only the current cell is selected in 
					'    the group, result same as earlier and it gets assigned what is selected in the current cell.
					
					JctObj(JCTIndex(row)).AddCostDB(GRD_DBAssignments.TextMatrix(1, col), True)
					' The clicked database was added just above. If every energy column in the row
					' is now checked, that list is replaced by "%ALL%" below; otherwise the single
					' addition stays.
					Dim selectRowAllCol As Boolean = True
					' The energy check columns come right after the cost-database columns, counted
					' from a fixed offset of 3. With 4 cost and 2 energy databases, columns 8 and
					' 9 are tested.
					Dim colStartIndex As Integer = 3 + CostDBs.Count + 1
					Dim colEndIndex As Integer = 3 + CostDBs.Count + EnergyDBs.Count
					For colIndex As Integer = colStartIndex To colEndIndex
						If GRD_DBAssignments.GetCellCheck(row, colIndex) <> C1.Win.C1FlexGrid.CheckEnum.Checked Then selectRowAllCol = False
					Next colIndex
					
					
					If selectRowAllCol Then
						With JctObj(JCTIndex(row))
							.ClearAllCostDBs(True)
							.AddCostDB("%ALL%", True)
						End With
					End If
					
					' Dependents follow the same outcome as the pump: "%ALL%" when the row is
					' fully checked, otherwise only the clicked database is added.
					For Each ddcIndex As Integer In ddcList
						If selectRowAllCol Then
							With JctObj(ddcIndex)
								.ClearAllCostDBs(True)
								.AddCostDB("%ALL%", True)
							End With
						Else
							JctObj(ddcIndex).AddCostDB(GRD_DBAssignments.TextMatrix(1, col), True)
						End If
					Next ddcIndex
				End If
				
			Case dbChangeType.dbAssignEDBUncheckSingle 'deselect one energy database DB
				If selectedTab = dbObjectTypeEnum.dbPumps Then
					' An energy uncheck rebuilds the pump's energy list from the columns still
					' checked, reading names from grid row 1; each dependent gets the same
					' rebuild.
					With JctObj(JCTIndex(row))
						.ClearAllCostDBs(True)
						Dim colStartIndex As Integer = 3 + CostDBs.Count + 1
						Dim colEndIndex As Integer = 3 + CostDBs.Count + EnergyDBs.Count
						For colIndex As Integer = colStartIndex To colEndIndex
							If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
								.AddCostDB(GRD_DBAssignments.TextMatrix(1, colIndex), True)
							End If
						Next colIndex
					End With
					
					For Each ddcIndex As Integer In ddcList
						With JctObj(ddcIndex)
							.ClearAllCostDBs(True)
							Dim colStartIndex As Integer = 3 + CostDBs.Count + 1
							Dim colEndIndex As Integer = 3 + CostDBs.Count + EnergyDBs.Count
							For colIndex As Integer = colStartIndex To colEndIndex
								If GRD_DBAssignments.GetCellCheck(row, colIndex) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
									.AddCostDB(GRD_DBAssignments.TextMatrix(1, colIndex), True)
								End If
							Next colIndex
						End With
					Next ddcIndex
				End If
				
			' The multiplier cases convert sEdit with CSng, so text that cannot be read as a
			' number raises a conversion error before any object changes.
			Case dbChangeType.dbModifyMultMaterial
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					' Pipe multipliers target the object named by the modify grid's row data, and
					' then each dependent pipe.
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial, CSng(sEdit))
					
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial, CSng(sEdit))
					Next ddcIndex
				ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
					JctObj(GRD_DBModify.RowData(row)).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial, CSng(sEdit))
					Next ddcIndex
				Else
					' Pumps and control valves are reached through JCTIndex on this path.
					JctObj(JCTIndex(row)).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial, CSng(sEdit))
					Next ddcIndex
				End If
				
			Case dbChangeType.dbModifyMultInstallation
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).SetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation, CSng(sEdit))
					
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation, CSng(sEdit))
					Next ddcIndex
					
				ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
					JctObj(CInteger(GRD_DBModify.RowData(row),)).SetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation, CSng(sEdit))
					Next ddcIndex
				Else
					JctObj(JCTIndex(row)).SetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation, CSng(sEdit))
					Next ddcIndex
				End If
				
			Case dbChangeType.dbModifyMultMaintenance
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance, CSng(sEdit))
					Next ddcIndex
					
				ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
					JctObj(CInteger(GRD_DBModify.RowData(row),)).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance, CSng(sEdit))
					Next ddcIndex
				Else
					JctObj(JCTIndex(row)).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance, CSng(sEdit))
					Next ddcIndex
				End If
				
			' Pipes pass 0 as the cost type, while pumps use the operation type. Junction and
			' control-valve tabs change nothing here.
			Case dbChangeType.dbModifyLosses_or_Operation
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).SetCostMult(0, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).SetCostMult(0, CSng(sEdit))
					Next ddcIndex
				ElseIf selectedTab = dbObjectTypeEnum.dbPumps Then 
					JctObj(JCTIndex(row)).SetCostMult(optobjCostTypeEnum.optobjCostTypeOperation, CSng(sEdit))
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).SetCostMult(optobjCostTypeEnum.optobjCostTypeOperation, CSng(sEdit))
					Next ddcIndex
				End If
				
			' Service start and end go through the same three object lookups as the multipliers,
			' and each converts sEdit with CSng.
			Case dbChangeType.dbModifyServiceStart
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).ServiceStart = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).ServiceStart = CSng(sEdit)
					Next ddcIndex
					
				ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
					JctObj(CInteger(GRD_DBModify.RowData(row),)).ServiceStart = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceStart = CSng(sEdit)
					Next ddcIndex
				Else
					JctObj(JCTIndex(row)).ServiceStart = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceStart = CSng(sEdit)
					Next ddcIndex
				End If
				
			Case dbChangeType.dbModifyServiceEnd
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).ServiceEnd = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).ServiceEnd = CSng(sEdit)
					Next ddcIndex
				ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
					JctObj(CInteger(GRD_DBModify.RowData(row),)).ServiceEnd = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceEnd = CSng(sEdit)
					Next ddcIndex
				Else
					JctObj(JCTIndex(row)).ServiceEnd = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceEnd = CSng(sEdit)
					Next ddcIndex
				End If
				
			' The same value is written to both start and end, on the object and on each
			' dependent.
			Case dbChangeType.dbModifyServiceBoth
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).ServiceStart = CSng(sEdit)
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).ServiceEnd = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).ServiceStart = CSng(sEdit)
						PipeObj(ddcIndex).ServiceEnd = CSng(sEdit)
					Next ddcIndex
				ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
					JctObj(CInteger(GRD_DBModify.RowData(row),)).ServiceStart = CSng(sEdit)
					JctObj(CInteger(GRD_DBModify.RowData(row),)).ServiceEnd = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceStart = CSng(sEdit)
						JctObj(ddcIndex).ServiceEnd = CSng(sEdit)
					Next ddcIndex
				Else
					JctObj(JCTIndex(row)).ServiceStart = CSng(sEdit)
					JctObj(JCTIndex(row)).ServiceEnd = CSng(sEdit)
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceStart = CSng(sEdit)
						JctObj(ddcIndex).ServiceEnd = CSng(sEdit)
					Next ddcIndex
				End If
				
				
			' Sets both start and end to -9999 for the object and each dependent; sEdit is not
			' read.
			Case dbChangeType.dbModifyServiceFull
				
				If selectedTab = dbObjectTypeEnum.dbPipes Then
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).ServiceStart = -9999
					PipeObj(CInteger(GRD_DBModify.RowData(row),)).ServiceEnd = -9999
					
					For Each ddcIndex As Integer In ddcList
						PipeObj(ddcIndex).ServiceStart = -9999
						PipeObj(ddcIndex).ServiceEnd = -9999
					Next ddcIndex
				ElseIf selectedTab = dbObjectTypeEnum.dbJcts Then 
					JctObj(CInteger(GRD_DBModify.RowData(row),)).ServiceStart = -9999
					JctObj(CInteger(GRD_DBModify.RowData(row),)).ServiceEnd = -9999
					
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceStart = -9999
						JctObj(ddcIndex).ServiceEnd = -9999
					Next ddcIndex
				Else
					JctObj(JCTIndex(row)).ServiceStart = -9999
					JctObj(JCTIndex(row)).ServiceEnd = -9999
					
					For Each ddcIndex As Integer In ddcList
						JctObj(ddcIndex).ServiceStart = -9999
						JctObj(ddcIndex).ServiceEnd = -9999
					Next ddcIndex
				End If
			' No object is changed for this type, but control still reaches the save flag below.
			Case dbChangeType.dbModifyServicePartial
				
			' Unknown change types return before the save flag, so the model is not marked as
			' changed.
			Case Else
				Exit Sub
		End Select
		
		' Reached by every handled change type, including those that changed nothing on the
		' current tab.
		Call FORMSizingPanel.SetModelSaveFlag()
		
	End Sub
	
End Class
