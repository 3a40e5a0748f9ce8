' Handles selection in the cost form's trees and scale-table list, and exports or imports cost
' data through Excel. Each tree handler runs in a fixed order. It first writes back pending grid
' edits when that grid's changed flag is set, then builds a comma-separated RefersTo key from the
' selected node and loads the grid through CostDB.LoadCostGrid. It then colours the grid, stores
' the key in the matching Active...RefersTo field and clears the flag. The exports walk
' TVW_Materials or TVW_Junctions at the scope of the selected node and collect rows into one
' ExcelExportData, which DBExport_PipeJctForCosts_Form displays.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DevExpress.Utils.Menu
Partial Friend Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

#Region "Declarations"

	'-----
	'Variables to track changes to grids
	'-----
	'Note: These booleans are set to True if cell is edited, reset after
	'      update.  Before switching to a new mat/size/type, if boolean
	'      is True, update corresponding database variables using values
	'      retrieved from the table.  (This is done so new mat/size/type
	'      will start with default values in grid.)
	'-----

#End Region
#Region "Pipe Material Cost Tree and Grid"
	'------------------------------------------------------------------------------------------------
	' TVW_Materials_AfterSelect()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub TVW_Materials_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_Materials.AfterSelect

		' In EXE_Mode any runtime error inside this handler is skipped and execution continues
		' with the next statement; in other modes errors propagate to the caller.
		If EXE_Mode Then
			On Error Resume Next
		End If


		'If the grid data has been modified, update grid to database

		Dim SizeNum As Int32
		Dim TypeNum As Int32
		Dim MatNum As Int32
		Dim RefersToStr As String

		' Edits must be flushed before the grid is reloaded below, otherwise LoadCostGrid would
		' replace the unsaved values of the previously shown mat/size/type.
		If MaterialGridChanged = True Then UpdatePipeMaterialCosts()

		' The three indices describe the newly selected node; the code treats a value of 0 or less
		' as that level not being chosen, so selecting a bare material node gives MatNum > 0 with
		' SizeNum and TypeNum not positive.
		TypeNum = GetTypeIndexFromSelected()
		SizeNum = GetSizeIndexFromSelected()
		MatNum = GetMaterialIndexFromSelected()

		'If changed to something other than a material branch, set NewBtn to FALSE
		If MatNum > 0 Then

			' Builds the grid key from the material downward, e.g. material "Steel", size "2 in",
			' type "Sch 40" gives "Steel, 2 in, Sch 40"; a material with no size appends AllSizes
			' and AllTypes so the key always has three parts.
			RefersToStr = TempMaterials(MatNum).Name

			If SizeNum > 0 Then
				RefersToStr = RefersToStr & ", " & TempMaterials(MatNum).PipeSize(SizeNum).Name
				If TypeNum > 0 Then
					RefersToStr = RefersToStr & ", " & TempMaterials(MatNum).PipeSize(SizeNum).PipeType(TypeNum).Name
				Else
					RefersToStr = RefersToStr & ", " & AllTypes
				End If
			Else
				RefersToStr = RefersToStr & ", " & AllSizes & ", " & AllTypes
			End If

			BTN_NewMaterialCost.Enabled = True

		Else
			' "NA" is the key passed to LoadCostGrid when no material resolves, and it is also
			' what the label shows.
			RefersToStr = "NA"                   'Signal for no items
			BTN_NewMaterialCost.Enabled = False

		End If

        'Set DeleteBtn to FALSE
        BTN_DeleteMaterialCost.Enabled = False

		'Load material costs
        CostDB.LoadCostGrid(GRD_MaterialCosts, 2, RefersToStr)

        'Color grid cells according to scope
        SetGridCellColors(GRD_MaterialCosts, 0)

		'Update  size/type combo xor indices appropriately
        SetPipeMaterialComboBoxIndices()

		'Assign local variables tracking mat/size/type
		ActiveMaterialRefersTo = RefersToStr

		' Cleared only after the load so the freshly loaded defaults are not mistaken for user
		' edits on the next selection change.
		MaterialGridChanged = False

		'Change LBL to show currently displayed mat/size/type
		LBL_CurrentPipe.Text = "Current: " & RefersToStr

		'Set row to 0
		With GRD_MaterialCosts
			' Moves both the cursor and the selection to row 0 so a row picked for the previous
			' item does not stay selected; the delete button was disabled above to match.
			.Row = 0
			.RowSel = .Row
		End With

		' Diameter is only known at type level, so it is shown only when material, size and type
		' indices are all positive.
		If MatNum > 0 And SizeNum > 0 And TypeNum > 0 Then
			With TempMaterials(MatNum).PipeSize(SizeNum).PipeType(TypeNum)
				LBL_Diameter.Text = "Diameter = " & ToSTR(.ID) & " " & .IDUnits
			End With
        Else
            LBL_Diameter.Text = ""
		End If


		With e.Node
			' A leaf has nothing to expand, so only the expand-node button depends on child count;
			' expand-all and collapse-all stay enabled in both branches.
			If .Nodes.Count = 0 Then
				BTN_ExpandTree_PipeMaterials.Enabled = True
				BTN_ExpandNode_PipeMaterials.Enabled = False
				BTN_CollapseTree_PipeMaterials.Enabled = True
			Else
				BTN_ExpandTree_PipeMaterials.Enabled = True
				BTN_ExpandNode_PipeMaterials.Enabled = True
				BTN_CollapseTree_PipeMaterials.Enabled = True
			End If
		End With

    End Sub
	'------------------------------------------------------------------------------------------------
	' GRD_MaterialCosts_MouseDown()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub GRD_MaterialCosts_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRD_MaterialCosts.MouseDown

		' Captures the column and row under the pointer at the moment of the press; they are
		' stored on the grid itself and keep that value until the next press.
		With GRD_MaterialCosts
			.MouseDownCol = .MouseCol
			.MouseDownRow = .MouseRow
		End With

	End Sub
