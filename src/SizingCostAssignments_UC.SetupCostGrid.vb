Option Strict Off
Option Explicit On
Partial Friend Class SizingCostAssignments_UC
	Inherits System.Windows.Forms.UserControl
	
	
	Private Sub SetupSizeCostGrid(ByRef LocalObjectType As sizecostTypeEnum)
		
        ' Saved so it can be put back once the grid is built and filled.
        Dim MycursorIs As System.Windows.Forms.Cursor : MycursorIs = System.Windows.Forms.Cursor.Current ' Save the current cursor
		
        'UPGRADE_WARNING: Screen property Screen.Cursor has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor ' Set Cursor to hourglass
		
		'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
        GRD_SizeCostAssignments.BringToFront()
		
		Dim numcostgroups As Integer
		Dim nummaterialcostgroups As Integer
		Dim numinstallcostgroups As Integer
		Dim nummaintcostgroups As Integer
		
		Select Case LocalObjectType
			
			Case sizecostTypeEnum.sizecostPipes
				
				numcostgroups = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)
				If numcostgroups > 0 Then
					grdcolStartGroupNames = grdcolIndidual + 1
				Else
					' -1 marks that there are no common size group columns for pipes.
					grdcolStartGroupNames = - 1
				End If
				grdcolSizeObject = 1
				grdcolSizeObjIgnoreExisting = 2
				grdcolDontSizeIncCost = 3
				grdcolDontSizeNoCost = 4
				
			Case sizecostTypeEnum.sizecostPumps
				
				' Each cost kind has its own group count. These counts decide where the next
				' section starts and how many columns the grid has.
				nummaterialcostgroups = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
				numinstallcostgroups = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
				nummaintcostgroups = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
				
				
				grdcolObjType = 0
				grdcolSizeObject = 1
				' Pumps and valves have no ignore-existing column. Index 0 is the name column.
				grdcolSizeObjIgnoreExisting = 0
				grdcolDontSizeIncCost = 2
				grdcolDontSizeNoCost = 3
				grdcolMaterialStart = 4
				' Each cost section is one heading column followed by its group columns. With 2
				' material, 1 installation and 3 maintenance groups: material starts at 4,
				' installation at 4 + 1 + 2 = 7, maintenance at 7 + 1 + 1 = 9.
				grdcolInstallationStart = grdcolMaterialStart + 1 + nummaterialcostgroups
				grdcolMaintenanceStart = grdcolInstallationStart + 1 + numinstallcostgroups
				
			Case sizecostTypeEnum.sizecostCVs
				
				nummaterialcostgroups = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
				numinstallcostgroups = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
				nummaintcostgroups = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
				
				grdcolObjType = 0
				grdcolSizeObject = 1
				grdcolSizeObjIgnoreExisting = 0
				grdcolDontSizeIncCost = 2
				grdcolDontSizeNoCost = 3
				grdcolMaterialStart = 4
				grdcolInstallationStart = grdcolMaterialStart + 1 + nummaterialcostgroups
				grdcolMaintenanceStart = grdcolInstallationStart + 1 + numinstallcostgroups
				
			Case Else
				
				numcostgroups = 0
				grdcolSizeObject = 2
				' Junctions keep two fixed columns, name and junction type text, so the sizing
				' options sit at 2 to 4 of five columns.
				grdcolSizeObjIgnoreExisting = 0
				grdcolDontSizeIncCost = 3
				grdcolDontSizeNoCost = 4
				
		End Select
		
		' The grid stays hidden while it is rebuilt. It is only made visible again near the end of
		' FillCostGridObjects, so that call must follow.
		With GRD_SizeCostAssignments
			
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            .Visible = False
			
			'UPGRADE_WARNING: Couldn't resolve default property of object .Clear. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            .Clear()
			'UPGRADE_WARNING: Couldn't resolve default property of object .AllowDragging. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
			
			'UPGRADE_WARNING: Couldn't resolve default property of object .MergeCells. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFixedOnly
			
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.HighLight. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            .HighLight() = C1.Win.C1FlexGrid.HighLightEnum.Never
			
			Select Case LocalObjectType
				Case sizecostTypeEnum.sizecostPipes
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .Rows = 3 ' Headers
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.FixedRows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .FixedRows = 3
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.FixedCols. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .FixedCols = 1
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.RowHeight. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .RowHeight(0) = 30
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.RowHeight. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .RowHeight(1) = 25
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.RowHeight. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .RowHeight(2) = 30
					' Columns
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Cols. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .Cols = 2 + numcostgroups + 4
				Case Else ' Pumps, CVs and junctions
					' Rows
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .Rows = 3 ' Headers
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.FixedRows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .FixedRows = 3
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.RowHeight. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .RowHeight(0) = 30
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.RowHeight. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .RowHeight(1) = 30
					'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.RowHeight. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    .RowHeight(2) = 25
					' Columns
					Select Case LocalObjectType
						Case sizecostTypeEnum.sizecostPumps, sizecostTypeEnum.sizecostCVs
							'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.FixedCols. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                            .FixedCols = 1
							'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Cols. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                            .Cols = 4 + nummaterialcostgroups + numinstallcostgroups + nummaintcostgroups + 3
						Case Else
							'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.FixedCols. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                            .FixedCols = 2
							'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Cols. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                            .Cols = 5
					End Select
			End Select
			
			Dim NoCGFillOffset As Integer = - 1
			
			' Called after the row and column counts are set, and before the per-column alignment.
			.InitRENVEVIAGrid((Me.Name), True)
			
			'** Set the alignment for the entire column.
			Dim ColCount As Integer
			' The loop reads .Cols, so it has to come after the column count is set above.
			For ColCount = 0 To .Cols - 1
				'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.ColAlignment. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
				.ColAlignment(ColCount) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
				'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.FixedAlignment. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
				.FixedAlignment(ColCount) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
			Next ColCount
			
			SetColumnHeaders()
			
		End With 'GRD_SizeCostAssignments
		
		' Header borders and colours need the final column layout, so they come after
		' SetColumnHeaders and before the rows are filled.
		SetGridHeaderBorders(LocalObjectType)
		SetGridHeaderColors(LocalObjectType)
		
		' Rows are added to the grid only on this first fill. A refresh reuses them.
		FillCostGridObjects(False) ' Not refreshing
		
        System.Windows.Forms.Cursor.Current = MycursorIs ' reset cursor.
		
	End Sub
	
	Private Sub FillCostGridObjects(ByVal Refreshing As Boolean)
		' This routine fills the grid object names in the first column
		
		Dim FirstObject As Integer
		Dim LastObject As Integer
		Dim ObjectIndex As Integer
		
		With GRD_SizeCostAssignments
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
            Dim RowCount As Integer = If(Refreshing = False, .Rows - 1, 2)
			
			If Refreshing = True Then
				' On refresh the grid is not cleared, so the headers are written again here. A new
				' setup writes them before calling in.
				SetColumnHeaders()
			End If
			
			Dim SortOrder() As Integer
			Dim ObjectNum As Integer
			Dim SortedIndex As Integer
			
			' Rows are filled for ActiveSizeCostObjType, not for the type passed to
			' SetupSizeCostGrid, so that field has to hold the same type before SetupSizeCostGrid
			' calls in here.
			Select Case ActiveSizeCostObjType
				Case sizecostTypeEnum.sizecostPipes
					FirstObject = 1
					SortOrder = GetSortedObjectList(ObjectNum)
					' The pipe loop is bounded by MaxPipeIndex, not by ObjectNum, so SortOrder
					' needs at least MaxPipeIndex + 1 entries here.
					LastObject = MaxPipeIndex
					' Pipes reset the links from custom size groups before any row is drawn. The
					' other object types do not.
					ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False) ' reset group indexes before they are used.
					' reset links from custom size groups before getting display list.
					For SortedIndex = FirstObject To LastObject
						ObjectIndex = SortOrder(SortedIndex)
						With PipeObj(ObjectIndex)
							' for now, only add to the list if it is not a special
							' dependent design case.
							If .OptimizeFlag <> GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase Then
								' On refresh no rows are added. The same filter and sort order
								' must give the same number of objects as the first fill, or
								' writes run past the last row.
								If Not Refreshing Then
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.AddItem("")
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.InitCellDataStructForRow(GRD_SizeCostAssignments.Rows - 1)
								End If
								RowCount = RowCount + 1
								'UPGRADE_WARNING: Couldn't resolve default property of object PipeObj(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
								GRD_SizeCostAssignments.TextMatrix(RowCount, grdcolObjType) = PipeObj(ObjectIndex).NumberAndName(True, 1, True)
								' RowData holds the object's own index, not its position in the
								' sorted list.
								GRD_SizeCostAssignments.RowData(RowCount) = ObjectIndex
								ShowRowCostImages(sizecostTypeEnum.sizecostPipes, ObjectIndex, RowCount)
							End If
						End With
					Next SortedIndex
					
				Case sizecostTypeEnum.sizecostPumps
					FirstObject = 1
					SortOrder = GetSortedObjectList(ObjectNum)
					LastObject = ObjectNum
					For SortedIndex = FirstObject To LastObject
						ObjectIndex = SortOrder(SortedIndex)
						With JctObj(ObjectIndex)
							' for now, only add to the pump list if it is not a special
							' dependent design case.
							If .SpecificJunctionType.optimizeflag <> GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase Then
								If Not Refreshing Then
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.AddItem("")
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.InitCellDataStructForRow(GRD_SizeCostAssignments.Rows - 1)
								End If
								RowCount = RowCount + 1
								'UPGRADE_WARNING: Couldn't resolve default property of object JctObj(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
								GRD_SizeCostAssignments.TextMatrix(RowCount, grdcolObjType) = JctObj(ObjectIndex).NumberAndName(True, 1, True)
								GRD_SizeCostAssignments.RowData(RowCount) = ObjectIndex
								ShowRowCostImages(sizecostTypeEnum.sizecostPumps, ObjectIndex, RowCount)
							End If
						End With
					Next SortedIndex
					
				Case sizecostTypeEnum.sizecostCVs
					FirstObject = 1
					
					SortOrder = GetSortedObjectList(ObjectNum)
					LastObject = ObjectNum
					
					For SortedIndex = FirstObject To LastObject
						ObjectIndex = SortOrder(SortedIndex)
						With JctObj(ObjectIndex)
							If .SpecificJunctionType.optimizeflag <> GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase Then
								If Not Refreshing Then
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.AddItem("")
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.InitCellDataStructForRow. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.InitCellDataStructForRow(GRD_SizeCostAssignments.Rows - 1)
								End If
								RowCount = RowCount + 1
								'UPGRADE_WARNING: Couldn't resolve default property of object JctObj(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
								GRD_SizeCostAssignments.TextMatrix(RowCount, grdcolObjType) = JctObj(ObjectIndex).NumberAndName(True, 1, True)
								GRD_SizeCostAssignments.RowData(RowCount) = ObjectIndex
								ShowRowCostImages(sizecostTypeEnum.sizecostCVs, ObjectIndex, RowCount)
							End If
						End With
					Next SortedIndex
					
				Case sizecostTypeEnum.sizecostJcts
					Dim FlowControlEvenFlag As Boolean
					FlowControlEvenFlag = False
					FirstObject = 1
					
					SortOrder = GetSortedObjectList(ObjectNum)
					LastObject = MaxJctIndex
					
					' Junctions walk the whole sort array from index 1, while pumps and valves
					' stop at ObjectNum and pipes at MaxPipeIndex. Entry 0 of SortOrder is never
					' read in any branch.
					For SortedIndex = 1 To SortOrder.Length - 1
						ObjectIndex = SortOrder(SortedIndex) ' make sure we look at one that is actually defined.
						With JctObj(ObjectIndex)
							' for now, only add to the list if it is not a special
							' dependent design case.
							' fix for BWM-43 to not show CVs in PCVing run to be sized.
							If .SpecificJunctionType.optimizeflag <> GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase Then
								If Not Refreshing Then
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.AddItem("")
									'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.InitCellDataStructForRow. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.InitCellDataStructForRow(GRD_SizeCostAssignments.Rows - 1)
								End If
								RowCount = RowCount + 1
								'UPGRADE_WARNING: Couldn't resolve default property of object JctObj(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
								GRD_SizeCostAssignments.TextMatrix(RowCount, grdcolObjType) = JctObj(ObjectIndex).NumberAndName(True, 1, True)
								GRD_SizeCostAssignments.RowData(RowCount) = ObjectIndex
								' The flag flips for each row actually added, not for each object.
								' Rows 3, 5, 7 get the plain type text and rows 4, 6, 8 get it
								' with a trailing space.
								If FlowControlEvenFlag = True Then ' add a space at the end of Ball Valve to disambiguate for sorting which is on rows with even numbers
									'UPGRADE_WARNING: Couldn't resolve default property of object JctObj(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.TextMatrix(RowCount, grdcolObjType + 1) = JunctionTypeText(JctObj(ObjectIndex).JctType) & " "
									FlowControlEvenFlag = False
								Else
									'UPGRADE_WARNING: Couldn't resolve default property of object JctObj(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
									GRD_SizeCostAssignments.TextMatrix(RowCount, grdcolObjType + 1) = JunctionTypeText(JctObj(ObjectIndex).JctType)
									FlowControlEvenFlag = True
								End If
								
								ShowRowCostImages(sizecostTypeEnum.sizecostJcts, ObjectIndex, RowCount)
							End If
						End With
					Next SortedIndex
			End Select
			
		End With
		
		With GRD_SizeCostAssignments
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
			' set the alignment for the type title columns.
			SetGridColAlignment(GRD_SizeCostAssignments, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, grdcolObjType, 2, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
            .AutoSizeCol(grdcolObjType, 10)
			SetGridColAlignment(GRD_SizeCostAssignments, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, grdcolObjType + 1, 2, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
			.AutoSizeCol(grdcolObjType + 1)
			
			Select Case ActiveSizeCostObjType
				Case sizecostTypeEnum.sizecostPipes, sizecostTypeEnum.sizecostJcts
					
					For ColIndex As Integer = grdcolSizeObject To .Cols - 1 ' set rest of the columns
						SetGridColAlignment(GRD_SizeCostAssignments, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, ColIndex, 2, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
						.AutoSizeCol(ColIndex, 20)
					Next ColIndex
				Case sizecostTypeEnum.sizecostPumps, sizecostTypeEnum.sizecostCVs
                    ' These two loops together cover columns 1 to the last one. The name column 0
                    ' was aligned and sized above.
                    For ColIndex As Integer = grdcolMaterialStart To .Cols - 1 ' set rest of the columns
                        SetGridColAlignment(GRD_SizeCostAssignments, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, ColIndex, 2, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                        .AutoSizeCol(ColIndex, 20)
                    Next ColIndex
					' The three sizing option columns sit before grdcolMaterialStart, so they are
					' handled apart from the cost columns.
					For ColIndex As Integer = grdcolSizeObject To grdcolDontSizeNoCost ' set rest of the columns
                        SetGridColAlignment(GRD_SizeCostAssignments, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, ColIndex, 2, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                        .AutoSizeCol(ColIndex, 20)
                    Next ColIndex
			End Select
			
			'UPGRADE_WARNING: Couldn't resolve default property of object GridSelectionArray. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
            ReDim GridSelectionArray(.Rows)
			' The selection array was just redimensioned to .Rows, giving one flag per grid row
			' with indexes 0 to .Rows. It is rebuilt after every fill, before the selection count
			' is shown.
			ClearGridSelections()
			UpdateSelectionCount()
			
			' Starting at 2 takes in the last header row as well as every data row.
			For RowIndex As Integer = 2 To .Rows - 1
				SetGridRowBorders(ActiveSizeCostObjType, RowIndex)
				SetGridRowColors(ActiveSizeCostObjType, RowIndex)
			Next RowIndex
			
			ShowHidePlaceButtons()
		End With
		
		With GRD_SizeCostAssignments
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.TopRow. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
            .TopRow = 0
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Row. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
            .Row = 0
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Col. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
            .Col = 0
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Row. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
            .Row = - 1
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Col. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
            .Col = - 1 ' Unselect all
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.AllowSorting. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
			'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            .Visible = True
		End With
		
		SetupCostOptionButtons()
		
		' The panel colours come from the sizing preferences, lightened, and are set only on the
		' first fill. A refresh keeps whatever colours the panels already have.
		If Refreshing = False Then
			FRM_CostAssignmentButtons.BackColor = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_CostAssignmentButtons.GradientButtonHoverDark = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_CostAssignmentButtons.GradientButtonHoverLight = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_CostAssignmentButtons.GradientButtonNormalDark = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_CostAssignmentButtons.GradientButtonNormalLight = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_MoveButtonHolder.BackColor = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_MoveButtonHolder.GradientButtonHoverDark = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_MoveButtonHolder.GradientButtonHoverLight = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_MoveButtonHolder.GradientButtonNormalDark = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			FRM_MoveButtonHolder.GradientButtonNormalLight = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized))
			' The group button panel uses the common size group colour, while the other two panels
			' use the sized colour.
			FRM_ButtonHolder.BackColor = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG))
			FRM_ButtonHolder.GradientButtonHoverDark = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG))
			FRM_ButtonHolder.GradientButtonHoverLight = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG))
			FRM_ButtonHolder.GradientButtonNormalDark = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG))
			FRM_ButtonHolder.GradientButtonNormalLight = System.Windows.Forms.ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG))
		End If
		
		SetButtonsSelected()
		
		'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.ScrollPosition. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
        GRD_SizeCostAssignments.ScrollPosition = New Point(0, 0)
		' Runs after the scroll position is reset to the top left.
		PlaceSortIcon(False)
		
		If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Or ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs Then
            ' Rows = 4 means three header rows and exactly one pump or valve row. Only then are
            ' the columns from grdcolMaterialStart through grdcolMaintenanceStart hidden and the
            ' group button panel removed.
            If GRD_SizeCostAssignments.Rows = 4 Then
                For GridColIndex As Integer = grdcolMaterialStart To grdcolMaintenanceStart
                    'UPGRADE_WARNING: Couldn't resolve default property of object GRD_SizeCostAssignments.ColHidden. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6B35FFD2-A0DD-4720-9E33-40ADE25BB91B"'
                    GRD_SizeCostAssignments.ColHidden(GridColIndex) = True
                Next GridColIndex
                FRM_ButtonHolder.Visible = False
            End If
        End If
		
		' This sets the default cursor whatever the caller had. SetupSizeCostGrid then puts back
		' the cursor it saved, so that restore must stay after its call here.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub

End Class
