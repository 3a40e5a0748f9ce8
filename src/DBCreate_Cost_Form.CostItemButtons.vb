' Handles the cost library editor's buttons and grid menu: starting a new library, closing with a
' save prompt, adding and deleting cost columns in the material, junction and additional-loss
' grids, and deleting, renaming and building scale tables. Form-level state ties the handlers
' together: CostDBSaved, ScaleTableGridChanged and the per-grid changed flags decide whether a
' save prompt appears, and CostDB holds the scale tables and cost items that the grids show as
' text. Scale-table deletes and renames are applied to CostDB, the list view and all three grids
' so the table names stay in step. Several handlers trap errors only when EXE_Mode is set, ending
' at an empty handler label.
Partial Friend Class DBCreate_Cost_Form
	Inherits System.Windows.Forms.Form
#Region "Implementations"
#Region "File/String Implementations"
	Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
        Dim response As System.Windows.Forms.DialogResult

        ' Not binds tighter than Or and And, so this prompts when the library is unsaved or the
        ' scale table grid changed, and read-only libraries never get a save offer.
        If (Not CostDBSaved Or ScaleTableGridChanged) And Not LBL_ReadOnly.Visible Then
            response = Common_Mod.ShowMessage("The Cost library has been modified. Do you want to save it?", Global.System.Windows.Forms.MessageBoxButtons.YesNoCancel, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
            ' Cancel leaves the form open with nothing cleared.
            If response = DialogResult.Cancel Then Exit Sub
            If response = DialogResult.Yes Then
                ' The save runs through the Save button's own handler, so its prompts and flag
                ' updates are the same as a manual save.
                BTN_Save_Click(BTN_Save, New System.EventArgs())
                'if a save is not completely successful for any reason (user cancellation of overwrite,...)
                ' we should not allow the user to exit.  At this point, a save should either be complete or a save should already have been done...(user should not be able to exit
                '   until they have explicitly chosen not to save through the prompt this routine generates
                If Not CostDBSaved Then Exit Sub
            End If
        ElseIf LBL_ReadOnly.Visible Then
            ' For a read-only library the user is only warned; nothing is written and closing
            ' continues.
            ShowMessage("Any changes made to the read-only file will be discarded.", Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
        End If

        ' Runs after the save decision and before any of the clearing calls below.
        Call RebuildIndexes()

        If DataChangedFlag = True Then
            ' Output windows are cleared only when DataChangedFlag is set.
            ClearOutputWindows(False, True, False, False, True)

        End If

        ' Pipe materials, custom junctions, additional losses and scale table data are all
        ' released before closing, so the next open starts empty.
        Call ClearPipeMatsAndTree()
        Call ClearCustJctsAndTree()
        Call ClearAddLossAndTree()
        ClearScaleTableInfo()

        ' Tells the sizing panel that the workspace cost libraries changed, so it reloads before
        ' this form closes.
        FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceCostDBsChanged)

        Me.Close()

    End Sub


	Private Sub BTN_DeleteAddLossCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteAddLossCost.Click
		' Errors are trapped only when EXE_Mode is set; otherwise an error propagates to the
		' caller.
		If EXE_Mode Then On Error GoTo ERROR_HANDLER

        DeleteCostItems(GRD_AddLossCosts)
        ' Marks the grid as edited so its costs are written back before a rename or save.
        AddLossGridChanged = True

        ' Resets the cursor and the selection to row 0 of the grid.
        GRD_AddLossCosts.Row = 0
        GRD_AddLossCosts.RowSel = GRD_AddLossCosts.Row

ERROR_HANDLER:
		'do nothing
	End Sub


	Private Sub BTN_DeleteJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteJctCost.Click
		If EXE_Mode Then On Error GoTo ERROR_HANDLER

        DeleteCostItems(GRD_JctCosts)
        JctGridChanged = True

        GRD_JctCosts.Row = 0
        GRD_JctCosts.RowSel = GRD_JctCosts.Row

ERROR_HANDLER:
		'do nothing
	End Sub


	Private Sub BTN_DeleteMaterialCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteMaterialCost.Click
		If EXE_Mode Then On Error GoTo ERROR_HANDLER

        DeleteCostItems(GRD_MaterialCosts)
        ' Unlike the junction and additional-loss deletes, the material delete button is always
        ' disabled after a delete rather than recomputed from the grid.
        BTN_DeleteMaterialCost.Enabled = False
        MaterialGridChanged = True

        GRD_MaterialCosts.Row = 0
        GRD_MaterialCosts.RowSel = GRD_MaterialCosts.Row

ERROR_HANDLER:
		'do nothing
	End Sub


	Private Sub BTN_DeleteScaleTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteScaleTable.Click
		If EXE_Mode Then On Error GoTo ERROR_HANDLER

		Dim i As Integer
		Dim response As System.Windows.Forms.DialogResult
		Dim TableName As String
		Dim ErrMsg As String


		' Acts only when exactly one table is selected in the list view.
		If LVW_ScaleTables.SelectedItems.Count <> 1 Then Exit Sub
		TableName = LVW_ScaleTables.SelectedItems.Item(0).Text

		'alert the user if table is currently being used.
		If CostDB.TableIsUsed(TableName) = True Then
			ErrMsg = "Table '" & TableName & "' is currently used as a scale table for some junctions or materials."
			ErrMsg = ErrMsg & " Delete table?"
			' Both prompts default to No (Button2), so pressing Enter does not delete.
			response = Common_Mod.ShowMessage(ErrMsg, Global.System.Windows.Forms.MessageBoxButtons.YesNo, Global.System.Windows.Forms.MessageBoxIcon.Warning, Me, , System.Windows.Forms.MessageBoxDefaultButton.Button2)
		Else
			ErrMsg = "Delete '" & TableName & "' table?"
			response = Common_Mod.ShowMessage(ErrMsg, Global.System.Windows.Forms.MessageBoxButtons.YesNo, Global.System.Windows.Forms.MessageBoxIcon.Warning, Me, , System.Windows.Forms.MessageBoxDefaultButton.Button2)
		End If
		If response <> DialogResult.Yes Then Exit Sub

		' The table is removed from CostDB before the list item goes, while the name is still held
		' in TableName.
		CostDB.DeleteScaleTable("", TableName)


		LVW_ScaleTables.Items.Remove(LVW_ScaleTables.SelectedItems.Item(0))

		' Every cost item that referred to the deleted table, by size scale or by time scale, is
		' reset to "None".
		With CostDB
			For i = 1 To .NumberOfCostItems
				If .CostItem(i).SizeScaleTable = TableName Then
					.CostItem(i).SizeScaleTable = "None"
				End If
				If .CostItem(i).TimeScaleTable = TableName Then
					.CostItem(i).TimeScaleTable = "None"
				End If
			Next i
		End With

		'call only if ListIndex is not 0.  It it already 0 then, setting to 0 will not trigger a Click event
		If ActiveScaleTable <> 0 Then
			ActiveScaleTable = 0
		Else
			' When ActiveScaleTable is already 0, the list is either empty, so the scale table
			' display is reset directly, or the first remaining item is selected.
			If LVW_ScaleTables.Items.Count = 0 Then
				Call SetupScaleTable()
			Else
				LVW_ScaleTables.Items.Item(0).Selected = True
			End If
		End If

        ' The grids show table names as text, so each cell holding the old name becomes "(None)"
        ' to match the reset cost items.
        CommonControls.ReplaceTextInGrid(GRD_MaterialCosts, TableName, "(None)")
        CommonControls.ReplaceTextInGrid(GRD_JctCosts, TableName, "(None)")
        CommonControls.ReplaceTextInGrid(GRD_AddLossCosts, TableName, "(None)")

        ' The table list has changed, so the discrete table options are rechecked.
        Call CheckForEnableDiscreteTableOptions()

ERROR_HANDLER:
		'do nothing
	End Sub

	Private Sub BTN_EditTableGrid_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditTableGrid.Click

		' Drops the edit menu just below the button by offsetting it by the button's height.
		mEditGrid.Show(CType(Sender, System.Windows.Forms.Control), 0, CType(Sender, System.Windows.Forms.Button).Height)
	End Sub
	Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
		' The wait cursor is restored at the end of this handler.
		Me.Cursor = Windows.Forms.Cursors.WaitCursor
		' The menu is hidden before the chosen action runs, so it does not stay open during
		' dialogs such as import.
		mEditGrid.Hide()

		Select Case e.ClickedItem.Name
			Case mPaste.Name
				Call SpecWindowPasteMultipliers(GRD_ScaleTable, False)
			Case mClear.Name
				' Clears the text in rows 1 to the last row of columns 1 and 2; the fixed header
				' row and column 0 stay as they are.
				GRD_ScaleTable.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, 1, 1, GRD_ScaleTable.Rows - 1, 2) = ""
			Case mImport.Name
				Call SpecWindowImportMultipliers(GRD_ScaleTable, 0, False)
			Case mCopy.Name
				Call SpecWindowCopyMultipliers(GRD_ScaleTable, False, False)
				' After copying, the cursor moves back to the top-left cell.
				GRD_ScaleTable.Col = 0
				GRD_ScaleTable.Row = 0
			Case mChangeMaxDataPoints.Name
				Call ChangeMaxAllowedDataPoints(GRD_ScaleTable, Me)
		End Select
		Me.Cursor = Windows.Forms.Cursors.Default

	End Sub


	Private Sub BTN_NoneGlobal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NoneGlobal.Click
		Call SetGlobalMultipliersToUnity(True)
	End Sub

	Private Sub BTN_GetNominalID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_GetNominalID.Click

		Dim response As System.Windows.Forms.DialogResult
		Dim OK As Boolean
        Dim InnerDiameter As Single
        Dim ErrorMessage As String
        Dim NominalDiameterForm As NominalDiameter_Form

        ' The diameter can only go into column 1; any other cursor column is refused before the
        ' dialog opens.
        If GRD_ScaleTable.Col <> 1 Then
            ErrorMessage = "The cursor must be in the diameter column in order to insert a diameter."
            Common_Mod.ShowMessage(ErrorMessage, Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
            Exit Sub
        ElseIf NumberOfPipeMaterials = 0 Then
            ErrorMessage = "There are no materials in the pipe material library from which to choose. Cannot select a nominal diameter."
            Common_Mod.ShowMessage(ErrorMessage, Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        NominalDiameterForm = New NominalDiameter_Form

        NominalDiameterForm.LoadUserMats()

        With NominalDiameterForm

            .LoadUserMats()

            ' Tries to preselect "Steel - ANSI"; if that entry is not found, the first entry is
            ' chosen when the list has any.
            OK = CommonControls.Change_ComboBox_ListIndex(.CMB_Material, "Steel - ANSI", False, False, False)
            'if "Steel - ANSI" not in list because no standard pipe materials are present...
            If OK = False And .CMB_Material.RENVEVIAList.Count > 0 Then
                .CMB_Material.SelectedIndex = 0
            End If

            .ShowDiameter()
            response = .ShowDialog()

            If response = DialogResult.OK Then
                ' When the dialog's units match the table's units, the dialog text is copied
                ' unchanged into the grid's current cell.
                If CMB_ScaleTableUnits.Text = .CMB_InnerDiameterUnits.Text Then
                    GRD_ScaleTable.Text = .TXT_InnerDiameter.Text
                Else
                    ' Otherwise the entered diameter is multiplied by Units_Mod's feet-based
                    ' factors for the dialog unit and the table unit, using feet as the shared
                    ' step.
                    InnerDiameter = Units_Mod.Convert_From_Feet(CMB_ScaleTableUnits.Text) * Units_Mod.Convert_To_Feet(.CMB_InnerDiameterUnits.Text) * CSingle(.TXT_InnerDiameter.Text)

                    ' A converted value is written in the FormatStandard format, not as raw text.
                    GRD_ScaleTable.Text = FormatStandard(InnerDiameter, True)
                End If
            End If
            ' The dialog is disposed here whether the user pressed OK or not.
            .Dispose()

        End With


    End Sub

    Private Sub BTN_New_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_New.Click

        Dim j As Integer
		Dim i As Integer
		Dim success As Boolean
		Dim ErrMsg As String
		Dim PromptValue As Integer
		Dim response As System.Windows.Forms.DialogResult


		' PromptValue reports the choice from the engineering library prompt: 1 is cancel, 2 is
		' keep the current state, and anything else goes on to build a new library.
		Call PromptForEngDB(EngineeringDBFilename, True, PromptValue)

		If PromptValue = 1 Then 'user pressed cancel
			CostDBSaved = success
			LBL_NoDBMessage.Visible = True
			Exit Sub

		ElseIf PromptValue = 2 Then 'user asked to just leave it as-is.
			Exit Sub
		Else
			success = CostDBSaved


			' A save prompt is possible only if a library is already loaded; the conditions match
			' BTN_Close_Click.
			If CostDBLoaded = True Then
                ' This also prompts when only the scale table grid changed.
                ' Read-only libraries are never offered a save.
                If (CostDBSaved = False Or ScaleTableGridChanged) And Not LBL_ReadOnly.Visible Then
                    response = Common_Mod.ShowMessage("The Cost library has been modified. Do you want to save it?", Global.System.Windows.Forms.MessageBoxButtons.YesNoCancel, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
                    If response = DialogResult.Cancel Then Exit Sub
                    If response = DialogResult.Yes Then
                        BTN_Save_Click(BTN_Save, New System.EventArgs())
                        'if a save is not completely successful for any reason (user cancellation of overwrite,...)
                        ' we should not allow the user to exit.  At this point, a save should either be complete or a save should already have been done...(user should not be able to exit
                        '   until they have explicitly chosen not to save through the prompt this routine generates
                        If Not CostDBSaved Then Exit Sub
                        ' Besides an unsaved result, a save that the user cancelled also stops the
                        ' new library from being created.
                        If SaveCanceled Then Exit Sub
                    End If
                End If
				' Reached whenever a library was loaded and the new library goes ahead, so a stale
				' scale table edit cannot trigger a prompt later.
				ScaleTableGridChanged = False
			End If


            Call ClearPipeMatsAndTree()
            Call ClearCustJctsAndTree()
            Call ClearAddLossAndTree()
            ClearScaleTableInfo()

			TVW_Summary.Nodes.Clear()

            ' Grids and tables are rebuilt only after the old trees and scale table info are
            ' cleared.
            Call SetupGridsAndTables()

			Call SetGlobalMultipliersToUnity(False)

            ' Makes every tab after the first visible, then HideTabs hides the ones that should
            ' stay hidden, so no tab hidden by the last library stays hidden by mistake.
            For i = 1 To TAB_Specs.TabPages.Count - 1
                TAB_Specs.TabPages.Item(i).PageVisible = True
            Next i

            Call HideTabs()
            LBL_NoDBMessage.Visible = False

            Call SetFrameEnable(True)

            LBL_EngineeringFilename.Text = EngineeringDBFilename

            ' The description and source index come from the chosen engineering library file; the
            ' index is looked up from the description.
            EngDBDescription = GetDBName(EngineeringDBFilename, False)
            LBL_EngineeringDescription.Text = EngDBDescription
            EngDBSourceNum = GetDBIndex(EngDBDescription)

            TXT_Description.Text = ""
            EnableTextBox(TXT_Description, True, True, False)
            TXT_Notes.Text = ""

            ' Option groups are cleared before one default is checked: monetary cost type, and
            ' sort by material, size and type.
            ClearOptions(_FRM_TabFolder_0)
            OPT_CostType_Monetary.Checked = True
            Call LoadPipeMaterials()

            ClearOptions(FRM_Sort)
            OPT_Sort_MaterialSizeType.Checked = True
            Call LoadJctsInDB()
            Call FillJctTree()

            CostDB = Nothing

            ' A fresh CostMgr replaces the old one after the junctions are loaded and before the
            ' additional losses and scale tables are loaded.
            CostDB = New CostMgr

            Call LoadAddLosses()
            Call FillAddLossTree()
            Call LoadScaleTables()

            ' An empty new library counts as saved with no filename, so closing or starting
            ' another new library right away gives no prompt unless something is edited.
            CostDBFilename = "None"
            CostDBSaved = True
            CostDBLoaded = True
            TAB_Specs.SelectedTab = TAB_General
            PNL_Info.Visible = False
            BTN_Save.Enabled = True
            BTN_SaveAs.Enabled = True

        End If

    End Sub
	
	
	Friend Sub ClearCustJctsAndTree()
		If EXE_Mode Then On Error GoTo ERROR_HANDLER
        Dim j As Integer
        Dim i As Integer

        TVW_Junctions.Nodes.Clear()
		LBL_CurrentJunction.Text = "Current: "
		BTN_NewJctCost.Enabled = False


		' Releases each temporary custom junction from the highest index down to 1; with a count
		' of 0 the loop does nothing.
		For i = NumTempCustomJcts To 1 Step - 1
			TempCustomJct(i) = Nothing
		Next i

		' The count is reset so later code treats the junction list as empty.
		NumTempCustomJcts = 0

ERROR_HANDLER:
		'do nothing
	End Sub


    Private Sub BTN_NewAddLossCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewAddLossCost.Click
        If EXE_Mode Then On Error GoTo ERROR_HANDLER

        Dim CostColIndex As Integer

        AddLossGridChanged = True

        With GRD_AddLossCosts
            ' A new cost is a new column on the right; e.g. a grid with 3 columns becomes 4, the
            ' new index is 3 and the header reads "Cost #3".
            .Cols += 1
            CostColIndex = .Cols - 1
            .set_TextMatrix(0, CostColIndex, "Cost #" & ToSTR(CostColIndex))
            .set_TextMatrix(2, CostColIndex, GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeMaterial, True))

            ' Rows 6 to 13 get defaults: no table usage, cost per item, "NA" for cost class,
            ' resource and the start and end times, and an empty row 7.
            .set_TextMatrix(6, CostColIndex, GetTableUsageText(tableUsageEnum.tableUsageNone))
            .set_TextMatrix(8, CostColIndex, GetCostPerText(costperEnum.costperItem))
            .set_TextMatrix(9, CostColIndex, "NA") 'cost class
            .set_TextMatrix(7, CostColIndex, "")
            .set_TextMatrix(11, CostColIndex, "NA") 'resource

            ' The first pipe material (index 1) is the default with all sizes and types; with no
            ' materials these rows read "NA".
            If NumberOfPipeMaterials > 0 Then
                .set_TextMatrix(3, CostColIndex, PipeMaterialList(1).Name)
                .set_TextMatrix(4, CostColIndex, "All Sizes")
                .set_TextMatrix(5, CostColIndex, "All Types")
            Else
                .set_TextMatrix(3, CostColIndex, "NA")
                .set_TextMatrix(4, CostColIndex, "NA")
                .set_TextMatrix(5, CostColIndex, "NA")
            End If

            .set_TextMatrix(12, CostColIndex, "NA") 'start time
            .set_TextMatrix(13, CostColIndex, "NA") 'end time
            ' ColData "g0-id0" marks the column as not yet linked to a cost item in CostDB.
            .set_ColData(CostColIndex, "g0-id0") 'no cost item associated yet

            .set_ColWidth(CostColIndex, GetColWidth)
            .set_ColAlignment(CostColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter)
            .set_FixedAlignment(CostColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter)
            Call SetGridCellColors(GRD_AddLossCosts, CostColIndex)

            ' Selecting row 1 of the new column puts the user straight into editing it.
            .Select(1, CostColIndex)
        End With

        ' The delete button state is recomputed from the grid, not just enabled.
        BTN_DeleteAddLossCost.Enabled = EnableDeleteCostButton(GRD_AddLossCosts)

        ' The combo box indices are resynced so the editors match the new column.
        Call SetAddLossComboBoxIndices()

ERROR_HANDLER:
        Exit Sub

    End Sub


    Private Sub BTN_NewJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewJctCost.Click
        If EXE_Mode Then On Error GoTo ERROR_HANDLER

        Dim CostColIndex, JunctionType, TempCustomJctIndex As Integer

        ' A result of -1 means no custom junction could be resolved, so no column is added.
        TempCustomJctIndex = GetCustomJctIndex()
        If TempCustomJctIndex = -1 Then Exit Sub
        JunctionType = TempCustomJct(TempCustomJctIndex).JctType

        JctGridChanged = True

        With GRD_JctCosts
            .Cols += 1
            CostColIndex = .Cols - 1
            .set_TextMatrix(0, CostColIndex, "Cost #" & ToSTR(CostColIndex))
            .set_TextMatrix(2, CostColIndex, GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeMaterial, True))

            Select Case JunctionType
                ' For junction type 17 the material, size and type rows are always "NA", whatever
                ' the pipe library holds.
                Case 17
                    .set_TextMatrix(6, CostColIndex, GetTableUsageText(tableUsageEnum.tableUsageNone))
                    .set_TextMatrix(8, CostColIndex, GetCostPerText(costperEnum.costperItem))
                    .set_TextMatrix(9, CostColIndex, "NA") 'cost class
                    .set_TextMatrix(3, CostColIndex, "NA") 'material
                    .set_TextMatrix(4, CostColIndex, "NA") 'size
                    .set_TextMatrix(5, CostColIndex, "NA") 'type
                    .set_TextMatrix(7, CostColIndex, "")
                    .set_TextMatrix(11, CostColIndex, "NA") 'resource
                ' Every other junction type follows the additional-loss defaults, including the
                ' first pipe material when one exists.
                Case Else
                    .set_TextMatrix(6, CostColIndex, GetTableUsageText(tableUsageEnum.tableUsageNone))
                    .set_TextMatrix(8, CostColIndex, GetCostPerText(costperEnum.costperItem))
                    .set_TextMatrix(9, CostColIndex, "NA") 'cost class
                    .set_TextMatrix(7, CostColIndex, "")
                    .set_TextMatrix(11, CostColIndex, "NA") 'resource

                    If NumberOfPipeMaterials > 0 Then
                        .set_TextMatrix(3, CostColIndex, PipeMaterialList(1).Name)
                        .set_TextMatrix(4, CostColIndex, "All Sizes")
                        .set_TextMatrix(5, CostColIndex, "All Types")
                    Else
                        .set_TextMatrix(3, CostColIndex, "NA")
                        .set_TextMatrix(4, CostColIndex, "NA")
                        .set_TextMatrix(5, CostColIndex, "NA")
                    End If
            End Select

            .set_TextMatrix(12, CostColIndex, "NA") 'start time
            .set_TextMatrix(13, CostColIndex, "NA") 'end time
            .set_ColData(CostColIndex, "g0-id0") 'no cost item associated yet

            .set_ColWidth(CostColIndex, GetColWidth)
            .set_ColAlignment(CostColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter)
            .set_FixedAlignment(CostColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter)
            Call SetGridCellColors(GRD_JctCosts, CostColIndex)

            .Select(1, CostColIndex)
        End With

        BTN_DeleteJctCost.Enabled = EnableDeleteCostButton(GRD_JctCosts)

        Call SetJunctionComboBoxIndices()

ERROR_HANDLER:
        Exit Sub

    End Sub


    Private Sub BTN_NewMaterialCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewMaterialCost.Click
        If EXE_Mode Then On Error GoTo ERROR_HANDLER

        Dim CostColIndex As Integer

        MaterialGridChanged = True

        With GRD_MaterialCosts
            .Cols += 1
            CostColIndex = .Cols - 1
            .set_TextMatrix(0, CostColIndex, "Cost #" & ToSTR(CostColIndex))
            .set_TextMatrix(2, CostColIndex, GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeMaterial, True))
            ' Material costs default to cost per length; in this grid row 9 holds the cost basis
            ' (the first preferred unit) and row 10 holds cost class, unlike the other two grids.
            .set_TextMatrix(8, CostColIndex, GetCostPerText(costperEnum.costperLength))
            .set_TextMatrix(9, CostColIndex, ParameterData.PreferredUnits(0)) 'cost basis
            .set_TextMatrix(10, CostColIndex, "NA") 'cost class
            .set_TextMatrix(12, CostColIndex, "NA") 'start time
            .set_TextMatrix(13, CostColIndex, "NA") 'end time
            .set_ColData(CostColIndex, "g0-id0") 'no cost item associated yet

            .set_ColWidth(CostColIndex, GetColWidth)
            .set_ColAlignment(CostColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter)
            .set_FixedAlignment(CostColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter)
            Call SetGridCellColors(GRD_MaterialCosts, CostColIndex)

            .Select(1, CostColIndex)

        End With

        ' The material delete button stays disabled after adding, unlike the junction and
        ' additional-loss grids.
        BTN_DeleteMaterialCost.Enabled = False
        Call SetPipeMaterialComboBoxIndices()