#End Region
#Region "Junction Cost Tree and Grid"
	'------------------------------------------------------------------------------------------------
	' TVW_Junctions_AfterSelect()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub TVW_Junctions_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_Junctions.AfterSelect

		Dim RefersToStr As String
		Dim TypeNum As Int32


		'If the grid data has been modified, update grid to database
		If JctGridChanged = True Then UpdateJunctionCosts()

		' For root nodes this leaf-based rule decides the engineering-data button; for child nodes
		' it is overridden further down by the tag test.
		With e.Node
			If .Nodes.Count = 0 Then
				BTN_ExpandTree_Junctions.Enabled = True
				BTN_ExpandNode_Junctions.Enabled = False
				BTN_CollapseTree_Junctions.Enabled = True
				BTN_JctEngData.Enabled = True
			Else
				BTN_ExpandTree_Junctions.Enabled = True
				BTN_ExpandNode_Junctions.Enabled = True
				BTN_CollapseTree_Junctions.Enabled = True
				BTN_JctEngData.Enabled = False
			End If
		End With

		'If Junctions used, but junction name is not selected, then don't load costs
		If (e.Node.Parent Is Nothing) Then

            'Load empty junction costs
            CostDB.LoadCostGrid(GRD_JctCosts, 1, "NA")

			' A root node names no junction, so the grid is loaded with the "NA" key and the label
			' keeps only its prefix.
			LBL_CurrentJunction.Text = "Current: "

			'Set NewBtn to FALSE
			BTN_NewJctCost.Enabled = False

		Else

			' The key joins the junction type text and custom name, e.g. "Valve" and "V1" give
			' "Valve, V1"; when the node Tag starts with "P" the node text is appended after a
			' space, e.g. "Valve, V1 X". The Tag test needs a non-empty string Tag.
			TypeNum = GetCustomJctIndex()

			'Create RefersTo substring to pass to LoadCostGrid
			RefersToStr = ComponentData.JunctionTypeText(TempCustomJct(TypeNum).JctType) & ", " & TempCustomJct(TypeNum).CustomName

			'Append cost approach description, if needed
			If e.Node.Tag.Substring(0, 1) = "P" Then RefersToStr = RefersToStr & " " & e.Node.Text

			'Set NewBtn to True
			BTN_NewJctCost.Enabled = True

			'Set DeleteBtn to FALSE
			BTN_DeleteJctCost.Enabled = False

			'Load junction costs
            CostDB.LoadCostGrid(GRD_JctCosts, 1, RefersToStr)

            'Color grid cells according to scope
            SetGridCellColors(GRD_JctCosts, 0)

            'Update  type/index combo indices and boxes appropriately
            SetJunctionComboBoxIndices()

			'Assign local variables tracking type/id
			ActiveJctRefersTo = RefersToStr

			' Reset after loading so the new grid starts unmodified.
			JctGridChanged = False

			'Change LBL to show currently displayed junction type and name
			LBL_CurrentJunction.Text = "Current: " & RefersToStr

			'Set row to 0
			With GRD_JctCosts
				.Row = 0
				.RowSel = .Row
			End With

			' On child nodes the engineering-data button is enabled only when the Tag starts with
			' "C", whatever the child count.
			BTN_JctEngData.Enabled = (e.Node.Tag.Substring(0, 1) = "C")
		End If

	End Sub
	'------------------------------------------------------------------------------------------------
	' GRD_JctCosts_MouseDown()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub GRD_JctCosts_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRD_JctCosts.MouseDown

		With GRD_JctCosts
			.MouseDownCol = .MouseCol
			.MouseDownRow = .MouseRow
		End With

	End Sub
