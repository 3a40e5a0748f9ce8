' Handles editing in the cost-database form's grids and fills several of its lists and tables.
' Before-edit handlers block "NA" cells and build each cell's drop-down list from other rows in
' the same column, so pipe sizes follow the chosen material and unit lists follow the cost-per
' choice. After-edit handlers clear CostDBSaved and set the per-grid changed flags, which the tab
' handler reads when the summary tab (index 8) is opened: it pushes the changes through the Update
' routines and then rebuilds the summary tree. Each before-edit handler clears ComboList as one of
' its first steps, so a list built for one cell does not carry over to the next.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ROOT = CodeBase.GlobalDeclarations

Partial Friend Class DBCreate_Cost_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Tells whether the junction grid cell at Row/Col would get a drop-down list, using the same
	''' row layout as GRD_JctCosts_BeforeEdit. Rows 2–6 and 8 always qualify. Row 9 qualifies only
	''' when row 8's cost-per maps to a unit family. Rows 12 and 13 depend on the fitting type in
	''' row 2. Rows 7, 10 and 11 return False.
	''' </summary>
	Private Function IsJunctionCellCombo(ByRef Row As Integer, ByRef Col As Integer) As Boolean
		Dim TypeName As String
		Dim Index As Integer
		Dim JctType As Integer
		IsJunctionCellCombo = False
		
		' A cell that already holds "NA" is not applicable, so it gets no list whatever its row.
		If GRD_JctCosts.TextMatrix(Row, Col) = "NA" Then Exit Function
		Index = GetCustomJctIndex()
		' The junction type found here is used only by the row-12 branches below.
		JctType = TempCustomJct(Index).JctType
		
		' Set guidelines for dependent items (where applicable)
		With GRD_JctCosts
			Select Case Row
				
				Case 3 ' Pipe Materials (Material name)
					IsJunctionCellCombo = True
					
				Case 4 ' Pipe Sizes
					IsJunctionCellCombo = True
					
				Case 5 ' Pipe Types
					IsJunctionCellCombo = True
					
				Case 6 ' Pressure Rating
					IsJunctionCellCombo = True
					
				Case 2 ' Fitting Types
					IsJunctionCellCombo = True
					
				Case 8 ' Cost per
					IsJunctionCellCombo = True
					
				Case 9 ' Cost Units
					' If not a valid cost per text then exit
					TypeName = .TextMatrix(8, Col)
					' UnitTypeForCost returns -1 only for a per-item cost, which has no units to
					' choose from. For example, "per length" returns 0, so this test passes.
					If UnitTypeForCost(TypeName) = -1 Then
					Else
						IsJunctionCellCombo = True
					End If
					
				Case 12 ' Sizing Cost
					' Every branch reads the fitting type from row 2, so the result depends on
					' SizeCostItem for that type.
					If (JctType = ROOT.JctTypeEnum.JctTypeConventionalControlValve) Then
						TypeName = .TextMatrix(2, Col)
						If SizeCostItem(TypeName) Then IsJunctionCellCombo = True
					ElseIf (JctType = ROOT.JctTypeEnum.JctTypeCentPump) Then 
						TypeName = .TextMatrix(2, Col)
						If SizeCostItem(TypeName) Then IsJunctionCellCombo = True
					Else
						TypeName = .TextMatrix(2, Col)
						If SizeCostItem(TypeName) Then IsJunctionCellCombo = True
					End If
					
				Case 13 ' Recurring Cost
					TypeName = .TextMatrix(2, Col)
					If RecurringCostItem(TypeName) = True Then IsJunctionCellCombo = True
					
			End Select
		End With
	End Function
	
	''' <summary>
	''' Applies the same row rules as IsJunctionCellCombo to the additional-loss grid. It does not
	''' look up a junction type, so row 12 depends only on the item type in row 2.
	''' </summary>
	Private Function IsAddLossCellCombo(ByRef Row As Integer, ByRef Col As Integer) As Boolean
		Dim s As String
		IsAddLossCellCombo = False
		
		If GRD_AddLossCosts.TextMatrix(Row, Col) = "NA" Then Exit Function
		' Set guidelines for dependent items (where applicable)
		With GRD_AddLossCosts
			Select Case Row
				
				Case 3 ' Pipe Materials (Material name)
					IsAddLossCellCombo = True
					
				Case 4 ' Pipe Sizes
					IsAddLossCellCombo = True
					
				Case 5 ' Pipe Types
					IsAddLossCellCombo = True
					
				Case 6 ' Pressure Rating
					IsAddLossCellCombo = True
					
				Case 2 ' AddLoss Types
					IsAddLossCellCombo = True
					
				Case 8 ' Cost per
					IsAddLossCellCombo = True
					
				Case 9 ' Cost Units
					' If not a valid cost per text then exit
					s = .TextMatrix(8, Col)
					If UnitTypeForCost(s) = -1 Then
					Else
						IsAddLossCellCombo = True
					End If
					
				Case 12 ' Sizing Cost
					s = .TextMatrix(2, Col)
					If SizeCostItem(s) Then IsAddLossCellCombo = True
					
				Case 13 ' Recurring Cost
					s = .TextMatrix(2, Col)
					If RecurringCostItem(s) = True Then IsAddLossCellCombo = True
					
			End Select
		End With
	End Function
	
	Private Sub GRD_AddLossCosts_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_AddLossCosts.MouseUp
		' Re-evaluates the delete button on every mouse release, so its state follows the grid's
		' selection after each click.
		BTN_DeleteAddLossCost.Enabled = EnableDeleteCostButton(GRD_AddLossCosts)
	End Sub
	
	Private Sub GRD_GlobalMultipliers_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_GlobalMultipliers.AfterEdit
		' Resets the remembered focus cell to row 0, column 0 once an edit ends. Only CostDBSaved
		' is cleared here, because this grid has no changed flag for the summary tab to act on.
		ColOnFocusGlblMult = 0
		RowOnFocusGlblMult = 0
		
		CostDBSaved = False
	End Sub

	Private Sub GRD_GlobalMultipliers_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_GlobalMultipliers.BeforeEdit
		' "NA" cells are read-only: cancelling here stops the editor from opening.
		If GRD_GlobalMultipliers.TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
			eventArgs.Cancel = True
			Exit Sub
		End If
	End Sub
	
	''' <summary>
	''' Rejects the entry by setting Cancel when it fails a check. For example, "abc" gives the
	''' real-numbers message, while "0" or "-2.5" gives the greater-than-zero message.
	''' </summary>
	Private Sub GRD_GlobalMultipliers_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_GlobalMultipliers.ValidateEdit
		'DESCRIPTION:   Prevents invalid data entry for Global multiplier by
		'               not allowing text values in a cell where a number should be.
		
		Dim s As String = "Error validating data."
		Dim b_Bad1, b_Bad2 As Boolean
		
		With GRD_GlobalMultipliers
			' An empty entry is let through without any numeric check.
			If String.IsNullOrEmpty(.EditText) Then Exit Sub
			b_Bad1 = False
			b_Bad2 = False
			
			Select Case eventArgs.Col
				' Only these columns hold multipliers, which must be numeric and strictly
				' positive.
				Case 1, 2, 3, 4
					If Not IsNumeric(.EditText) Then
						b_Bad1 = True
					Else
						If CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
							b_Bad2 = True
						End If
					End If
			End Select
		End With
		
		If b_Bad1 Or b_Bad2 Then
			' b_Bad2 is set only when the text is numeric, so at most one flag is True and exactly
			' one message is chosen.
			If b_Bad1 Then
				s = "Only real numbers allowed in this field."
			ElseIf b_Bad2 Then 
				s = "Value must be greater than zero."
			End If
			
			ShowMessage(s, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
			eventArgs.Cancel = True
		End If
		
	End Sub
	
	Private Sub GRD_JctCosts_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_JctCosts.AfterEdit
		RowOnFocusJct = 0
		ColOnFocusJct = 0
		
		CostDBSaved = False
		' JctGridChanged makes the summary-tab switch call UpdateJunctionCosts before the tree is
		' rebuilt.
		JctGridChanged = True
	End Sub
	
	
	Private Sub GRD_JctCosts_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_JctCosts.BeforeEdit
		'Had to change to .BeforeEdit for BB to work
		'DESCRIPTION:   Fills the Combo List to show pipe sizes
		'               for the selected pipe material
		
		Dim MatNameIndex As Integer
		Dim MatSizeIndex As Integer
		Dim SpecIndex As Integer
		Dim idx As Integer
		Dim JctType As Integer
		Dim SizeCost As Boolean
		Dim UsageText As String
		' Get the JctType of the current jct
		idx = GetCustomJctIndex()
		' A negative index means there is no current custom junction, so the handler leaves before
		' touching the grid.
		If idx < 0 Then
			Exit Sub
		End If
		JctType = TempCustomJct(idx).JctType
		
		' Turn off automatic combobox after EACH BEFORE
		GRD_JctCosts.ComboList = ""
		
		' Column 0 holds the row captions.
		If eventArgs.Col = 0 Then Exit Sub
		If GRD_JctCosts.TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
			eventArgs.Cancel = True
			Exit Sub
		End If
		
		With GRD_JctCosts
			Select Case eventArgs.Row
				Case 3 ' Pipe Materials (Material name)
					.ComboList = CostListMaterialNames(True)
					
				Case 4 ' Pipe Sizes
					' The size list is built from the material already chosen in row 3 of the same
					' column.
					MatNameIndex = GetMatNameIndex(.TextMatrix(3, eventArgs.Col))
					.ComboList = CostListMaterialSizes(MatNameIndex)
					
				Case 5 ' Pipe Types
					MatNameIndex = GetMatNameIndex(.TextMatrix(3, eventArgs.Col))
					' Pipe types need both the material (row 3) and the size (row 4) to pick the
					' list.
					MatSizeIndex = ComponentData.PipeMaterialList(MatNameIndex).GetSizeIndex(.TextMatrix(4, eventArgs.Col))
					.ComboList = CostListMaterialTypes(MatNameIndex, MatSizeIndex)
					
				Case 6 ' Pressure Rating
					.ComboList = TableUsageList(JctType)
					
				Case 2 ' Fitting Types
					.ComboList = CostListJunction()
					
				Case 8 ' Cost per
					UsageText = .TextMatrix(2, eventArgs.Col)
					' The flag passed on tells whether the row-2 type is a recurring cost, which
					' changes which cost-per choices are offered.
					SizeCost = RecurringCostItem(UsageText)
					UsageText = .TextMatrix(6, eventArgs.Col)
					' With no table usage in row 6, the choices are narrowed by junction type.
					' Otherwise a list that does not depend on the type is used.
					If GetTableUsageFromText(UsageText) = Optimization_Mod.tableUsageEnum.tableUsageNone Then
						.ComboList = CostPerListJunction(SizeCost, JctType, False)
					Else
						.ComboList = CostPerListJunction(SizeCost, 0, True)
					End If
					
					' Row 8's text is read before the edit starts, so row 9 is brought into line
					' with the existing cost-per value. A per-item value writes "NA" into row 9,
					' which locks that cell against editing.
					UsageText = .TextMatrix(eventArgs.Row, eventArgs.Col)
					SpecIndex = UnitTypeForCost(UsageText)
					If SpecIndex = -1 Then
						.TextMatrix(9, eventArgs.Col) = "NA"
					Else
						' this checks that the current units are in the family of units.
						' if thay are not, the default value for that family is loaded
						UsageText = .TextMatrix(9, eventArgs.Col)
						If IsUnitsInFamily(SpecIndex, UsageText) = False Then
							' Swaps a unit outside the family for that family's preferred unit.
							' For example, a per-length cost with row 9 holding a unit not in
							' family 0 becomes PreferredUnits(0).
							.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(SpecIndex)
						End If
					End If
					
				Case 9 ' Cost Units (was 2)
					'If not a valid cost per text then exit
					UsageText = .TextMatrix(8, eventArgs.Col)
					SpecIndex = UnitTypeForCost(UsageText)
					' There are no units to choose for a per-item cost, so the edit is cancelled.
					If SpecIndex = -1 Then
						eventArgs.Cancel = True
						Exit Sub
					Else
						.ComboList = GetGridComboUnitString(SpecIndex, False)
					End If
					
				Case 12 ' Sizing Cost
					' This gets the TabSpec that the current cost belongs to
					If (JctType = ROOT.JctTypeEnum.JctTypeConventionalControlValve) Then
						UsageText = .TextMatrix(2, eventArgs.Col)
						If SizeCostItem(UsageText) Then
							UsageText = .TextMatrix(6, eventArgs.Col)
							.ComboList = CostDB.ListTablesInCombo(ROOT.scaletableEnum.scaletableCv, GetTableUsageFromText(UsageText))
						End If
					ElseIf (JctType = ROOT.JctTypeEnum.JctTypeCentPump) Then 
						UsageText = .TextMatrix(2, eventArgs.Col)
						If SizeCostItem(UsageText) Then
							UsageText = .TextMatrix(6, eventArgs.Col)
							.ComboList = CostDB.ListTablesInCombo(ROOT.scaletableEnum.scaletablePower, GetTableUsageFromText(UsageText))
						End If
					Else
						UsageText = .TextMatrix(2, eventArgs.Col)
						If SizeCostItem(UsageText) Then
							UsageText = .TextMatrix(6, eventArgs.Col)
							.ComboList = CostDB.ListTablesInCombo(ROOT.scaletableEnum.scaletableSize, GetTableUsageFromText(UsageText))
						End If
					End If
					
				Case 13 ' Recurring Cost
					'Only allows recurring costs to have cost as multiplied by run time in this version
					UsageText = .TextMatrix(2, eventArgs.Col)
					' Recurring items may only pick time tables used as multipliers. Non-recurring
					' items cannot edit this row at all.
					If RecurringCostItem(UsageText) Then
						.ComboList = CostDB.ListTablesInCombo(ROOT.scaletableEnum.scaletableTime, Optimization_Mod.tableUsageEnum.tableUsageMultiplier)
					Else
						eventArgs.Cancel = True
						Exit Sub
					End If
			End Select
		End With
	End Sub

	Private Sub GRD_JctCosts_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_JctCosts.MouseUp
		BTN_DeleteJctCost.Enabled = EnableDeleteCostButton(GRD_JctCosts)
	End Sub
	
	Private Sub GRD_MaterialCosts_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_MaterialCosts.AfterEdit
		RowOnFocusMat = 0
		ColOnFocusMat = 0
		
		CostDBSaved = False
		' MaterialGridChanged makes the summary-tab switch call UpdatePipeMaterialCosts.
		MaterialGridChanged = True
	End Sub
	
	
	''' <summary>
	''' Follows the same pattern as the junction handler, but with the material grid's layout. Row 2
	''' is the cost type, and rows 9 and 10 hold two unit choices. Row 10 is used only for recurring
	''' costs and is driven by Unit2TypeForCost.
	''' </summary>
	Private Sub GRD_MaterialCosts_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_MaterialCosts.BeforeEdit
		Dim RecurringCost As Boolean
		Dim SpecIndex As Integer
		Dim tempStr As String
		
		' Turn off automatic combobox after EACH BEFORE
		GRD_MaterialCosts.ComboList = ""
		
		If eventArgs.Col = 0 Then Exit Sub
		If GRD_MaterialCosts.TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
			eventArgs.Cancel = True
			Exit Sub
		End If
		
		With GRD_MaterialCosts
			Select Case eventArgs.Row
				Case 2 ' Pipe Materials (Material name)
					.ComboList = CostListMaterial()
					
				Case 8 ' Cost per
					tempStr = .TextMatrix(2, eventArgs.Col)
					RecurringCost = RecurringCostItem(tempStr)
					
					.ComboList = CostPerListMaterial(RecurringCost)
					
					tempStr = .TextMatrix(eventArgs.Row, eventArgs.Col)
					SpecIndex = UnitTypeForCost(tempStr)
					If SpecIndex = -1 Then
						.TextMatrix(9, eventArgs.Col) = "NA"
					Else
						' this checks that the current units are in the family of units.
						' if thay are not, the default value for that family is loaded
						tempStr = .TextMatrix(9, eventArgs.Col)
						If IsUnitsInFamily(SpecIndex, tempStr) = False Then
							.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(SpecIndex)
						End If
					End If
					
					' A non-recurring cost has no second unit, so row 10 becomes "NA" and is
					' locked by the check above.
					If RecurringCost = False Then
						.TextMatrix(10, eventArgs.Col) = "NA"
					Else
						tempStr = .TextMatrix(eventArgs.Row, eventArgs.Col)
						SpecIndex = Unit2TypeForCost(tempStr)
						If SpecIndex = -1 Then
							.TextMatrix(10, eventArgs.Col) = "NA"
						Else
							' this checks that the current units are in the family of units.
							' if thay are not, the default value for that family is loaded
							tempStr = .TextMatrix(10, eventArgs.Col)
							If IsUnitsInFamily(SpecIndex, tempStr) = False Then
								.TextMatrix(10, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(SpecIndex)
							End If
						End If
					End If
					
				Case 9 ' Cost Units
					tempStr = .TextMatrix(8, eventArgs.Col)
					SpecIndex = UnitTypeForCost(tempStr)
					' The unit list comes from the family that row 8's cost-per maps to.
					.ComboList = GetGridComboUnitString(SpecIndex, False)
					
				Case 10 ' Cost Units
					tempStr = .TextMatrix(8, eventArgs.Col)
					SpecIndex = Unit2TypeForCost(tempStr)
					.ComboList = GetGridComboUnitString(SpecIndex, False)
					
				Case 13 ' Recurring Cost
					'Only allows recurring costs to have cost as multiplied by run time in this version
					tempStr = .TextMatrix(2, eventArgs.Col)
					If RecurringCostItem(tempStr) Then
						.ComboList = CostDB.ListTablesInCombo(ROOT.scaletableEnum.scaletableTime, Optimization_Mod.tableUsageEnum.tableUsageMultiplier)
					Else
						eventArgs.Cancel = True
						Exit Sub
					End If
					
				' Rows 11 and 12 get no list and are edited as free text. Row 12 is hidden by
				' SetupGridsAndTables.
				Case 11 ' Specific Gravity
					
				Case 12 ' Sized and Priced Separately
					
			End Select
		End With
	End Sub

	Private Sub GRD_MaterialCosts_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_MaterialCosts.MouseUp
		BTN_DeleteMaterialCost.Enabled = EnableDeleteCostButton(GRD_MaterialCosts)
	End Sub
	
	Private Sub GRD_ScaleTable_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScaleTable.AfterEdit
		RowOnFocusScaleTable = 0
		ColOnFocusScaleTable = 0
		
		CostDBSaved = False
		' While LoadFlag is set, edits still clear CostDBSaved but do not flag the table. That way
		' the summary tab does not call UpdateScaleTable for values written during loading.
		If Not LoadFlag Then ScaleTableGridChanged = True
	End Sub
	
	Private Sub GRD_ScaleTable_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScaleTable.BeforeEdit
		
	End Sub
	
	Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
		DisableTabs(TAB_Specs)
		With LVW_ScaleTables
			' On the scale-table tab, selects the first table when the grid is still hidden and
			' the list is not empty.
			If TAB_Specs.SelectedIndex = 7 Then
				If .Items.Count > 0 And Not GRD_ScaleTable.Visible Then
					.Items.Item(0).Selected = True
				End If
			ElseIf TAB_Specs.SelectedIndex = 8 Then 
				' Flagged grid changes are written back before FillSummaryTree, so the tree shows
				' the latest edits.
				If MaterialGridChanged Then UpdatePipeMaterialCosts()
				If JctGridChanged Then UpdateJunctionCosts()
				If AddLossGridChanged Then UpdateAddLossCosts()
				If ScaleTableGridChanged Then UpdateScaleTable()
				
				Call FillSummaryTree()
			End If
		End With
	End Sub
	
	
	
	Private Sub FillAddLossTree()
		' Errors are resumed past only in EXE mode. Otherwise they stop at the failing line.
		If ROOT.EXE_Mode Then
			On Error Resume Next
		End If
		Dim i As Integer
		Dim ErrNum As Integer
		
		' ** WARNING  *****************************************************
		' When an error occurs beyond this point there is usually a problem
		' with an object property that causes an error every time. Do not
		' resume next.
		' ******************************************************************
		
		
		With TVW_AddLoss
			.Nodes.Clear()
			
			For i = 1 To 7
				' Covers loss managers 1 to 7. Empty managers add nothing to the tree.
				If TempAddLossMgr(i).count > 0 Then TempAddLossMgr(i).FillLossTree(TVW_AddLoss)
			Next i
			
			If Not (ErrNum < 0) Then
				' The fittings-and-losses page is shown only when at least one node was added.
				If .Nodes.Count > 0 Then
					TAB_FittingsAndLosses.PageVisible = True
				Else
					TAB_FittingsAndLosses.PageVisible = False
				End If
			Else
				Call WriteLog()
			End If
		End With
	End Sub
	
	Private Sub SetupGridsAndTables()
		Dim j As Integer
		Dim i As Integer
		
		SetupGrid(GRD_MaterialCosts, GridTypeEnum.gridTypePipe)
		SetupGrid(GRD_JctCosts, GridTypeEnum.gridTypeJct)
		SetupGrid(GRD_AddLossCosts, GridTypeEnum.gridTypeAddLoss)
		
		' Row 12 of the material grid is hidden from the user, so its value cannot be picked or
		' seen there.
		GRD_MaterialCosts.RowHidden(12) = True 'Sized and Priced Separately
		
		With LVW_ScaleTables
			.Items.Clear()
			.Columns.Clear()
			.Columns.Add("Table")
			.Columns.Add("Type")
			.Columns.Add("Format")
		End With
		
		' A 4×4 grid: row 0 and column 0 are captions, rows 1–3 are pipe materials, junctions and
		' fittings/losses, and columns 1–3 are the material, installation and maintenance
		' multipliers.
		With GRD_GlobalMultipliers
			.Cols = 4
			.Rows = 4
			.FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
			.ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
			For j = 1 To .Cols - 1
				.FixedAlignment(j) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
				.ColAlignment(j) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
			Next j
			
			.TextMatrix(0, 0) = "Cost Items"
			.TextMatrix(1, 0) = "Pipe Materials"
			.TextMatrix(2, 0) = "Junctions"
			.TextMatrix(3, 0) = "Fittings/Losses"
			
			.TextMatrix(0, 1) = GetObjectiveCostTypeName(ROOT.optobjCostTypeEnum.optobjCostTypeMaterial, False) & vbCrLf & "Multiplier"
			.TextMatrix(0, 2) = GetObjectiveCostTypeName(ROOT.optobjCostTypeEnum.optobjCostTypeInstallation, False) & vbCrLf & "Multiplier"
			.TextMatrix(0, 3) = GetObjectiveCostTypeName(ROOT.optobjCostTypeEnum.optobjCostTypeMaintenance, False) & vbCrLf & "Multiplier"
			
			Call SetGlobalMultipliersToUnity(False)
			
			' The control is sized to fit its auto-sized columns and rows plus a 5-pixel margin,
			' and the none button is placed 5 pixels below it.
			.AutoSizeCols(0, 0, .Rows - 1, .Cols - 1, 2, C1.Win.C1FlexGrid.AutoSizeFlags.None)
			.Width = 0
			For j = 0 To .Cols - 1
				.Width = .Width + .ColumnCollection(j).Width
			Next j
			.Width = .Width + 5
			
			.Height = 0
			For i = 0 To .Rows - 1
				.Height = .Height + .RowHeight(i)
			Next i
			.Height = .Height + 5
			
			BTN_NoneGlobal.Top = .Top + .Height + 5
		End With
	End Sub
	
	''' <summary>
	''' Builds a "|"-separated list, the format C1FlexGrid's ComboList expects. It starts with the
	''' material cost-type name and adds every enum value from Installation through Maintenance in
	''' order.
	''' </summary>
	Private Function CostListMaterial() As String
		'Used to assign VALUE LIST to Cost Summary Grid
		Dim costCommandItr As ROOT.optobjCostTypeEnum
		
		CostListMaterial = GetObjectiveCostTypeName(ROOT.optobjCostTypeEnum.optobjCostTypeMaterial, True)
		For costCommandItr = ROOT.optobjCostTypeEnum.optobjCostTypeInstallation To ROOT.optobjCostTypeEnum.optobjCostTypeMaintenance
			CostListMaterial = CostListMaterial & "|" & GetObjectiveCostTypeName(costCommandItr, True)
		Next 
	End Function
	
	''' <summary>
	''' Recurring costs offer the three per-time choices (per item, per length, per mass). One-off
	''' costs offer only per length and per weight.
	''' </summary>
	Private Function CostPerListMaterial(ByRef RecurringCost As Boolean) As String
		'Used to assign VALUE LIST to Cost Summary Grid
		If RecurringCost Then
			CostPerListMaterial = GetCostPerText(Optimization_Mod.costperEnum.costperTimeperItem) & "|" & GetCostPerText(Optimization_Mod.costperEnum.costperTimeperLength) & "|" & GetCostPerText(Optimization_Mod.costperEnum.costperTimeperMass)
		Else
			CostPerListMaterial = GetCostPerText(Optimization_Mod.costperEnum.costperLength) & "|" & GetCostPerText(Optimization_Mod.costperEnum.costperWeight)
		End If
	End Function
	
	''' <summary>
	''' Maps cost-per text to the unit-family index that IsUnitsInFamily, PreferredUnits and
	''' GetGridComboUnitString take. All four time-based options share one family. Per item gives
	''' -1, and text matching none of the listed cases gives 0, the same as per length.
	''' </summary>
	Private Function UnitTypeForCost(ByRef InString As String) As Integer
		Select Case GetCostPerFromText(InString)
			Case Optimization_Mod.costperEnum.costperItem
				UnitTypeForCost = -1
			Case Optimization_Mod.costperEnum.costperLength
				UnitTypeForCost = 0
			Case Optimization_Mod.costperEnum.costperDiameter
				UnitTypeForCost = 10
			Case Optimization_Mod.costperEnum.costperWeight
				UnitTypeForCost = 28
			Case Optimization_Mod.costperEnum.costperPower
				UnitTypeForCost = 9
			Case Optimization_Mod.costperEnum.costperTime, Optimization_Mod.costperEnum.costperTimeperItem, Optimization_Mod.costperEnum.costperTimeperLength, Optimization_Mod.costperEnum.costperTimeperMass
				UnitTypeForCost = 35
			Case Optimization_Mod.costperEnum.costperEnergy
				UnitTypeForCost = 29
		End Select
	End Function
	
	Private Sub SetupScaleTable()
		Dim c1, r As Integer
		Dim LVWindex As Integer
		Dim TableType As ROOT.scaletableEnum
		Dim InputTableIndex As Integer
		Dim TableFormat As Optimization_Mod.tableUsageEnum
		Dim GridColWidth As Single
		GridColWidth = 80
		
		' Expects a selected list item whenever the list is not empty, since SelectedItems(0) is
		' read.
		If LVW_ScaleTables.Items.Count = 0 Then
		Else
			With CostDB
				InputTableIndex = .GetScaleTableIndex("", LVW_ScaleTables.SelectedItems(0).Text)
				LVWindex = InputTableIndex
				TableType = .GetScaleTableType(LVWindex)
				TableFormat = .GetScaleTableFormat(LVWindex)
			End With
		End If
		
		If LVW_ScaleTables.Items.Count = 0 Then
			With GRD_ScaleTable
				.Clear()
				.Visible = False
			End With
			CMB_ScaleTableUnits.Visible = False
			LBL_TableUnits.Visible = False
			BTN_EditTableGrid.Visible = False
			BTN_GetNominalID.Visible = False
		Else
			With GRD_ScaleTable
				.Clear()
				.Visible = True
			End With
			CMB_ScaleTableUnits.Visible = True
			LBL_TableUnits.Visible = True
			BTN_EditTableGrid.Visible = True
			' The nominal-ID button is shown only for size tables.
			If TableType = ROOT.scaletableEnum.scaletableSize Then
				BTN_GetNominalID.Visible = True
			Else
				BTN_GetNominalID.Visible = False
			End If
			
			With GRD_ScaleTable
				.Cols = 3
				Call SetGridMaxRows(GRD_ScaleTable, 1)
				c1 = 0
				
				' Column 0 numbers the data rows from 1 up to the row count set by SetGridMaxRows.
				For r = 1 To .Rows - 1
					.TextMatrix(r, c1) = ToSTR(r)
				Next r
				
				c1 = c1 + 1
				.TextMatrix(0, c1) = CostDB.TableTypeText(TableType)
				c1 = c1 + 1
				.TextMatrix(0, c1) = CostDB.TableFormatText(TableFormat)
				' Cost-format tables add the selected monetary unit in parentheses on a second
				' header line.
				If TableFormat = Optimization_Mod.tableUsageEnum.tableUsageCost Then .TextMatrix(0, c1) = .TextMatrix(0, c1) & vbCrLf & "(" & CMB_MonetaryUnit.RENVEVIAListSelectedNameDisplayText() & ")"
				
				' The units combo is filled to match the table type. An unlisted type leaves the
				' combo's contents as they were.
				Select Case TableType
					Case ROOT.scaletableEnum.scaletableSize
						Units_Mod.Load_Diameter_Units(CMB_ScaleTableUnits)
					Case ROOT.scaletableEnum.scaletablePower
						Units_Mod.Load_Power_Units(CMB_ScaleTableUnits)
					Case ROOT.scaletableEnum.scaletableTime
						Units_Mod.Load_Time_Long_Units(CMB_ScaleTableUnits)
					Case ROOT.scaletableEnum.scaletableCv
						Units_Mod.Load_Cv_Units(CMB_ScaleTableUnits)
				End Select
				
				.ColAlignment(0) = Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
				For c1 = 0 To .Cols - 1
					.FixedAlignment(c1) = Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
					If c1 > 0 Then .ColAlignment(c1) = Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
				Next c1
				
				.AutoSizeCols(1, 2, 35)
			End With 'GRD_ScaleTable
			
		End If
		
	End Sub
	
	'======================================================================================
	Private Function GetTypeIndexFromSelected() As Integer
		Dim i1, i2, i3 As Integer
		Dim str_Renamed As String
		Dim DataStr As String
		
		i1 = 1
		i2 = 1
		
		str_Renamed = TVW_Materials.SelectedNode.Tag
		Select Case str_Renamed.Substring(0, 1)
			Case "o"
				GetTypeIndexFromSelected = -1
			Case "t"
				Call GetStringData(str_Renamed, i1, i2, DataStr, i3, True)
				
				GetTypeIndexFromSelected = CInteger(RightX(DataStr, 1), False)
			Case "s"
				GetTypeIndexFromSelected = 0
			Case "m"
				GetTypeIndexFromSelected = 0
		End Select
	End Function
	
End Class