ERROR_HANDLER:
        Exit Sub


    End Sub


    Private Sub BTN_RenameScaleTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RenameScaleTable.Click
        If EXE_Mode Then On Error GoTo ERROR_HANDLER

        Dim response As System.Windows.Forms.DialogResult
        Dim NewName As String
        Dim TableName As String
        Dim ErrMsg As String
        Dim RenameForm As General_Textbox_Form

        ' Like delete, rename acts only on a single selected table.
        If LVW_ScaleTables.SelectedItems.Count <> 1 Then Exit Sub
        TableName = LVW_ScaleTables.SelectedItems.Item(0).Text

        RenameForm = New General_Textbox_Form
        RenameForm.Text = "Rename Table"
        With RenameForm.TXT_Name
            .Text = TableName
        End With

        RenameForm.LBL_Header.Text = "New Table &Name:"
        RenameForm.ShowDialog(Me)

        If RenameForm.DialogResult <> DialogResult.OK Then
            RenameForm.Dispose()
            Exit Sub
        End If

        ' Leading and trailing spaces are trimmed before the empty check and before the duplicate
        ' check.
        NewName = RenameForm.TXT_Name.Text.Trim
        RenameForm.Dispose()

        If EmptyString(NewName) Then
            ErrMsg = "Invalid name. Please enter a different name."
            Common_Mod.ShowMessage(ErrMsg, Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        'update cost table in case just added a table for which no cost has yet been saved (in order to be included in the data objects)
        If MaterialGridChanged Then Call UpdatePipeMaterialCosts()
        If JctGridChanged Then Call UpdateJunctionCosts()
        If AddLossGridChanged Then Call UpdateAddLossCosts()

        Dim FoundIndex As Integer = CostDB.GetScaleTableIndex("", NewName)
        ' A clash counts only when the found index belongs to another table; renaming a table to
        ' its own name finds its own index and is allowed.
        If FoundIndex > 0 And FoundIndex <> CostDB.GetScaleTableIndex("", TableName) Then
            ErrMsg = "That name already exists. Please enter a different name."
            Common_Mod.ShowMessage(ErrMsg, Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        ' The rename goes to CostDB, the list item and every grid cell holding the old name, so
        ' all three stay in step.
        CostDB.RenameScaleTable("", TableName, NewName)
        LVW_ScaleTables.SelectedItems.Item(0).Text = NewName

        CommonControls.ReplaceTextInGrid(GRD_MaterialCosts, TableName, NewName)
        CommonControls.ReplaceTextInGrid(GRD_JctCosts, TableName, NewName)
        CommonControls.ReplaceTextInGrid(GRD_AddLossCosts, TableName, NewName)


ERROR_HANDLER:
        'do nothing
    End Sub


    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ScaleMultiplier.Click
        Dim i As Integer
        Dim j As Integer
        ' The starting value is below any cost the check at 590 accepts, so it marks that no base
        ' row was found.
        Dim basecost As Single = -1000001
        Dim CurrentCost As Single
        Dim BaseRow As Integer
        Dim ErrMsg As String

        With GRD_ScaleTable
            For i = 1 To .Rows - 1
                j = 2
                ' The base row must hold exactly the text "1" in the multiplier column (2). A
                ' value such as "1.00" does not match. The first such row with a non-empty, non-zero cost in
                ' column 3 wins.
                If .get_TextMatrix(i, j) = "1" Then
                    j = 3
                    If Not String.IsNullOrEmpty(.get_TextMatrix(i, j)) AndAlso CSingle(.get_TextMatrix(i, j)) <> 0 Then
                        basecost = CSingle(.get_TextMatrix(i, j))
                        BaseRow = i
                        Exit For
                    End If
                End If
            Next i

            ' Any found base cost is a non-zero value from the grid, so only the unchanged
            ' starting value ends here.
            If basecost < -1000000 Then
                ErrMsg = "No base cost found. Cannot calculate multipliers."
                ErrMsg = ErrMsg & vbNewLine & vbNewLine
                ErrMsg = ErrMsg & "To calculate multipliers, a base cost is obtained from the table row which has a multiplier of '1'"
                ErrMsg = ErrMsg & " in the Multiplier column and a non-zero cost in the adjacent cost column."
                Common_Mod.ShowMessage(ErrMsg, Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If

            ' Each other row with a cost gets cost divided by base cost; e.g. base 200 and cost
            ' 300 give 1.5, written as "1.50" since the format keeps 2 to 5 decimals.
            For i = 1 To .Rows - 1
                If i <> BaseRow Then
                    j = 3
                    ' Rows with an empty cost cell keep their current multiplier.
                    If Not String.IsNullOrEmpty(.get_TextMatrix(i, j)) Then
                        CurrentCost = CSingle(.get_TextMatrix(i, j)) / basecost
                        j = 2
                        .set_TextMatrix(i, j, Format(CurrentCost, "#####0.00###"))
                    End If
                End If
            Next i
        End With
    End Sub

#End Region
#End Region

End Class