#End Region
#Region "Scale table list"
	'------------------------------------------------------------------------------------------------
	' LVW_ScaleTables_Click()
	'
	'
	'------------------------------------------------------------------------------------------------
	Private Sub LVW_ScaleTables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVW_ScaleTables.Click

		' Errors are skipped only in EXE_Mode, which matters below when the click leaves no item
		' selected.
		If EXE_Mode Then
			On Error Resume Next
		End If

		'If the grid data has been modified, update grid to database
		If ScaleTableGridChanged = True Then UpdateScaleTable()

		' Runs before the table is looked up, so the grid is re-prepared even when the name below
		' does not resolve.
		SetupScaleTable()

		' SelectedItems(0) needs at least one selected item; a click that leaves none raises an
		' error here.
		Dim TableName As String = LVW_ScaleTables.SelectedItems(0).Text.Trim()
		Dim ComboFound As Int32

		' An index of 0 means no table matched the name; leaving here keeps ScaleTableGridChanged
		' as it was.
		ActiveScaleTable = CostDB.GetScaleTableIndex("", TableName)
		If ActiveScaleTable = 0 Then Exit Sub

		'Load selected scale table
		CostDB.FillScaleTableGrid(GRD_ScaleTable, ActiveScaleTable)
		' Places the cursor at row 1, column 1 of the freshly filled grid.
		GRD_ScaleTable.Select(1, 1)

		'Show scale table units
		ComboFound = CInt(CommonControls.Change_ComboBox_ListIndex(CMB_ScaleTableUnits, CostDB.ScaleTableData(ActiveScaleTable).XUnits, False, False, False))

		'Set discrete options according to scale table type
		Select Case CostDB.GetScaleTableType(ActiveScaleTable)
			Case scaletableEnum.scaletablePower
				CommonControls.EnableControlsInContainer(Me, FRM_ANSDiscreteOptions, True, False, True)
				' CostDB's default indexed property, read with the table index and its type,
				' yields the discrete setting; exactly 1 checks the box and any other value clears
				' it.
				If CostDB(ActiveScaleTable, scaletableEnum.scaletablePower) = 1 Then
					CHK_PumpDiscrete.Checked = True
				Else
					CHK_PumpDiscrete.Checked = False
				End If
				CHK_ValveDiscrete.Checked = False
				CHK_ValveDiscrete.Enabled = False

			Case scaletableEnum.scaletableCv
				CommonControls.EnableControlsInContainer(Me, FRM_ANSDiscreteOptions, True, False, True)
				CHK_PumpDiscrete.Checked = False
				CHK_PumpDiscrete.Enabled = False
				If CostDB(ActiveScaleTable, scaletableEnum.scaletableCv) = 1 Then
					CHK_ValveDiscrete.Checked = True
				Else
					CHK_ValveDiscrete.Checked = False
				End If

			Case Else
				CommonControls.EnableControlsInContainer(Me, FRM_ANSDiscreteOptions, False, False, True)
		End Select

		' Cleared last, after the grid and options are filled, so the next click starts from an
		' unmodified state.
		ScaleTableGridChanged = False

	End Sub
	'------------------------------------------------------------------------------------------------
	' LVW_ScaleTables_ColumnClick()
	'
	'
	'------------------------------------------------------------------------------------------------
	Private Sub LVW_ScaleTables_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LVW_ScaleTables.ColumnClick

		' Any column toggles the order; the clicked column is ignored, and ListView's built-in
		' sorting compares item text.
		If LVW_ScaleTables.Sorting = SortOrder.Ascending Then
			LVW_ScaleTables.Sorting = SortOrder.Descending
		Else
			LVW_ScaleTables.Sorting = SortOrder.Ascending
		End If

	End Sub
#End Region
#Region "Fitting Losses Cost Tree and Grid"
	'------------------------------------------------------------------------------------------------
	' TVW_AddLoss_AfterSelect()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub TVW_AddLoss_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_AddLoss.AfterSelect

		Dim RefersToStr As String
		Dim OutStr As String
		Dim ALNum As Int32


		' As in the other handlers, errors are skipped only in EXE_Mode.
		If EXE_Mode Then
			On Error Resume Next
		End If


		'If the grid data has been modified, update grid to database
		If AddLossGridChanged = True Then UpdateAddLossCosts()

		'If selected parent JLT Category
		If (e.Node.Parent Is Nothing) Then

			'Load empty AL costs
            CostDB.LoadCostGrid(GRD_AddLossCosts, 5, "NA")

			LBL_CurrentAddLoss.Text = "Current: "

			'Set NewBtn to FALSE
			BTN_NewAddLossCost.Enabled = False

		Else

			' Pending edits were already flushed above, so leaving here only skips the reload and
			' keeps the previous label and buttons.
			If CostDB Is Nothing Then Exit Sub

			' The key is the fitting-loss item ID as text, e.g. ID 7 gives "7"; an index of 0 or
			' less falls back to "NA".
			ALNum = GetAddLossIndex()

			If ALNum > 0 Then
				RefersToStr = ToSTR(TempAddLossMgr.AddLossItem(ALNum).ID)
			Else
				RefersToStr = "NA"
			End If

			'Set NewBtn to True
			BTN_NewAddLossCost.Enabled = True

			'Set DeleteBtn to FALSE
			BTN_DeleteAddLossCost.Enabled = False

			'Load AL costs
            CostDB.LoadCostGrid(GRD_AddLossCosts, 5, RefersToStr)

			'Color grid cells according to scope
			SetGridCellColors(GRD_AddLossCosts, 0)

			'Update type/index combo and combob boxes appropriately
			SetAddLossComboBoxIndices()

			'Assign local variables tracking type/id
			ActiveAddLossRefersTo = RefersToStr

			' Reset after loading so the loaded values are not flushed as edits later.
			AddLossGridChanged = False

			'Change LBL to show currently displayed type/id
			OutStr = "Current: "

			' The label uses tree text rather than the key, e.g. parent "A" and node "B" give
			' "Current: A - B".
			OutStr = OutStr & e.Node.Parent.Text & " - " & e.Node.Text

			LBL_CurrentAddLoss.Text = OutStr

			'Set row to 0
			With GRD_AddLossCosts
				.Row = 0
				.RowSel = .Row
			End With

			'Set appropriate tree buttons
			With e.Node
				' Tree buttons are only updated for child nodes; selecting a root leaves them as
				' they were.
				If .Nodes.Count = 0 Then
					BTN_ExpandTree_FittingsLosses.Enabled = True
					BTN_ExpandNode_FittingsLosses.Enabled = False
					BTN_CollapseTree_FittingsLosses.Enabled = True
				Else
					BTN_ExpandTree_FittingsLosses.Enabled = True
					BTN_ExpandNode_FittingsLosses.Enabled = True
					BTN_CollapseTree_FittingsLosses.Enabled = True
				End If
			End With

		End If

	End Sub
	'------------------------------------------------------------------------------------------------
	' GRD_AddLossCosts_MouseDown()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub GRD_AddLossCosts_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRD_AddLossCosts.MouseDown

		With GRD_AddLossCosts
			.MouseDownCol = .MouseCol
			.MouseDownRow = .MouseRow
		End With

	End Sub
	Private Sub GRD_AddLossCosts_Leave(ByVal sender As Object, ByVal e As EventArgs)

	End Sub

#End Region

#Region "Summary tree"
	'------------------------------------------------------------------------------------------------
	' TVW_Summary_AfterSelect()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub TVW_Summary_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_Summary.AfterSelect

		With e.Node

			' Same rule as the other trees: only expand-node depends on whether the node has
			' children.
			If .Nodes.Count = 0 Then
				BTN_ExpandTree_Summary.Enabled = True
				BTN_ExpandNode_Summary.Enabled = False
				BTN_CollapseTree_Summary.Enabled = True
			Else
				BTN_ExpandTree_Summary.Enabled = True
				BTN_ExpandNode_Summary.Enabled = True
				BTN_CollapseTree_Summary.Enabled = True
			End If

		End With

	End Sub
#End Region

#Region "Scaletable grid"
	Private Sub GRD_ScaleTable_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_ScaleTable.BeforeMouseDown

		' A right press opens mEditGrid at the pointer and is cancelled so the grid does not also
		' move its selection; other buttons get the default behaviour.
		If e.Button = Windows.Forms.MouseButtons.Right Then
			'Position popupmenu on top of grid
			mEditGrid.Show(DirectCast(sender, Control), e.X, e.Y)
			e.Cancel = True
		Else
			'Propagate event to grid so that normal selection behavior occurs
		End If

	End Sub

	''' <summary>
	''' Raised when a cell editor is prepared; giving the editor the same menu makes a right-click
	''' inside an open cell show mEditGrid as well.
	''' </summary>
	Private Sub GRD_ScaleTable_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScaleTable.SetupEditor

		'Propagate toolstrip to editor
		GRD_ScaleTable.Editor.ContextMenuStrip = mEditGrid

	End Sub
#End Region

#Region "Common Code"
	'------------------------------------------------------------------------------------------------
	' BTN_MaterialExport_Click()
	'
	'
	'Written 12/02/02
	'------------------------------------------------------------------------------------------------
	Private Sub BTN_MaterialExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MaterialExport.Click
		ExportMaterialsToExcel()
	End Sub

    Private Sub ExportMaterialsToExcel()

        ' An empty tree has nothing to export and no dialog is shown.
        If TVW_Materials.Nodes.Count = 0 Then Exit Sub

        'Define pipe cost units as currently displayed value
        Dim PipeUnits As String
        Dim PipeCostUnitsPer As costperEnum
        Dim MatID, SizeIDa, SizeIDb As String
        Dim CostItemNum As Int32
        ' Only the first cost item with RefersToType 2, the same code used to load the material
        ' grid, decides the units: length uses PreferredUnits(0) and weight uses
        ' PreferredUnits(28). Exit For stops the search after that item.
        For CostItemNum = 1 To CostDB.NumberOfCostItems
            If CostDB.CostItem(CostItemNum).RefersToType = 2 Then
                If CostDB.CostItem(CostItemNum).CostPer = costperEnum.costperLength Then
                    PipeCostUnitsPer = costperEnum.costperLength
                    PipeUnits = ComponentData.ParameterData.PreferredUnits(0)
                ElseIf CostDB.CostItem(CostItemNum).CostPer = costperEnum.costperWeight Then
                    PipeCostUnitsPer = costperEnum.costperWeight
                    PipeUnits = ComponentData.ParameterData.PreferredUnits(28)
                Else
                    Debug.Assert(EXE_Mode, "Pipe cost units must be length or mass")
                End If
                Exit For
            End If
        Next CostItemNum

        ' Falls back to the length unit when the chosen name is not a recognised unit.
        If CommonStrings.UnitsExist(PipeUnits) = False Then
            PipeUnits = ComponentData.ParameterData.PreferredUnits(0)
        End If

        ' The shared header arrays are rebuilt on every export so they carry the current
        ' description, currency and units; the banner row puts its text in the fourth column.
        MaterialCostHeaders(0) = New String() {TXT_Description.Text}
        MaterialCostHeaders(1) = New String() {"Cost Units:", CMB_MonetaryUnit.Text}
        MaterialCostHeaders(2) = New String() {"Length Units:", PipeUnits}
        MaterialCostHeaders(3) = New String() {"", "", "", "'====== COST PER UNIT LENGTH ======"}

        Dim ExportData As New ExcelExportData(MaterialCostHeaders, MaterialCostCategories)

		' Scope follows the selection: no selection exports every material, a root node exports
		' one material, and a deeper node exports one size or type branch.
		If TVW_Materials.SelectedNode Is Nothing Then

			For MatNum As Int32 = 0 To TVW_Materials.Nodes.Count - 1
				MatID = TVW_Materials.Nodes(MatNum).Text

				' Each material first gets a row for all sizes and all types; the final argument
				' is True only on calls that name both levels below the material.
				FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, AllSizes, AllTypes, False)

                '-----
                'Add cost for all materials with sizes sorted by type
                '-----
                If OPT_Sort_MaterialTypeSize.Checked Then
                    For tmID As Int32 = 1 To NumTempMaterials
                        If MaterialNamesAreEqual(MatID, TempMaterials(tmID).Name) Then

                            With TempMaterials(tmID)
                                For SizeNum As Int32 = 1 To .NumSizes
                                    FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, .PipeSize(SizeNum).Name, AllTypes, False)
                                Next SizeNum
                            End With

                        End If
                    Next tmID
                End If

				' SizeIDa always ends with the size and SizeIDb with the type, whatever the tree
				' order. E.g. tree Steel > Sch 40 > 2 in in type-size order gives SizeIDa "2 in"
				' and SizeIDb "Sch 40".
				For SizeNum As Int32 = 0 To TVW_Materials.Nodes(MatNum).Nodes.Count - 1

                    If OPT_Sort_MaterialSizeType.Checked Then
                        SizeIDa = TVW_Materials.Nodes(MatNum).Nodes(SizeNum).Text
                        FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, SizeIDa, AllTypes, False)
                    Else
                        SizeIDb = TVW_Materials.Nodes(MatNum).Nodes(SizeNum).Text
                    End If

                    For TypeNum As Int32 = 0 To TVW_Materials.Nodes(MatNum).Nodes(SizeNum).Nodes.Count - 1

                        If OPT_Sort_MaterialSizeType.Checked Then
                            SizeIDb = TVW_Materials.Nodes(MatNum).Nodes(SizeNum).Nodes(TypeNum).Text
                        Else
                            SizeIDa = TVW_Materials.Nodes(MatNum).Nodes(SizeNum).Nodes(TypeNum).Text
                        End If

                        'Save costs for new configuration
                        FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, SizeIDa, SizeIDb, True)

                    Next TypeNum
                Next SizeNum
            Next MatNum

        ElseIf TVW_Materials.SelectedNode.Parent Is Nothing Then

            MatID = TVW_Materials.SelectedNode.Text

            FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, AllSizes, AllTypes, False)

            '-----
            'Add cost for all materials with sizes sorted by type
            '-----
            If OPT_Sort_MaterialTypeSize.Checked Then
                For tmID As Int32 = 1 To NumTempMaterials
                    If MaterialNamesAreEqual(MatID, TempMaterials(tmID).Name) Then

                        With TempMaterials(tmID)
                            For SizeNum As Int32 = 1 To .NumSizes
                                FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, .PipeSize(SizeNum).Name, AllTypes, False)
                            Next SizeNum
                        End With

                    End If
                Next tmID
            End If

            ' Same walk as the all-materials loop, limited to the selected material's subtree.
            For SizeNum As Int32 = 0 To TVW_Materials.SelectedNode.Nodes.Count - 1

                If OPT_Sort_MaterialSizeType.Checked Then
                    SizeIDa = TVW_Materials.SelectedNode.Nodes(SizeNum).Text
                    FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, SizeIDa, AllTypes, False)
                Else
                    SizeIDb = TVW_Materials.SelectedNode.Nodes(SizeNum).Text
                End If

                For TypeNum As Int32 = 0 To TVW_Materials.SelectedNode.Nodes(SizeNum).Nodes.Count - 1
                    If OPT_Sort_MaterialSizeType.Checked Then
                        SizeIDb = TVW_Materials.SelectedNode.Nodes(SizeNum).Nodes(TypeNum).Text
                    Else
                        SizeIDa = TVW_Materials.SelectedNode.Nodes(SizeNum).Nodes(TypeNum).Text
                    End If
                    'Save costs for new configuration
                    FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, SizeIDa, SizeIDb, True)

                Next TypeNum
            Next SizeNum

        Else
            'Find the level of the selected node
            Dim NodeLevel As Int32 = 0
            ' Counts ancestors: 1 means a child of a material node, 2 means a grandchild.
            Dim TempNode As TreeNode = TVW_Materials.SelectedNode
            Do Until TempNode.Parent Is Nothing
                NodeLevel += 1
                TempNode = TempNode.Parent
            Loop

            Select Case NodeLevel
                Case 1
                    'Size or Type selected

                    MatID = TVW_Materials.SelectedNode.Parent.Text

                    ' Only size-first order emits the size's all-types row here; in type-first
                    ' order the selected node is a type, so it only fills SizeIDb.
                    If OPT_Sort_MaterialSizeType.Checked Then
                        SizeIDa = TVW_Materials.SelectedNode.Text
                        FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, SizeIDa, AllTypes, False)
                    Else
                        SizeIDb = TVW_Materials.SelectedNode.Text
                    End If

                    For TypeNum As Int32 = 0 To TVW_Materials.SelectedNode.Nodes.Count - 1
                        If OPT_Sort_MaterialSizeType.Checked Then
                            SizeIDb = TVW_Materials.SelectedNode.Nodes(TypeNum).Text
                        Else
                            SizeIDa = TVW_Materials.SelectedNode.Nodes(TypeNum).Text
                        End If
                        'Save costs for new configuration
                        FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, SizeIDa, SizeIDb, True)

                    Next TypeNum

                Case 2
                    'Type selected

                    MatID = TVW_Materials.SelectedNode.Parent.Parent.Text

                    ' The node and its parent are swapped exactly as in the loops so SizeIDa stays
                    ' the size and SizeIDb the type.
                    If OPT_Sort_MaterialSizeType.Checked Then
                        SizeIDa = TVW_Materials.SelectedNode.Parent.Text
                        SizeIDb = TVW_Materials.SelectedNode.Text
                    Else
                        SizeIDb = TVW_Materials.SelectedNode.Parent.Text
                        SizeIDa = TVW_Materials.SelectedNode.Text
                    End If

                    'Save costs for new configuration
                    FindAndAddMaterialCosts(ExportData, PipeCostUnitsPer, PipeUnits, MatID, SizeIDa, SizeIDb, True)

                ' Deeper nodes are not expected. Debug.Assert reports only when EXE_Mode is False
                ' and is removed from release builds, so the dialog then shows headers only.
                Case Else
                    'This shouldn't occur
                    Debug.Assert(EXE_Mode, "Invalid node depth:  " & NodeLevel.ToString)
            End Select
        End If

        ' The dialog is modal, and a form shown with ShowDialog is not disposed on close, hence
        ' the explicit Dispose.
        Dim frmExportData As New DBExport_PipeJctForCosts_Form(ExportData)
        frmExportData.ShowDialog()
        frmExportData.Dispose()

    End Sub

    Private Sub ExportJunctionsToExcel()

		' Same three-scope pattern as the material export, with two tree levels: junction name and
		' cost approach.
		If TVW_Junctions.Nodes.Count = 0 Then Exit Sub

		JunctionCostHeaders(0) = New String() {TXT_Description.Text}
        JunctionCostHeaders(1) = New String() {"Cost Units:", CMB_MonetaryUnit.Text}
        JunctionCostHeaders(2) = New String() {"", "", "", "", "'============ COST VALUE============ "}

		Dim ExportData As New ExcelExportData(JunctionCostHeaders, JunctionCostCategories)

        If TVW_Junctions.SelectedNode Is Nothing Then

            For JctNameIndex As Int32 = 0 To TVW_Junctions.Nodes.Count - 1
                Dim JctName As String = TVW_Junctions.Nodes(JctNameIndex).Text
                Dim CostApproach As String

                ' The junction-level row is requested with CostApproach still unassigned and
                ' False; each cost approach child then follows with True.
                FindAndAddJunctionCosts(ExportData, JctName, CostApproach, False)

                For CostApproachIndex As Int32 = 0 To TVW_Junctions.Nodes(JctNameIndex).Nodes.Count - 1
					CostApproach = TVW_Junctions.Nodes(JctNameIndex).Nodes(CostApproachIndex).Text
					FindAndAddJunctionCosts(ExportData, JctName, CostApproach, True)
                Next CostApproachIndex
            Next JctNameIndex

        ElseIf TVW_Junctions.SelectedNode.Parent Is Nothing Then

            Dim JctName As String = TVW_Junctions.SelectedNode.Text
            Dim CostApproach As String
            FindAndAddJunctionCosts(ExportData, JctName, CostApproach, False)

            For CostApproachIndex As Int32 = 0 To TVW_Junctions.SelectedNode.Nodes.Count - 1
                CostApproach = TVW_Junctions.SelectedNode.Nodes(CostApproachIndex).Text
                FindAndAddJunctionCosts(ExportData, JctName, CostApproach, True)
            Next CostApproachIndex

        Else
            Dim JctName As String = TVW_Junctions.SelectedNode.Parent.Text
            Dim CostApproach As String = TVW_Junctions.SelectedNode.Text
            ' A child node exports only that single name and approach pair.
            FindAndAddJunctionCosts(ExportData, JctName, CostApproach, True)

        End If

        Dim frmExportData As New DBExport_PipeJctForCosts_Form(ExportData)
        frmExportData.ShowDialog()
        frmExportData.Dispose()

    End Sub

    '------------------------------------------------------------------------------------------------
    ' BTN_MaterialImport_Click()
    '
    '
    '------------------------------------------------------------------------------------------------
    Private Sub BTN_MaterialImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MaterialImport.Click

        ' The .xlsx filter is listed first, so it is the default choice in the dialog.
        Dim dlg As New OpenFileDialog With {.Title = "Import",
                                            .Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls"}

        Dim dlgResult As DialogResult = dlg.ShowDialog
        If dlgResult = Windows.Forms.DialogResult.OK Then

            Cursor.Current = Cursors.WaitCursor
            ' After the import the code forces a collection and waits for pending finalizers, so
            ' objects created during the import are finalized before the form continues.
            ImportMaterialsFromExcel(dlg.FileName)
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Cursor.Current = Cursors.Default

            ' Clearing and then restoring the selection re-selects the same node, so the material
            ' AfterSelect handler runs again and reloads the grid with the imported costs.
            Dim node As TreeNode = TVW_Materials.SelectedNode
            TVW_Materials.SelectedNode() = Nothing
            TVW_Materials.SelectedNode = node

            ' Marks the cost database as having unsaved changes after any completed import.
            CostDBSaved = False

        End If

    End Sub
#End Region
End Class
