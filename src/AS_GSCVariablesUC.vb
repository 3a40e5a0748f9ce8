' Lets the user edit the goal-seek variables of a GoalSeekData copy in a nine-column flex grid,
' with one row per variable, and write them back. SetInitialInfo must run first: it sets the
' display strings, backs up the control data and Apply flags, builds the sorted junction and pipe
' lists, formats the grid and loads rows from VariablesData. All list cells share one combo
' editor: SetupEditor fills its list, and DropDownClosed writes the choice and cascades defaults
' into dependent columns. TransferData rebuilds every variable from the grid rows in order, while
' RestoreData puts back the saved Apply flags and control data. LoadFlag stays True during setup
' so handlers ignore changes made by the code itself.
Partial Friend Class AS_GSCVariablesUC
	Inherits System.Windows.Forms.UserControl
	''' <summary>
	''' True while the constructor or SetInitialInfo is running. BeforeEdit, SetupEditor, the
	''' display option handlers and Resize check it so that events raised by setup code do no work.
	''' </summary>
	Private LoadFlag As Boolean
	''' <summary>
	''' Grid row of the cell whose combo editor was last filled by SetupEditor. DropDownClosed reads
	''' it because the combo's own close event carries no row.
	''' </summary>
	Private FilledRow As Integer
	''' <summary>
	''' Grid column matching FilledRow, set in SetupEditor and read in DropDownClosed to decide
	''' which dependent columns to update.
	''' </summary>
	Private FilledCol As Integer
	Private FilledGoalRow As Integer
	Private FilledGoalCol As Integer

    ''' <summary>
    ''' Column layout of GRD_Variables: 0 is the row-number column, 1 the Apply checkbox, 2 to 6
    ''' describe the object, parameter and link, and 7 and 8 hold the optional bounds.
    ''' SetupGridVariable sets Cols to 9, one more than grdVarColMax. Several methods use the raw
    ''' numbers 1 to 8 instead of these names, so reordering the enum also means changing those
    ''' literals.
    ''' </summary>
    Private Enum grdVarColEnum
        grdVarColFixed = 0
        grdVarColApply
        grdVarColObjType
        grdVarColObjSpecificType
        grdVarColObjTag
        grdVarColObjParameter
        grdVarColObjLinkTag
        grdVarColObjLowerBound
        grdVarColObjUpperBound
        grdVarColMax = grdVarColObjUpperBound
    End Enum
	''' <summary>
	''' Number of used entries in JctIndicesSorted, filled by CommonSort.SortedObjects in
	''' SetupSortedObjects.
	''' </summary>
	Private NumJctIndices As Integer
	''' <summary>
	''' Number of used entries in PipeIndicesSorted, filled the same way as NumJctIndices.
	''' </summary>
	Private NumPipeIndices As Integer
	''' <summary>
	''' Count of 1-based entries used in GroupsSortedValidMaxMinGoals and
	''' GroupSortedMaxMinGoalTypes.
	''' </summary>
	Private NumValidGroupMaxMinGoals As Integer
	''' <summary>
	''' Count of 1-based entries used in GroupsSortedValidSumGoals.
	''' </summary>
	Private NumValidGroupSumGoals As Integer
	''' <summary>
	''' Junction entries in tag-registry sort order. A positive value is a junction index into
	''' JctObj, a negative value n refers to JctTagRegister entry |n| - 1, and zero entries are
	''' skipped by every loop here.
	''' </summary>
	Private JctIndicesSorted() As Integer
	''' <summary>
	''' Pipe entries in tag-registry sort order, built for all pipes and read by
	''' BuildComboListVariables and GetObjNameAndNumber.
	''' </summary>
	Private PipeIndicesSorted() As Integer
	''' <summary>
	''' Names of leaf groups that hold only pipes or only junctions of one type, kept 1-based and
	''' sorted together with GroupSortedMaxMinGoalTypes.
	''' </summary>
	Private GroupsSortedValidMaxMinGoals() As String
	''' <summary>
	''' Parallel to GroupsSortedValidMaxMinGoals: 0 for a pipe-only group, otherwise the junction
	''' type that Common_Mod.GetGroupType returned.
	''' </summary>
	Private GroupSortedMaxMinGoalTypes() As Integer
	''' <summary>
	''' Names of leaf groups holding any pipes or junctions, 1-based and sorted alphabetically.
	''' </summary>
	Private GroupsSortedValidSumGoals() As String
	''' <summary>
	''' Count of junction type names in JctTypesSortedValidVariables, which is also the last valid
	''' index of that array.
	''' </summary>
	Private NumJctTypesSortedValidVariables As Integer
	''' <summary>
	''' Names of junction types that can be variables and exist in the model, 1-based and sorted by
	''' name. Item 1 is the default type when a row is switched to Junction.
	''' </summary>
	Private JctTypesSortedValidVariables() As String
	''' <summary>
	''' Count of names in JctTypesSortedValidGoals.
	''' </summary>
	Private NumJctTypesSortedValidGoals As Integer
	''' <summary>
	''' Names of junction types that can carry goals and exist in the model, 1-based and sorted by
	''' name.
	''' </summary>
	Private JctTypesSortedValidGoals() As String

    ''' <summary>
    ''' Display strings for the grid cells. Methods compare cell text against these values, so they
    ''' must be set in SetInitialInfo before any row is loaded or edited. JunctionConstant and
    ''' JctConstant hold the same text.
    ''' </summary>
    Private JunctionConstant As String
	Private PipeConstant As String
	Private JctConstant As String
	Private GroupConstant As String
	Private GroupMaxMinConstant As String
	Private GroupSumConstant As String
	''' <summary>
	''' Text of a Link To cell with no link. TransferGSCParameters turns it into LinkTag 0, and
	''' CalcNumAppliedVariables counts only rows that show it.
	''' </summary>
	Private NullConstant As String
	Private PointConstant As String
	Private DifferentialConstant As String
	Private InletConstant As String
	Private OutletConstant As String
	Private EqualConstant As String
	Private GreaterConstant As String
	Private LesserConstant As String
	''' <summary>
	''' Shown in the Junction Type column of pipe rows. GRD_Variables_BeforeEdit cancels edits of
	''' any cell holding the same "NA" text.
	''' </summary>
	Private NAConstant As String

	' Make global so can be shared with Cut command
	Private GSCOptimizationBack As Optimization_Mod.OptimizationInfo
	' Backup of Apply field
	Private VarBack() As Boolean
	''' <summary>
	''' Apply flags of the goals, indexed 1 to NumGoals, saved by BackupData and written back by
	''' RestoreData. VarBack holds the same for variables.
	''' </summary>
	Private GoalBack() As Boolean

    ''' <summary>
    ''' Working copy that the grid loads from and TransferData writes back into, built in the
    ''' constructor.
    ''' </summary>
    Friend VariablesData As AnalysisSetup.GoalSeekData

    ''' <summary>
    ''' Builds the control around a new GoalSeekData filled by CopyMeFrom from VariablesDataIn with
    ''' all sections, so grid edits go into VariablesData rather than the caller's object. LoadFlag
    ''' is set before InitializeComponent so events raised while the designer builds the controls
    ''' are ignored.
    ''' </summary>
    Friend Sub New(ByVal VariablesDataIn As AnalysisSetup.GoalSeekData)

        ' This call is required by the Windows Form Designer.
        LoadFlag = True
        InitializeComponent()
        ' Sets the foreground colour of the whole control to the system window text colour.
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        VariablesData = New AnalysisSetup.GoalSeekData
        VariablesData.CopyMeFrom(VariablesDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
    End Sub

    ''' <summary>
    ''' Prepares the control for display, and its order matters. The display strings come first
    ''' because every later step compares cell text with them. Deleted tags and unused goal-seek
    ''' tags are cleared before BackupData so the backup matches the cleaned data. The sorted lists
    ''' and grid layout are built before LoadGSCVariables fills rows, and LoadFlag is cleared only
    ''' at the end.
    ''' </summary>
    Friend Sub SetInitialInfo()

        LoadFlag = True
        ' Applies the shared form styles before any grid content is built.
        CommonControls.SetFormStyles(Me, 0)

        JunctionConstant = "Junction"
        PipeConstant = "Pipe"
        JctConstant = "Junction"
        GroupConstant = "Group"
        GroupMaxMinConstant = "Group Max/Min"
        GroupSumConstant = "Group Sum"
        NullConstant = "(None)"
        PointConstant = "Point"
        DifferentialConstant = "Differential"
        InletConstant = "Inlet"
        OutletConstant = "Outlet"
        EqualConstant = "="
        GreaterConstant = ">="
        LesserConstant = "<="
        NAConstant = "NA"
        ' Setting this option raises CheckedChanged, which does nothing here because LoadFlag is
        ' still True.
        OPT_DisplayVariables_All.Checked = True

        ' Init backup of BHT settings (for Workspace deletes).
        GSCOptimizationBack.Initialize()

        ' Passing False to CleanUpDeletedTags for both registers runs before ClearAllUnusedTags
        ' and BackupData, so the tag state used later is already tidied.
        ComponentData.JctTagRegister.CleanUpDeletedTags(False)
        ComponentData.PipeTagRegister.CleanUpDeletedTags(False)

        VariablesData.GoalSeekManager.ClearAllUnusedTags()

        ' Must run before any grid edit so that RestoreData can undo Apply changes and control
        ' data changes.
        BackupData()
        SetupSortedObjects()
        SetupGridVariable()
        LoadGSCVariables()
        ' Puts the cursor on the first data cell when at least one variable was loaded.
        With GRD_Variables
            If .Rows > 1 Then .Select(1, 1)
        End With

        ' When the model has no pipes or no junctions, a darkened overlay with a message panel is
        ' drawn over the control.
        If GlobalDeclarations.MaxPipeIndex = 0 Or GlobalDeclarations.MaxJctIndex = 0 Then RefreshOverlay()

        ' Cleared last, so the handlers that check LoadFlag start responding to user edits only
        ' after setup is complete.
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Returns VariablesData to the snapshot taken by BackupData at setup, discarding Apply flag
    ''' and control data changes.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Restore pre-form settings (for Workspace deletes).
        RestoreData()
    End Sub
    ''' <summary>
    ''' After a Yes answer, truncates the grid to the header row. The label visibility follows the
    ''' resulting row count. DOTCtrlData(26).ParamVal is set to 0 whether the user answered Yes or
    ''' No, and even when the grid was already empty.
    ''' </summary>
    Private Sub BTN_DeleteAllVariables_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteAllVariables.Click

        Dim ResponseStr As String
        Dim Resp As DialogResult

        With GRD_Variables
            ' Rows counts the header, so Rows > 1 means at least one variable row exists.
            If .Rows > 1 Then
                ResponseStr = "Delete all variables?"
                Resp = Common_Mod.ShowMessage(ResponseStr, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                If Resp = DialogResult.Yes Then .Rows = 1
            End If

            If .Rows < 2 Then
                LBL_VariableInfo.Visible = False
            Else
                LBL_VariableInfo.Visible = True
            End If

            VariablesData.GoalSeekControl.DOTCtrlData(26).ParamVal = 0
        End With
    End Sub

    ''' <summary>
    ''' Removes the current row after confirmation and renumbers column 0 so the numbers stay
    ''' consecutive. Row 0 is the header, so a Row of 0 means nothing is selected.
    ''' </summary>
    Private Sub BTN_DeleteVariable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteVariable.Click
        Dim ResponseStr As String
        Dim Resp As DialogResult
        With GRD_Variables
            If .Row > 0 Then
                ResponseStr = "Delete Row " & ToSTR(.Row) & "?"
                Resp = Common_Mod.ShowMessage(ResponseStr, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)

                If Resp = DialogResult.Yes Then
                    .RemoveItem(.Row)
                    ' Without this, the row numbers below a deleted row would keep their old
                    ' values, for example 1, 3, 4 after deleting row 2 of four.
                    ResetGridIndices(GRD_Variables)
                End If
            Else
                Common_Mod.ShowMessage("No row is selected for deletion.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If

            If .Rows < 2 Then
                LBL_VariableInfo.Visible = False
            Else
                LBL_VariableInfo.Visible = True
            End If


            ' DOTCtrlData(26).ParamVal is reset to 0 when NumberOfSelectedItemsInGrid returns
            ' fewer than 2 for column 1, mirroring the reset in BTN_DeleteAllVariables_Click.
            If CommonControls.NumberOfSelectedItemsInGrid(GRD_Variables, 1) < 2 Then
                VariablesData.GoalSeekControl.DOTCtrlData(26).ParamVal = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds a new row through BTN_NewVariable_Click and copies the source row into it. The Apply
    ''' state and the text and data flags of columns 2 to 8 are copied, so the bounds set by
    ''' AddDefaultVariableBounds are overwritten. RowData is not copied, so the new row has no
    ''' VariableID and TransferGSCParameters gives it a fresh one.
    ''' </summary>
    Private Sub BTN_DuplicateVariable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DuplicateVariable.Click
        Dim NewRow As Integer
        Dim i As Integer
        Dim SourceRow As Integer

        With GRD_Variables
            ' Rows = 1 means only the header exists. With no selection and more than one data row,
            ' there is no way to pick a source row.
            If .Rows = 1 Then
                Common_Mod.ShowMessage("Nothing to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            ElseIf .Row = 0 And .Rows > 2 Then
                Common_Mod.ShowMessage("Please first select a row to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            Else
                ' With exactly one data row (Rows = 2) and no selection, that row is the only
                ' possible source, so it is used without asking.
                If .Row = 0 And .Rows = 2 Then
                    SourceRow = 1
                Else
                    SourceRow = .Row
                End If

                ' The source row is fixed before this call because BTN_NewVariable_Click selects
                ' the new last row and changes .Row.
                BTN_NewVariable_Click(BTN_NewVariable, New System.EventArgs())
                NewRow = .Rows - 1
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 1, NewRow, 1) = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, SourceRow, 1, SourceRow, 1)
                For i = 2 To 8

                    .TextMatrix(NewRow, i) = .TextMatrix(SourceRow, i)

                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, i, NewRow, i) = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, SourceRow, i, SourceRow, i)

                Next i
            End If
        End With
    End Sub

    ''' <summary>
    ''' Called from GSCForm_KeyDown when F1 is pressed and has no body, so the key has no visible
    ''' effect here.
    ''' </summary>
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

    End Sub
	''' <summary>
	''' Appends a row with defaults: Apply checked, Junction as the object type, the first sorted
	''' valid junction type that has components, the first junction of that type, the default
	''' parameter, no link and the default bounds. Each editable cell also gets a data flag of "1"
	''' or "0" next to its text. The method ends with the new row selected.
	''' </summary>
	Private Sub BTN_NewVariable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewVariable.Click
		Dim i As Integer
		Dim NewRow As Integer
		Dim JctType As Integer
		Dim JctIndex As Integer

		' In EXE_Mode, runtime errors in this handler are skipped and execution goes on to the
		' next statement.
		If EXE_Mode Then On Error Resume Next

		With GRD_Variables
			.Rows = .Rows + 1
			NewRow = .Rows - 1

			.TextMatrix(NewRow, grdVarColEnum.grdVarColFixed) = ToSTR(NewRow)
			.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColFixed, NewRow, grdVarColEnum.grdVarColFixed) = "0"

			.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, grdVarColEnum.grdVarColApply, NewRow, grdVarColEnum.grdVarColApply) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
			.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColApply, NewRow, grdVarColEnum.grdVarColApply) = "0"
			.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, NewRow, grdVarColEnum.grdVarColApply, NewRow, grdVarColEnum.grdVarColApply) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter

			.TextMatrix(NewRow, grdVarColEnum.grdVarColObjType) = JunctionConstant
			.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjType, NewRow, grdVarColEnum.grdVarColObjType) = "1"

			' Walks the sorted type names and takes the first whose
			' ComponentData.NumberOfComponentTypes is non-zero. For example, if item 1 has no
			' components and item 2 has some, item 2 is used. If none qualify, JctType stays 0 and
			' the specific type, tag and parameter cells are left blank with data flag "0".
			If NumJctTypesSortedValidVariables > 0 Then
				Dim JctTypeIndexToUse As Integer = 0
				Dim t As Integer
				t = NumJctTypesSortedValidVariables
				For i = 1 To t
					JctType = ComponentData.GetJctTypeFromName(JctTypesSortedValidVariables(i))
					If ComponentData.NumberOfComponentTypes(JctType) <> 0 Then
						JctTypeIndexToUse = i
						Exit For
					End If
				Next i
				If JctTypeIndexToUse > 0 Then
					.TextMatrix(NewRow, grdVarColEnum.grdVarColObjSpecificType) = JctTypesSortedValidVariables(JctTypeIndexToUse)
					JctType = ComponentData.GetJctTypeFromName(JctTypesSortedValidVariables(JctTypeIndexToUse))
					.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjSpecificType, NewRow, grdVarColEnum.grdVarColObjSpecificType) = "1"
				Else
					JctType = 0
					.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjSpecificType, NewRow, grdVarColEnum.grdVarColObjSpecificType) = "0"
				End If
			Else
				JctType = 0
				.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjSpecificType, NewRow, grdVarColEnum.grdVarColObjSpecificType) = "0"
			End If

			If JctType > 0 Then
				' ForceExistenceInScenario True limits the search to junctions in JctObj. The
				' result is a position in JctIndicesSorted, not a junction index, so it is mapped
				' through that array. Because the literal 1 is passed ByRef, the advanced
				' StartingIndex is discarded.
				JctIndex = GetFirstJctIndexOfType(JctType, True, 1)
				.TextMatrix(NewRow, grdVarColEnum.grdVarColObjTag) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, JctIndicesSorted(JctIndex), NumJctIndices, JctIndicesSorted)
				.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjTag, NewRow, grdVarColEnum.grdVarColObjTag) = "1"
			Else
				.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjTag, NewRow, grdVarColEnum.grdVarColObjTag) = "0"
			End If

			If JctType > 0 Then
				' Index -1 asks GetGSCVarText for the default parameter text of this junction
				' type.
				.TextMatrix(NewRow, grdVarColEnum.grdVarColObjParameter) = Optimization_Mod.GetGSCVarText(JctType, -1)
				.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjParameter, NewRow, grdVarColEnum.grdVarColObjParameter) = "1"
			Else
				.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjParameter, NewRow, grdVarColEnum.grdVarColObjParameter) = "0"
			End If

			' New rows start unlinked, and the data flag still marks the Link To cell as editable.
			.TextMatrix(NewRow, grdVarColEnum.grdVarColObjLinkTag) = NullConstant
			.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NewRow, grdVarColEnum.grdVarColObjLinkTag, NewRow, grdVarColEnum.grdVarColObjLinkTag) = "1"

			.AutoSizeCols(grdVarColEnum.grdVarColObjType, grdVarColEnum.grdVarColObjUpperBound, 20)

			If .Rows >= 2 Then
				LBL_VariableInfo.Visible = True
			Else
				LBL_VariableInfo.Visible = False
			End If

		End With

		' Fills columns 7 and 8 from the junction type and parameter just chosen. This has to run
		' after the tag and parameter cells are set, because it reads both.
		AddDefaultVariableBounds(NewRow)
		'Select Last Row
		With GRD_Variables
            If .Rows > 1 Then
                .Select(.Rows - 1, grdVarColEnum.grdVarColObjType)
            End If
        End With

	End Sub


	''' <summary>
	''' Commits the grid to VariablesData and refreshes dependent displays. It always returns True.
	''' When ShowMessages is set, goal seek is not in use, and there is at least one applied goal
	''' and one applied unlinked variable, it offers to switch goal seeking on and tells the parent
	''' AnalysisSetup_Form to do so.
	''' </summary>
	Friend Function TransferData(ByVal ShowMessages As Boolean) As Boolean

		Dim ResponseStr As New System.Text.StringBuilder
		Dim Resp As DialogResult
		Dim frmAnalysisSetupt As AnalysisSetup_Form

		' Rebuilds the variable list from the grid before anything below counts applied goals or
		' variables or sets object indices.
		TransferGSCParameters()

		If ShowMessages Then
			'And if the GSC Goal window is active then display a message
			If FORMMDI.gscAccess <> GlobalDeclarations.gscAccessEnum.gscAccessUse Then
				' CalcNumAppliedVariables counts only checked rows with no link, so a setup made
				' only of linked variables does not trigger the prompt.
				If CalcNumAppliedGoals() > 0 And CalcNumAppliedVariables() > 0 Then
                    ResponseStr.AppendLine("Goal seeking is currently being ignored. Select 'Goal Seek and Control' on the Analysis menu to use goal seeking.")
                    ResponseStr.AppendLine()
                    ResponseStr.AppendLine("Would you like goal seeking to be turned on right now?")
					Resp = Common_Mod.ShowMessage(ResponseStr.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
					If Resp = DialogResult.Yes Then
						FORMMDI.gscAccess = GlobalDeclarations.gscAccessEnum.gscAccessUse
						' Me.ParentForm is cast to AnalysisSetup_Form, so this prompt path needs
						' that form type as the host.
						frmAnalysisSetupt = CType(Me.ParentForm, AnalysisSetup_Form)
						Call frmAnalysisSetupt.SetGSCFromIgnoreToUse()
					End If
				End If
			End If
		End If

		' Object indices and GSC status are recalculated from the variables TransferGSCParameters
		' just wrote.
		VariablesData.GoalSeekManager.SetObjectIndices()
        VariablesData.GoalSeekManager.SetGSCStatus()

        ' With the model data window active, its goal-seek section is refilled. The workspace
        ' window needs nothing, and any other active window sets WorkspaceChangeFlag.
        Select Case FORMMDI.PrimaryWindowActive
			Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                ModelData_Mod.FillMDGSC()
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                'no action
            Case Else
				WorkspaceChangeFlag = True
        End Select

        ' Marks the model as not saved using the value that keeps existing output.
        ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput 'moved here to prevent .Clear when data comes back here

        ' The error panel appears whenever VariablesData reports any undefined text for the
        ' variables section.
        If VariablesData.GSCUndefinedText(AnalysisSetup.Section.GSC_Variables).Length > 0 Then
            PNL_Errors.Visible = True
        Else
            PNL_Errors.Visible = False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Discards all variables in VariablesData and adds one per grid row, top to bottom. The grid
    ''' order, including moves made with the up and down buttons, therefore becomes the variable
    ''' order. Every field is parsed back from the displayed text, so the text written by
    ''' LoadGSCVariables and the editors is the only source.
    ''' </summary>
    Private Sub TransferGSCParameters()
        Dim Row As Integer
        Dim Col As Integer
        Dim VariableLinkText As String
        Dim JctType As Integer
        Dim ParameterText As String
        Dim ModelingFunctionText As String
        Dim ScenarioNum As Integer

        VariablesData.GoalSeekManager.ClearVariables()

        With GRD_Variables
            For Row = 1 To (.Rows - 1)

                Col = VariablesData.GoalSeekManager.AddVariable()
                ' RowData holds the VariableID that LoadGSCVariables stored. Rows added in this
                ' session have none, so CInt gives 0 and a new ID is taken from
                ' GetNextVaraibleIDToUse.
                Dim VarID As Integer = CInt(.RowData(Row))
                If VarID > 0 Then
                    VariablesData.GoalSeekManager.VariableObj(Col).VariableID = VarID
                Else
                    VariablesData.GoalSeekManager.VariableObj(Col).VariableID = VariablesData.GoalSeekManager.GetNextVaraibleIDToUse
                End If

                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    VariablesData.GoalSeekManager.VariableObj(Col).Apply = True
                Else
                    VariablesData.GoalSeekManager.VariableObj(Col).Apply = False
                End If

                ' Junction rows store the junction type number from column 3 as ObjectType, and
                ' pipe rows store 0. LoadGSCVariables uses the same convention to tell them apart.
                Select Case .TextMatrix(Row, 2)
                    Case JunctionConstant
                        VariablesData.GoalSeekManager.VariableObj(Col).ObjectType = ComponentData.GetJctTypeFromName((.TextMatrix(Row, 3)))
                    Case PipeConstant
                        VariablesData.GoalSeekManager.VariableObj(Col).ObjectType = 0
                End Select

                ' The numeric tag is parsed from the column 4 text with the same
                ' RemoveEndParentheticalString, Trim and RightX chain used by GetJctIndexForRow,
                ' then converted by CInteger.
                VariableLinkText = RemoveEndParentheticalString(.TextMatrix(Row, 4))

                VariableLinkText = VariableLinkText.Trim
                If VariablesData.GoalSeekManager.VariableObj(Col).ObjectType >= 0 Then VariableLinkText = RightX(VariableLinkText, 1)
                VariablesData.GoalSeekManager.VariableObj(Col).ObjectTag = CInteger(VariableLinkText, False)

                JctType = ComponentData.GetJctTypeFromName((.TextMatrix(Row, 3)))

                ' The parameter index is looked up from its column 5 text within the type named in
                ' column 3.
                VariablesData.GoalSeekManager.VariableObj(Col).ParameterType = Optimization_Mod.GetGSCVarIndexFromText(JctType, (.TextMatrix(Row, 5)))

                ' A link cell showing NullConstant becomes LinkTag 0, and any other link text is
                ' parsed the same way as the object tag.
                If .TextMatrix(Row, 6) = NullConstant Then
                    VariablesData.GoalSeekManager.VariableObj(Col).LinkTag = 0
                Else
                    VariableLinkText = RemoveEndParentheticalString(.TextMatrix(Row, 6)).Trim
                    VariableLinkText = RightX(VariableLinkText, 1)
                    VariablesData.GoalSeekManager.VariableObj(Col).LinkTag = CInt(CSingle(VariableLinkText, False, False))
                End If

                ' Blank bound cells are stored as the value from GetSpecialOutputFlags(3).
                ' LoadGSCVariables writes a bound back into the grid only when it is greater than
                ' GetSpecialOutputFlags(0).
                If Not String.IsNullOrEmpty(.TextMatrix(Row, 7)) Then
                    VariablesData.GoalSeekManager.VariableObj(Col).BoundLower = CSingle(.TextMatrix(Row, 7), False, False)
                Else
                    VariablesData.GoalSeekManager.VariableObj(Col).BoundLower = CSng(Common_Mod.GetSpecialOutputFlags(3, False))
                End If
                If Not String.IsNullOrEmpty(.TextMatrix(Row, 8)) Then
                    VariablesData.GoalSeekManager.VariableObj(Col).BoundUpper = CSingle(.TextMatrix(Row, 8), False, False)
                Else
                    VariablesData.GoalSeekManager.VariableObj(Col).BoundUpper = CSng(Common_Mod.GetSpecialOutputFlags(3, False))
                End If
            Next Row
        End With

    End Sub

    ''' <summary>
    ''' Opens the mEditGrid menu directly below the button, aligned with its left edge.
    ''' </summary>
    Private Sub BTN_SameAsParent_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click

        mEditGrid.Show(CType(Sender, Control), 0, CType(Sender, Button).Height)

    End Sub

    ''' <summary>
    ''' Both menu items have empty cases, and OverwriteGSCFlag is never assigned, so it stays 0. Any
    ''' item click therefore reloads the grid from VariablesData, which drops unsaved grid edits,
    ''' while the wait cursor is shown.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Dim OverwriteGSCFlag As Integer

        Me.Cursor = Cursors.WaitCursor
        Select Case e.ClickedItem.Name
            Case mVariables.Name
            Case mGoals.Name
        End Select

        If OverwriteGSCFlag = 1 Or OverwriteGSCFlag = 0 Then
            LoadGSCVariables()
        End If
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the spec window for the object in the double-clicked row. Column 2 decides between
    ''' pipe and junction, and the tag in column 4 is resolved to an index. Header rows and tags
    ''' that do not resolve to an index above zero do nothing. The other index is set to 0 so the
    ''' workspace opens only the chosen object.
    ''' </summary>
    Private Sub GRD_Variables_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_Variables.DoubleClick
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim Row As Integer

        Row = GRD_Variables.Row
        If Row = 0 Then Exit Sub


        JctIndex = 0
        PipeIndex = 0

        Select Case GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjType)
            Case PipeConstant
                PipeIndex = GetPipeIndexForRow(GRD_Variables, Row, grdVarColEnum.grdVarColObjTag)
                If PipeIndex <= 0 Then Exit Sub

            Case Else
                JctIndex = GetJctIndexForRow(GRD_Variables, Row, grdVarColEnum.grdVarColObjTag)
                If JctIndex <= 0 Then Exit Sub

        End Select

        With FORMWorkspace
            .WorkspaceJctIndex = JctIndex
            .WorkspacePipeIndex = PipeIndex
        End With

        Workspace_Mod.OpenSpecWindow(-1, -1, GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump)


    End Sub


    ''' <summary>
    ''' Updates the move buttons from the current row on every press. A right click on the
    ''' row-number column of a data row then shows the select-data popup for that row's pipe or
    ''' junction, and GRD_Variables_MouseUp hides it again.
    ''' </summary>
    Private Sub GRD_Variables_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_Variables.MouseDown
		Dim Row As Integer
		Dim JctIndex As Integer
		Dim PipeIndex As Integer
		Dim Col As Integer

		If EXE_Mode Then On Error Resume Next

		' Converts the click position to a grid cell so the popup responds to where the mouse is,
		' not to the selected cell.
		Col = CommonControls.GridColForX(GRD_Variables, eventArgs.X)
		Row = CommonControls.GridRowForY(GRD_Variables, eventArgs.Y)

		With GRD_Variables
			' Up is disabled on the first data row and Down on the last. With a single data row
			' both end up disabled.
			If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If
			If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
		End With

		If eventArgs.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
		' Only the row-number column opens the popup. Clicks on data columns are left to the
		' grid's normal editing.
		If Col > 0 Then Exit Sub
		If Row = 0 Then Exit Sub

		JctIndex = 0
		PipeIndex = 0

		With GRD_Variables
			Select Case .TextMatrix(Row, grdVarColEnum.grdVarColObjType)
				Case PipeConstant
					PipeIndex = GetPipeIndexForRow(GRD_Variables, Row, grdVarColEnum.grdVarColObjTag)
					If PipeIndex <= 0 Then Exit Sub

				Case Else
					JctIndex = GetJctIndexForRow(GRD_Variables, Row, grdVarColEnum.grdVarColObjTag)
					If JctIndex <= 0 Then Exit Sub

			End Select

			If JctIndex > 0 Then
                Workspace_Mod.globalToolTipShow(ComponentData.objtypesEnum.objtypeJct, JctObj(JctIndex).Number, GRD_Variables, PopUpConstants.popupSelectData, False)
            ElseIf PipeIndex > 0 Then
                Workspace_Mod.globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, PipeObj(PipeIndex).Number, GRD_Variables, PopUpConstants.popupSelectData, False)
            End If
		End With

	End Sub


    ''' <summary>
    ''' Lets Ctrl+K pass through untouched and maps F1 to the help handler.
    ''' </summary>
    Private Sub GSCForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            'This check is done so that the control_K keydown is not trapped in formmdi keydown.
        Else
            If KeyCode = Keys.F1 Then BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Completes layout at load time. It sizes the grid, decides how BTN_SameAsParent appears, and
    ''' attaches CMB_VariableEditor to columns 2 to 6, so those cells are edited only through the
    ''' combo. The Apply and bound columns keep the grid's default editors.
    ''' </summary>
    Private Sub GSCForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' In EXE_Mode, runtime errors in this handler are skipped and execution goes on to the
        ' next statement.
        If EXE_Mode Then On Error Resume Next

        System.Windows.Forms.Cursor.Current = Cursors.Default

        SetFonts(Me)
        SizeGridGeneric(GRD_Variables, 10, 0, False, False)
        GRD_Variables.AutoSizeCols(grdVarColEnum.grdVarColObjType, grdVarColEnum.grdVarColObjUpperBound, 20)

        'copy from (other scenario) is disabled if you are dealing with the first one
        If ComplexityLevel >= 100 Then
            BTN_SameAsParent.Visible = False
        Else
            If ComponentData.ScenarioMgr.CurrentNumber = 1 Then BTN_SameAsParent.Enabled = False
        End If

        'Editors for SetupEditor
        DirectCast(GRD_Variables.ColumnCollection(grdVarColEnum.grdVarColObjType), C1.Win.C1FlexGrid.RowCol).Editor = Me.CMB_VariableEditor
        DirectCast(GRD_Variables.ColumnCollection(grdVarColEnum.grdVarColObjSpecificType), C1.Win.C1FlexGrid.RowCol).Editor = Me.CMB_VariableEditor
        DirectCast(GRD_Variables.ColumnCollection(grdVarColEnum.grdVarColObjTag), C1.Win.C1FlexGrid.RowCol).Editor = Me.CMB_VariableEditor
        DirectCast(GRD_Variables.ColumnCollection(grdVarColEnum.grdVarColObjParameter), C1.Win.C1FlexGrid.RowCol).Editor = Me.CMB_VariableEditor
        DirectCast(GRD_Variables.ColumnCollection(grdVarColEnum.grdVarColObjLinkTag), C1.Win.C1FlexGrid.RowCol).Editor = Me.CMB_VariableEditor

    End Sub

    ''' <summary>
    ''' Resets the grid to just its header row with nine columns and writes the column captions. Any
    ''' rows already present are dropped, so it must run before LoadGSCVariables and not after.
    ''' </summary>
    Private Sub SetupGridVariable()

        Dim Col As Integer
        Dim Row As Integer

        With GRD_Variables
            .Rows = 1
            .Cols = 9

            Row = 0
            .TextMatrix(Row, grdVarColEnum.grdVarColApply) = "Apply"
            .TextMatrix(Row, grdVarColEnum.grdVarColObjType) = "Object Type"
            .TextMatrix(Row, grdVarColEnum.grdVarColObjSpecificType) = "Junction Type"
            .TextMatrix(Row, grdVarColEnum.grdVarColObjTag) = "Object Number" & vbCrLf & "and Name"
            .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter) = "Variable" & vbCrLf & "Parameter"
            .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) = "Link To"
            .TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "Lower Bound" & vbCrLf & "(Optional)"
            .TextMatrix(Row, grdVarColEnum.grdVarColObjUpperBound) = "Upper Bound" & vbCrLf & "(Optional)"

            ' grdVarColMax is the last column index, so this loop covers all nine columns.
            For Col = 0 To grdVarColEnum.grdVarColMax
                'Fixed cells are centered at the top
                .FixedAlignment(Col) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
                'All Column contents are Left Centered
                .ColAlignment(Col) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            Next

            'Except Fixed Column
            .ColAlignment(grdVarColEnum.grdVarColFixed) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

            .AutoSizeCols(grdVarColEnum.grdVarColApply, grdVarColEnum.grdVarColObjUpperBound, 20)

        End With
    End Sub

    ''' <summary>
    ''' Builds every sorted lookup list that the editors use. Junction and pipe indices come from
    ''' the tag registry, group lists are built only when workspace groups exist, and the junction
    ''' type lists cover types 1 to 29. All arrays are 1-based, with element 0 left empty.
    ''' </summary>
    Private Sub SetupSortedObjects()
        Dim JctIndex As Integer
        Dim JctType As Integer
        Dim JctTypeSort As Integer
        Dim Col As Integer

        'this needs to be for all junctions regardless of name or op
        CommonSort.SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetTagRegistry, NumJctIndices, JctIndicesSorted, 0)
        'this needs to be for all pipes regardless of name or op
        CommonSort.SortedObjects(ComponentData.objtypesEnum.objtypePipe, CommonSort.sortsetEnum.sortsetTagRegistry, NumPipeIndices, PipeIndicesSorted, 0)

        Dim bval As Boolean
        ' When NumGroups is 0 the group lists and their counts are not rebuilt here.
        If ComponentData.WkspGroups.NumGroups > 0 Then

            'setup GSC Group Max/Min
            NumValidGroupMaxMinGoals = 0
            ReDim GroupsSortedValidMaxMinGoals(ComponentData.WkspGroups.NumGroups)
            ReDim GroupSortedMaxMinGoalTypes(ComponentData.WkspGroups.NumGroups)
            For Col = 1 To ComponentData.WkspGroups.NumGroups

                ' Groups with subgroups are skipped for both group lists, so only leaf groups are
                ' offered.
                If ComponentData.WkspGroups(Col).NumSubGroups > 0 Then Continue For

                ' Mixed groups are excluded. A pipe-only group gets type 0, and a junction-only
                ' group is kept only when GetGroupType returns a type above 0. For example, groups
                ' A with 3 pipes, B with 2 pipes and 1 junction, and C with 4 junctions of one
                ' type give A with 0 and C with its type, while B is dropped.
                If ComponentData.WkspGroups(Col).NumPipes > 0 And ComponentData.WkspGroups(Col).NumJcts > 0 Then
                    Continue For
                ElseIf ComponentData.WkspGroups(Col).NumPipes > 0 Then '.NumPipes > 0 And .NumJcts = 0
                    NumValidGroupMaxMinGoals = NumValidGroupMaxMinGoals + 1
                    GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = ComponentData.WkspGroups(Col).GroupName
                    GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = 0
                ElseIf ComponentData.WkspGroups(Col).NumJcts > 0 Then '.NumPipes = 0 And .NumJcts > 0
                    bval = True
                    JctTypeSort = Common_Mod.GetGroupType(Col, bval)
                    If JctTypeSort > 0 Then
                        NumValidGroupMaxMinGoals = NumValidGroupMaxMinGoals + 1
                        GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = ComponentData.WkspGroups(Col).GroupName
                        GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = JctTypeSort
                    End If
                End If
            Next Col

            ' Sorts the names and reorders GroupSortedMaxMinGoalTypes with them so each type stays
            ' paired with its group name.
            If NumValidGroupMaxMinGoals > 1 Then Sort_String_Array_With_LongData(GroupsSortedValidMaxMinGoals, GroupSortedMaxMinGoalTypes, NumValidGroupMaxMinGoals)

            'setup GSC Group Sums
            NumValidGroupSumGoals = 0
            ReDim GroupsSortedValidSumGoals(ComponentData.WkspGroups.NumGroups)
            For Col = 1 To ComponentData.WkspGroups.NumGroups
                If ComponentData.WkspGroups(Col).NumSubGroups > 0 Then Continue For
                ' Any leaf group with at least one pipe or junction can carry a sum goal, mixed or
                ' not.
                If ComponentData.WkspGroups(Col).NumPipes > 0 Or ComponentData.WkspGroups(Col).NumJcts > 0 Then
                    NumValidGroupSumGoals = NumValidGroupSumGoals + 1
                    GroupsSortedValidSumGoals(NumValidGroupSumGoals) = ComponentData.WkspGroups(Col).GroupName
                End If
            Next Col
            If NumValidGroupSumGoals > 1 Then Sort_String_Array(GroupsSortedValidSumGoals, NumValidGroupSumGoals)
        End If

        Dim SortedJctIndex As Integer

        'build array of valid var junc type sorted
        NumJctTypesSortedValidVariables = 0
        ReDim JctTypesSortedValidVariables(29)
        ' A type is listed once when it is valid for the application, GetGSCVarMaxIndex for it is
        ' 0 or more, and at least one sorted junction has that type. Exit For stops after the
        ' first such junction, so a type with 40 junctions still gives one entry.
        For JctType = 1 To 29
            If Version.IsJctTypeValidForApp(JctType) Then
                For JctIndex = 1 To NumJctIndices
                    SortedJctIndex = JctIndicesSorted(JctIndex)
                    JctTypeSort = GetSortedJctType(SortedJctIndex)

                    If GetGSCVarMaxIndex(JctTypeSort) >= 0 And JctTypeSort = JctType Then
                        NumJctTypesSortedValidVariables += 1
                        JctTypesSortedValidVariables(NumJctTypesSortedValidVariables) = ComponentData.JunctionTypeText(JctType)
                        Exit For
                    End If
                Next JctIndex
            End If
        Next JctType
        If NumJctTypesSortedValidVariables > 0 Then

            ' Trims the array to the count found, keeping element 0 empty, and sorts it by display
            ' name. The list order therefore follows the names, not the type numbers.
            ReDim Preserve JctTypesSortedValidVariables(NumJctTypesSortedValidVariables)

            Sort_String_Array(JctTypesSortedValidVariables, NumJctTypesSortedValidVariables)

        End If

        'build array of valid goal junc type sorted
        NumJctTypesSortedValidGoals = 0
        ReDim JctTypesSortedValidGoals(29)
        ' Same scan as the variable list above, but with GetGSCGoalMaxIndex deciding which types
        ' can carry goals.
        For JctType = 1 To 29
            If Version.IsJctTypeValidForApp(JctType) Then
                For JctIndex = 1 To NumJctIndices
                    SortedJctIndex = JctIndicesSorted(JctIndex)
                    JctTypeSort = GetSortedJctType(SortedJctIndex)

                    If GetGSCGoalMaxIndex(JctTypeSort) >= 0 And JctTypeSort = JctType Then
                        NumJctTypesSortedValidGoals += 1
                        JctTypesSortedValidGoals(NumJctTypesSortedValidGoals) = ComponentData.JunctionTypeText(JctType)
                        Exit For
                    End If
                Next JctIndex
            End If
        Next JctType
        If NumJctTypesSortedValidGoals > 0 Then

            ReDim Preserve JctTypesSortedValidGoals(NumJctTypesSortedValidGoals)

            Sort_String_Array(JctTypesSortedValidGoals, NumJctTypesSortedValidGoals)

        End If

    End Sub
	''' <summary>
	''' Returns the position in JctIndicesSorted of the first junction of JctType at or after
	''' StartingIndex, or 0 if there is none. It also moves StartingIndex to the next position so
	''' repeated calls can step through matches. Positive entries are checked against JctObj.
	''' Negative entries are checked against the tag register only when ForceExistenceInScenario is
	''' False.
	''' </summary>
	Private Function GetFirstJctIndexOfType(ByRef JctType As Integer, ByRef ForceExistenceInScenario As Boolean, Optional ByRef StartingIndex As Integer = 1) As Integer
		Dim FirstIndex As Integer
		Dim JctIndex As Integer
		Dim SortedIndex As Integer

		FirstIndex = 0
		For SortedIndex = StartingIndex To NumJctIndices
			JctIndex = JctIndicesSorted(SortedIndex)
			If JctIndex > 0 Then
                If JctObj(JctIndex).JctType = JctType Then
                    FirstIndex = SortedIndex
                    Exit For
                End If
            ElseIf JctIndex < 0 And Not ForceExistenceInScenario Then
                JctIndex = System.Math.Abs(JctIndex)
                ' A negative entry -n refers to JctTagRegister entry n - 1, so -1 maps to entry 0.
                If ComponentData.JctTagRegister(JctIndex - 1).ObjJctType = JctType Then
                    FirstIndex = SortedIndex
                    Exit For
                End If
			End If
		Next SortedIndex

		GetFirstJctIndexOfType = FirstIndex
		' For example, with NumJctIndices 5, a match at 3 sets StartingIndex to 4, and a match at
		' 5 sets it to 0. With no match FirstIndex is 0, which is also below 5, so StartingIndex
		' becomes 1.
		If FirstIndex < NumJctIndices Then
			StartingIndex = FirstIndex + 1
		Else
			StartingIndex = 0
		End If
	End Function


    ''' <summary>
    ''' Refits the data column widths after each edit so longer values stay fully visible.
    ''' </summary>
    Private Sub GRD_Variables_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Variables.AfterEdit
        GRD_Variables.AutoSizeCols(grdVarColEnum.grdVarColObjType, grdVarColEnum.grdVarColObjUpperBound, 20)
    End Sub
	''' <summary>
	''' Blocks editing of cells showing "NA", such as the Junction Type cell of pipe rows. Header
	''' cells and any edits while LoadFlag is set are let through.
	''' </summary>
	Private Sub GRD_Variables_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Variables.BeforeEdit
		If LoadFlag Then Exit Sub

		If eventArgs.Row = 0 Then
			Exit Sub

		Else
			If GRD_Variables.TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
				eventArgs.Cancel = True
			Else
			End If

		End If
	End Sub

    ''' <summary>
    ''' Builds a "|"-joined list of pipe or junction names for the tag combo. Entries of 0 and
    ''' objects whose sorted tag equals SkipObjectTag are left out. Junctions are filtered to
    ''' JctType unless it is 0. AddInitialNull puts NullConstant first. The temporary array is
    ''' 1-based, hence the range 1 to n passed to BuildFlexComboString.
    ''' </summary>
    Private Function BuildComboListVariables(ByRef ObjType As ComponentData.objtypesEnum, Optional ByRef JctType As Integer = 0, Optional ByRef SkipObjectTag As Integer = 0, Optional ByRef AddInitialNull As Boolean = False) As String

        Dim n As Integer
        Dim CBList As String
        Dim s As Integer

        'both cases increment the counter (used by cmbvar)
        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                n = 0
                s = 1
                Dim t() As String
                ' The array is sized for every sorted index plus one slot, then trimmed to n once
                ' the count is known.
                ReDim t(NumPipeIndices + s)
                If AddInitialNull Then
                    n += 1
                    t(1) = NullConstant
                End If
                ' For Each walks the whole array, including element 0, which the l <> 0 test skips
                ' when it holds zero.
                For Each l As Integer In Me.PipeIndicesSorted
                    If l <> 0 Then
                        If CommonSort.GetSortedObjTag(ComponentData.objtypesEnum.objtypePipe, l) <> SkipObjectTag Then
                            n += 1
                            t(n) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, l, NumPipeIndices, PipeIndicesSorted)
                        End If
                    End If
                Next
                ReDim Preserve t(n)
                CBList = CommonControls.BuildFlexComboString(t, 1, n)
            Case ComponentData.objtypesEnum.objtypeJct
                n = 0
                s = 1
                Dim t(NumJctIndices + s) As String
                If AddInitialNull Then
                    n += 1
                    t(1) = NullConstant
                End If
                For Each l As Integer In Me.JctIndicesSorted
                    If l <> 0 Then
                        If CommonSort.GetSortedObjTag(ComponentData.objtypesEnum.objtypeJct, l) <> SkipObjectTag Then
                            ' JctType 0 lets every junction through. Otherwise only junctions of
                            ' the given type are listed.
                            If (CommonSort.GetSortedJctType(l) = JctType) Or (JctType = 0) Then
                                n += 1
                                t(n) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, l, NumJctIndices, JctIndicesSorted)
                            End If
                        End If
                    End If
                Next
                ReDim Preserve t(n)
                CBList = CommonControls.BuildFlexComboString(t, 1, n)
        End Select
        Return CBList

    End Function

    ''' <summary>
    ''' Builds a "|"-joined list of parameter names that IsValidVariableForApp accepts, using type 0
    ''' for pipes and JctType for junctions. If GetGSCVarMaxIndex is below 0 it returns Nothing. The
    ''' list is 0-based: with MaxIndex 3 and index 2 invalid, entries 0, 1 and 3 fill slots 0 to 2,
    ''' n ends at 3, and the range passed is 0 to 2.
    ''' </summary>
    Private Function BuildComboListVariableParameters(ByRef ObjType As ComponentData.objtypesEnum, Optional ByRef JctType As Integer = 0) As String
        Dim i As Integer
        Dim n As Integer
        Dim MaxIndex As Integer
        Dim CBList As String
        Dim CBListValues() As String
        Dim s As Integer

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                s = 0
                MaxIndex = GetGSCVarMaxIndex(s)
                If MaxIndex < 0 Then
                    Exit Function
                Else
                    n = 0
                    ReDim CBListValues(MaxIndex + 1)
                    For i = 0 To MaxIndex
                        If IsValidVariableForApp(0, i) = True Then
                            CBListValues(n) = GetGSCVarText(JctType, i)
                            n = n + 1
                        End If
                    Next i
                    CBList = CommonControls.BuildFlexComboString(CBListValues, 0, n - 1)
                End If

            Case ComponentData.objtypesEnum.objtypeJct
                MaxIndex = GetGSCVarMaxIndex(JctType)
                If MaxIndex < 0 Then
                    Exit Function
                Else
                    n = 0
                    ReDim CBListValues(MaxIndex + 1)
                    For i = 0 To MaxIndex
                        If IsValidVariableForApp(JctType, i) = True Then
                            CBListValues(n) = GetGSCVarText(JctType, i)
                            n = n + 1
                        End If
                    Next i
                    CBList = CommonControls.BuildFlexComboString(CBListValues, 0, n - 1)
                End If

        End Select
        Return CBList

    End Function

    ''' <summary>
    ''' Returns the choices for a row's Link To cell. "(None)" comes first, followed by the tag
    ''' texts of other rows with the same object type text and junction type, leaving out rows whose
    ''' tag text matches the selected row. The SortedList keyed by parsed tag number removes
    ''' duplicates and orders them by number. For example, other rows J5, J2 and J5 give "(None)",
    ''' J2, J5.
    ''' </summary>
    Public Function BuildComboListVariableLinks(ByVal selectedRow As Integer) As String()
		Dim JctName As String
		Dim Row As Integer
		Dim ObjectName As String
		Dim RowObjectName As String
		Dim SelectedTag As String
		Dim JctType As Integer

        'This is a generic list of links where the list includes
        ' no real junctions
        ' real junctions of the same type, sorted by object number

        Dim myList As New System.Collections.Generic.SortedList(Of Integer, String)

        SelectedTag = GRD_Variables.TextMatrix(selectedRow, grdVarColEnum.grdVarColObjTag)
        ObjectName = GRD_Variables.TextMatrix(selectedRow, grdVarColEnum.grdVarColObjType)
        ' For pipe rows the specific type cell holds NAConstant, and every pipe row gets the same
        ' value from GetJctTypeFromName, so all other pipes pass the type test below.
        JctType = ComponentData.GetJctTypeFromName((GRD_Variables.TextMatrix(selectedRow, grdVarColEnum.grdVarColObjSpecificType)))

        Dim link As String
        Dim linkNumber As Integer
        Dim JctTypeCurrentRow As Integer
        Dim CBListValues As String()
        Dim i As Integer

        'Only list rows whose object type matches the selected row.

        For Row = 1 To (GRD_Variables.Rows - 1)

            RowObjectName = GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjType)

            If ObjectName = RowObjectName Then

                link = GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjTag)

                If link <> SelectedTag Then

                    JctName = GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjSpecificType)
                    JctTypeCurrentRow = ComponentData.GetJctTypeFromName(JctName)

                    If JctTypeCurrentRow = JctType Then

                        ' Parses the tag number the same way as GetJctIndexForRow. Only the first
                        ' row with a given number is kept.
                        linkNumber = CInteger(RightX(RemoveEndParentheticalString(link).Trim, 1), False)
                        If Not myList.ContainsKey(linkNumber) Then myList.Add(linkNumber, link)

                    End If

                End If

            End If

        Next


        ' Sized for the links plus the leading "(None)" entry at index 0.
        ReDim CBListValues(myList.Count)
        CBListValues(0) = "(None)"

        i = 1
        For Each Str As String In myList.Values
            CBListValues(i) = Str
            i += 1
        Next

        Return CBListValues

    End Function
	''' <summary>
	''' Rewrites column 0 as 1, 2, 3 and so on after rows are removed or reloaded, so the row number
	''' always matches the position.
	''' </summary>
	Private Sub ResetGridIndices(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
		Dim Row As Integer

		With Grid1
			For Row = 1 To .Rows - 1
				.TextMatrix(Row, 0) = ToSTR(Row)
			Next Row
		End With
	End Sub

    ''' <summary>
    ''' Linear search of the max/min group names. It returns that group's stored type (0 for
    ''' pipe-only groups) or -1 when the name is not in the list.
    ''' </summary>
    Private Function GetGroupSortedObjTypeFromName(ByRef GroupName As String) As Integer
        Dim GroupIndex As Integer

        GetGroupSortedObjTypeFromName = -1
        For GroupIndex = 1 To NumValidGroupMaxMinGoals
            If GroupsSortedValidMaxMinGoals(GroupIndex) = GroupName Then
                GetGroupSortedObjTypeFromName = GroupSortedMaxMinGoalTypes(GroupIndex)
                Exit For
            End If
        Next GroupIndex
    End Function

    ''' <summary>
    ''' Counts applied goals through the GoalSeekManager, passing False.
    ''' </summary>
    Private Function CalcNumAppliedGoals() As Integer

        Return VariablesData.GoalSeekManager.NumAppliedGoals(False)

    End Function
    ''' <summary>
    ''' Counts grid rows that are checked and have no link. Linked rows are left out, so three
    ''' checked rows, one of them linked, give 2.
    ''' </summary>
    Private Function CalcNumAppliedVariables() As Integer

        Dim NumAppliedVariables As Integer
        Dim Row As Integer

        NumAppliedVariables = 0

        With GRD_Variables
            For Row = 1 To (.Rows - 1)
                If CBool(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked And (.TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) = NullConstant)) Then
                    NumAppliedVariables = NumAppliedVariables + 1
                End If

            Next Row
        End With

        CalcNumAppliedVariables = NumAppliedVariables

    End Function
    ''' <summary>
    ''' Fills the grid from VariablesData. Only variables that pass the tag check get a row, and
    ''' NumGridRows counts those, so rows stay contiguous. The grid is then cut to that count. Each
    ''' kept row stores its VariableID in RowData for TransferGSCParameters. The label and error
    ''' panel visibility are updated at the end.
    ''' </summary>
    Private Sub LoadGSCVariables()
        Dim Row As Integer
        Dim ObjIndex As Integer
        Dim JctType As Integer

        Dim NumGridRows As Integer

        NumGridRows = 0
        With GRD_Variables
            ' The grid is first sized for every variable, since the kept count is only known after
            ' the loop. The .Rows assignment after the loop removes the spare rows.
            .Rows = VariablesData.GoalSeekManager.NumVariables + 1

            For Row = 1 To VariablesData.GoalSeekManager.NumVariables

                If (VariablesData.GoalSeekManager.VariableObj(Row).ObjectType > 0 And Not ComponentData.JctTagRegister.IsTagOKToUse(VariablesData.GoalSeekManager.VariableObj(Row).ObjectTag)) Or (VariablesData.GoalSeekManager.VariableObj(Row).ObjectType = 0 And Not ComponentData.PipeTagRegister.IsTagOKToUse(VariablesData.GoalSeekManager.VariableObj(Row).ObjectTag)) Then 'Check if tag is OK to use.

                    NumGridRows = NumGridRows + 1
                    .RowData(NumGridRows) = VariablesData.GoalSeekManager.VariableObj(Row).VariableID

                    If VariablesData.GoalSeekManager.VariableObj(Row).Apply = True Then
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NumGridRows, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                    Else
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NumGridRows, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                    End If
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 1) = "0"
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, NumGridRows, 1) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter

                    Select Case VariablesData.GoalSeekManager.VariableObj(Row).ObjectType
                        Case Is > 0 'junction
                            .TextMatrix(NumGridRows, 2) = JunctionConstant
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 2) = "1"

                            JctType = VariablesData.GoalSeekManager.VariableObj(Row).ObjectType
                            .TextMatrix(NumGridRows, 3) = ComponentData.JunctionTypeText(JctType)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 3) = "1"

                            ' If the tag no longer resolves to a junction, the cell shows "J", the
                            ' tag, three spaces and "(*)". For tag 12 that is "J12   (*)". The
                            ' same pattern with "P" is used for pipes and for link cells.
                            ObjIndex = JctIndexFromTag(VariablesData.GoalSeekManager.VariableObj(Row).ObjectTag)
                            If ObjIndex > 0 Then
                                .TextMatrix(NumGridRows, 4) = JctObj(ObjIndex).NumberAndName(True, 1, False)
                            Else
                                .TextMatrix(NumGridRows, 4) = "J" & ToSTR(VariablesData.GoalSeekManager.VariableObj(Row).ObjectTag) & "".PadLeft(3) & "(*)"
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 4) = "1"

                            .TextMatrix(NumGridRows, 5) = Optimization_Mod.GetGSCVarText(JctType, VariablesData.GoalSeekManager.VariableObj(Row).ParameterType)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 5) = "1"
                            If VariablesData.GoalSeekManager.VariableObj(Row).LinkTag = 0 Then
                                .TextMatrix(NumGridRows, 6) = NullConstant
                            Else
                                ObjIndex = JctIndexFromTag(VariablesData.GoalSeekManager.VariableObj(Row).LinkTag)
                                If ObjIndex > 0 Then
                                    .TextMatrix(NumGridRows, 6) = JctObj(ObjIndex).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(NumGridRows, 6) = "J" & ToSTR(VariablesData.GoalSeekManager.VariableObj(Row).LinkTag) & "".PadLeft(3) & "(*)"
                                End If
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 6) = "1"

                        ' Pipe rows show NAConstant as their junction type with data flag "0",
                        ' which the BeforeEdit check relies on to block editing.
                        Case Is = 0 'pipe
                            .TextMatrix(NumGridRows, 2) = PipeConstant
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 2) = "1"

                            .TextMatrix(NumGridRows, 3) = NAConstant
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 3) = "0"

                            ObjIndex = PipeIndexFromTag(VariablesData.GoalSeekManager.VariableObj(Row).ObjectTag)
                            If ObjIndex > 0 Then
                                .TextMatrix(NumGridRows, 4) = PipeObj(ObjIndex).NumberAndName(True, 1, False)
                            Else
                                .TextMatrix(NumGridRows, 4) = "P" & VariablesData.GoalSeekManager.VariableObj(Row).ObjectTag & "".PadLeft(3) & "(*)"
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 4) = "1"

                            .TextMatrix(NumGridRows, 5) = GetGSCVarText(0, VariablesData.GoalSeekManager.VariableObj(Row).ParameterType)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 5) = "1"
                            If VariablesData.GoalSeekManager.VariableObj(Row).LinkTag = 0 Then
                                .TextMatrix(NumGridRows, 6) = NullConstant
                            Else
                                ObjIndex = PipeIndexFromTag(VariablesData.GoalSeekManager.VariableObj(Row).LinkTag)
                                If ObjIndex > 0 Then
                                    .TextMatrix(NumGridRows, 6) = PipeObj(ObjIndex).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(NumGridRows, 6) = "P" & VariablesData.GoalSeekManager.VariableObj(Row).LinkTag & "".PadLeft(3) & "(*)"
                                End If
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, NumGridRows, 6) = "1"
                    End Select

                    ' A bound is shown only when it is greater than GetSpecialOutputFlags(0).
                    ' Otherwise the cell stays blank, and TransferGSCParameters writes the
                    ' GetSpecialOutputFlags(3) value for blank cells.
                    If VariablesData.GoalSeekManager.VariableObj(Row).BoundLower > CDbl(Common_Mod.GetSpecialOutputFlags(0, False)) Then 'LBound was set to "" on entry and not changed
                        .TextMatrix(NumGridRows, 7) = ToSTR(VariablesData.GoalSeekManager.VariableObj(Row).BoundLower)
                    End If
                    If VariablesData.GoalSeekManager.VariableObj(Row).BoundUpper > CDbl(Common_Mod.GetSpecialOutputFlags(0, False)) Then 'UBound was set to "" on entry and not changed
                        .TextMatrix(NumGridRows, 8) = ToSTR(VariablesData.GoalSeekManager.VariableObj(Row).BoundUpper)
                    End If
                End If
            Next Row

            ' Removes the spare rows left when variables failed the tag check, then renumbers
            ' column 0.
            .Rows = NumGridRows + 1
            ResetGridIndices(GRD_Variables)
            .AutoSizeCols(grdVarColEnum.grdVarColObjType, grdVarColEnum.grdVarColObjUpperBound, 20)

            'Check the setting of Variable Info Label
            If .Rows < 2 Then
                LBL_VariableInfo.Visible = False
            Else
                LBL_VariableInfo.Visible = True
            End If

        End With

        If VariablesData.GSCUndefinedText(AnalysisSetup.Section.GSC_Variables).Length > 0 Then 'display errors paragraph
            PNL_Errors.Visible = True
        Else
            PNL_Errors.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Saves the control data and each variable's and goal's Apply flag (1-based) so RestoreData
    ''' can undo them. Arrays are allocated only when the count is above zero.
    ''' </summary>
    Private Sub BackupData()

        GSCOptimizationBack.CopyMeFrom(VariablesData.GoalSeekControl)
        Dim i As Integer

        If VariablesData.GoalSeekManager.NumVariables > 0 Then
            ReDim VarBack(VariablesData.GoalSeekManager.NumVariables)
            For i = 1 To VariablesData.GoalSeekManager.NumVariables
                VarBack(i) = VariablesData.GoalSeekManager.VariableObj(i).Apply
            Next i
        End If

        If VariablesData.GoalSeekManager.NumGoals > 0 Then
            ReDim GoalBack(VariablesData.GoalSeekManager.NumGoals)
            For i = 1 To VariablesData.GoalSeekManager.NumGoals
                GoalBack(i) = VariablesData.GoalSeekManager.GoalObj(i).Apply
            Next i
        End If


    End Sub
    ''' <summary>
    ''' Writes the BackupData snapshot back into VariablesData. It expects NumVariables and NumGoals
    ''' to be no larger than at BackupData, because VarBack and GoalBack are sized from those
    ''' earlier counts and are not allocated when a count was 0.
    ''' </summary>
    Friend Sub RestoreData()
        Dim i As Integer

        VariablesData.GoalSeekControl.CopyMeFrom(GSCOptimizationBack)

        If VariablesData.GoalSeekManager.NumVariables > 0 Then
            For i = 1 To VariablesData.GoalSeekManager.NumVariables
                VariablesData.GoalSeekManager.VariableObj(i).Apply = VarBack(i)
            Next i
        End If

        If VariablesData.GoalSeekManager.NumGoals > 0 Then
            For i = 1 To VariablesData.GoalSeekManager.NumGoals
                VariablesData.GoalSeekManager.GoalObj(i).Apply = GoalBack(i)
            Next i
        End If

    End Sub
    ''' <summary>
    ''' Resolves the tag text in ColToCheck to a junction index through JctIndexFromTag. It returns
    ''' -1 for the header row, and callers treat any result of 0 or less as no junction.
    ''' </summary>
    Private Function GetJctIndexForRow(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer
        Dim TagTxt As String
        Dim TagNum As Integer

        GetJctIndexForRow = -1
        With Grid1
            If Row > 0 Then
                TagTxt = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck))
                TagTxt = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                TagTxt = RightX(TagTxt, 1)
                TagNum = CInteger(TagTxt, False)
                GetJctIndexForRow = JctIndexFromTag(TagNum)
            End If
        End With
    End Function
    ''' <summary>
    ''' Pipe counterpart of GetJctIndexForRow, resolving through PipeIndexFromTag and returning -1
    ''' for the header row.
    ''' </summary>
    Private Function GetPipeIndexForRow(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer
        Dim TagTxt As String
        Dim TagNum As Integer

        GetPipeIndexForRow = -1
        With Grid1
            If Row > 0 Then
                TagTxt = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck))
                TagTxt = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                TagTxt = RightX(TagTxt, 1)
                TagNum = CInteger(TagTxt, False)
                GetPipeIndexForRow = PipeIndexFromTag(TagNum)
            End If
        End With
    End Function
    ''' <summary>
    ''' Clears both bound cells and refills them from the parameter index for the row's object. For
    ''' pipes, parameter 0 gives lower 1, parameters 1 and 3 give lower 0, and parameter 2 gives 0
    ''' to 100. For junctions the real junction type is read from JctObj. A junction row whose tag
    ''' does not resolve exits before clearing, so its old bounds stay.
    ''' </summary>
    Private Sub AddDefaultVariableBounds(ByRef Row As Integer)
        'add the default upper and lower bounds based on junction type and parameter
        Dim ObjTypeTxt As String    'junction, pipe selection
        Dim JctIndex As Integer     'junction index
        Dim JctType As Integer      'junction type
        Dim JctParameter As Integer 'junction parameter

        ObjTypeTxt = GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjType)
        'find the junction index
        'Set lower and upper bound based on parameter and junction type
        Select Case ObjTypeTxt
            ' Pipes look up the parameter index with type 0, matching how TransferGSCParameters
            ' stores pipes.
            Case PipeConstant
                JctType = 0
                JctParameter = Optimization_Mod.GetGSCVarIndexFromText(JctType, (GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjParameter)))
                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = ""
                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjUpperBound) = ""
                Select Case JctParameter
                    Case 0
                        GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "1"
                    Case 1
                        GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                    Case 2
                        GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjUpperBound) = "100"
                    Case 3
                        GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                End Select

            Case JunctionConstant
                JctIndex = GetJctIndexForRow(GRD_Variables, Row, grdVarColEnum.grdVarColObjTag)
                If JctIndex <= 0 Then Exit Sub
                JctType = JctObj(JctIndex).JctType
                JctParameter = Optimization_Mod.GetGSCVarIndexFromText(JctType, (GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjParameter)))
                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = ""
                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjUpperBound) = ""
                ' Types 1, 9, 4 and 2 and any type not listed keep both bounds blank. For example,
                ' type 27 with parameter 0 gives 0 to 100, and type 12 with parameter 2 leaves
                ' both blank.
                Select Case JctObj(JctIndex).JctType
                    Case 1
                    Case 10
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 9
                    Case 3
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 20
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 15
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 5
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 6
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 7
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 12
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 3
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 4
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 4
                    Case 17
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 3
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 21
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 2
                    Case 14
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 2
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 16
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 2, 3
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 5
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                    Case 27
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjUpperBound) = "100"
                        End Select
                    Case 8
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                            Case 2
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 3
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjUpperBound) = "100"
                        End Select
                    Case 13
                        Select Case JctParameter
                            Case 0
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                            Case 1
                                GRD_Variables.TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = "0"
                        End Select
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Shows all rows again, except while LoadFlag is set, such as when SetInitialInfo checks this
    ''' option.
    ''' </summary>
    Private Sub OPT_DisplayVariables_All_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_DisplayVariables_All.CheckedChanged
        If Not LoadFlag Then HideGridUncheckedRows(GRD_Variables, 1, False)
    End Sub
    ''' <summary>
    ''' Hides rows whose column 1 box is unchecked, except while LoadFlag is set.
    ''' </summary>
    Private Sub OPT_DisplayVariables_Selected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_DisplayVariables_Selected.CheckedChanged
        If Not LoadFlag Then HideGridUncheckedRows(GRD_Variables, 1, True)
    End Sub
    ''' <summary>
    ''' Checks the Apply box in every data row with one range assignment from row 1 to the last row.
    ''' </summary>
    Private Sub BTN_SelectGridVariable_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectGridVariable_All.Click
        Dim Row As Integer
        Dim Col As Integer

        If EXE_Mode Then On Error Resume Next

        Col = grdVarColEnum.grdVarColApply

        With GRD_Variables
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 1, Col, .Rows - 1, Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
        End With
    End Sub
    ''' <summary>
    ''' Flips each row's Apply box one at a time, so checked rows become unchecked and the rest
    ''' become checked.
    ''' </summary>
    Private Sub BTN_SelectGridVariable_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectGridVariable_Invert.Click
        Dim Row As Integer
        Dim Col As Integer

        If EXE_Mode Then On Error Resume Next

        Col = grdVarColEnum.grdVarColApply
        With GRD_Variables
            For Row = 1 To (.Rows - 1)

                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, Col, Row, Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, Col, Row, Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                Else
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, Col, Row, Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                End If
            Next Row
        End With
    End Sub
    ''' <summary>
    ''' Clears the Apply box in every data row with one range assignment.
    ''' </summary>
    Private Sub BTN_SelectGridVariable_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectGridVariable_None.Click
        Dim Row As Integer
        Dim Col As Integer

        If EXE_Mode Then On Error Resume Next

        Col = grdVarColEnum.grdVarColApply
        With GRD_Variables
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 1, Col, .Rows - 1, Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
        End With
    End Sub

    ''' <summary>
    ''' Moves the selected row up one place and rewrites the two affected row numbers. For example,
    ''' moving row 3 puts it at position 2 and the row that was at 2 at position 3, and labels 2 and
    ''' 3 are rewritten. The moved row stays selected across columns 1 to 8, and the button states
    ''' are refreshed for the new position.
    ''' </summary>
    Private Sub BTN_MoveVariable_Up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MoveVariable_Up.Click

        Dim TempVarIndex As Long

        With GRD_Variables
            TempVarIndex = .Row
            If .Row > 0 Then
                If .Row > 1 Then
                    ' Since TransferGSCParameters walks rows top to bottom, moving a row here
                    ' changes the variable order saved.
                    .RowPosition(TempVarIndex) = TempVarIndex - 1
                    .TextMatrix(TempVarIndex, grdVarColEnum.grdVarColFixed) = TempVarIndex
                    .TextMatrix(TempVarIndex - 1, grdVarColEnum.grdVarColFixed) = TempVarIndex - 1
                    .Row = TempVarIndex - 1
                    .RowSel = TempVarIndex - 1
                    .Col = 1
                    .ColSel = 8
                    .Focus()
                End If
            Else
                Common_Mod.ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If
        End With

        With GRD_Variables
            If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' Mirror of the up move: swaps the selected row with the one below, unless it is already the
    ''' last row.
    ''' </summary>
    Private Sub BTN_MoveVariable_Down_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MoveVariable_Down.Click

        Dim TempVarIndex As Long

        With GRD_Variables
            TempVarIndex = .Row
            If .Row > 0 Then
                If .Row < .Rows - 1 Then
                    .RowPosition(TempVarIndex) = TempVarIndex + 1
                    .TextMatrix(TempVarIndex, grdVarColEnum.grdVarColFixed) = TempVarIndex
                    .TextMatrix(TempVarIndex + 1, grdVarColEnum.grdVarColFixed) = TempVarIndex + 1
                    .Row = TempVarIndex + 1
                    .RowSel = TempVarIndex + 1
                    .Col = 1
                    .ColSel = 8
                    .Focus()
                End If
            Else
                Common_Mod.ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If
        End With

        With GRD_Variables
            If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
        End With

    End Sub

    'handling combo box
    Private Function BuildComboListVariableObjects() As String

        Dim List As String

        List = ""
        List = List & PipeConstant
        List = List & "|"
        List = List & JunctionConstant

        Return List

    End Function

    ''' <summary>
    ''' Refills the shared combo just before a cell is edited, based on the column and the row's
    ''' current object type. It records the cell in FilledRow and FilledCol for DropDownClosed and
    ''' restores the previous cursor on every path. Junction type cells of pipe rows get an empty
    ''' list.
    ''' </summary>
    Private Sub GRD_Variables_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Variables.SetupEditor
        If LoadFlag Then Exit Sub

        Dim JctType As Integer

        Dim CursorSave As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        FilledRow = e.Row
        FilledCol = e.Col

        Dim i As Integer

        ' Only columns 2 to 6 have CMB_VariableEditor as their editor, so other columns fall
        ' through with just the cursor restored.
        If GRD_Variables.ColumnCollection(e.Col).Editor Is CMB_VariableEditor Then
            CMB_VariableEditor.Items.Clear()
            Select Case e.Col
                Case grdVarColEnum.grdVarColApply
                    System.Windows.Forms.Cursor.Current = CursorSave
                    Exit Sub
                Case grdVarColEnum.grdVarColObjType
                    CMB_VariableEditor.Items.AddRange(BuildComboListVariableObjects().Split("|"c))
                Case grdVarColEnum.grdVarColObjSpecificType
                    Select Case GRD_Variables.TextMatrix(e.Row, grdVarColEnum.grdVarColObjType)
                        Case PipeConstant
                            JctType = 0
                        Case Else
                            For i = 1 To NumJctTypesSortedValidVariables
                                CMB_VariableEditor.Items.Add(JctTypesSortedValidVariables(i))
                            Next
                    End Select
                Case grdVarColEnum.grdVarColObjTag
                    Select Case GRD_Variables.TextMatrix(e.Row, grdVarColEnum.grdVarColObjType)
                        Case PipeConstant
                            JctType = 0
                            CMB_VariableEditor.Items.AddRange(BuildComboListVariables(ComponentData.objtypesEnum.objtypePipe, 0, 0, False).Split("|"c))
                        Case Else
                            ' The tag list is limited to junctions of the type in column 3, so a
                            ' row cannot name a junction of another type.
                            JctType = ComponentData.GetJctTypeFromName((GRD_Variables.TextMatrix(e.Row, grdVarColEnum.grdVarColObjSpecificType)))
                            CMB_VariableEditor.Items.AddRange(BuildComboListVariables(ComponentData.objtypesEnum.objtypeJct, JctType, 0, False).Split("|"c))
                    End Select

                Case grdVarColEnum.grdVarColObjParameter
                    Select Case GRD_Variables.TextMatrix(e.Row, grdVarColEnum.grdVarColObjType)
                        Case PipeConstant
                            JctType = 0
                            CMB_VariableEditor.Items.AddRange(BuildComboListVariableParameters(ComponentData.objtypesEnum.objtypePipe, 0).Split("|"c))
                        Case Else
                            JctType = ComponentData.GetJctTypeFromName((GRD_Variables.TextMatrix(e.Row, grdVarColEnum.grdVarColObjSpecificType)))
                            CMB_VariableEditor.Items.AddRange(BuildComboListVariableParameters(ComponentData.objtypesEnum.objtypeJct, JctType).Split("|"c))
                    End Select

                Case grdVarColEnum.grdVarColObjLinkTag
                    ' Links are built from the other grid rows rather than from the model, so only
                    ' objects already used as variables can be linked.
                    CMB_VariableEditor.Items.AddRange(BuildComboListVariableLinks(e.Row))

            End Select
            ' Widens the drop-down to the widest item. The scroll bar width plus 5 is added once
            ' when the list has more items than MaxDropDownItems. For example, items measuring 150
            ' and 200 pixels, 10 items, MaxDropDownItems of 8 and a 17-pixel bar give 222.
            If (CMB_VariableEditor.Items.Count > 0) Then
                Dim itemsGraphics As System.Drawing.Graphics = CMB_VariableEditor.CreateGraphics() 'Create a graphics object
                CMB_VariableEditor.DropDownWidth = 1 'Set the initial width to 1
                For Each s As String In CMB_VariableEditor.Items 'Iterate through each item in the combobox
                    Dim itemWidth As Integer = CInt(itemsGraphics.MeasureString(s, CMB_VariableEditor.Font).Width) 'Set the item width
                    If (CMB_VariableEditor.DropDownWidth < itemWidth) Then 'If the width is greater than the current dropdown width
                        CMB_VariableEditor.DropDownWidth = itemWidth 'Set the dropdown width to the item width
                    End If
                Next

                'If scroll bars appear, readjust the dropdown width to account for it
                If (CMB_VariableEditor.Items.Count > CMB_VariableEditor.MaxDropDownItems) Then 'this takes into account the vertical scroll bar might be displayed
                    CMB_VariableEditor.DropDownWidth += (SystemInformation.VerticalScrollBarWidth + 5)
                End If
                itemsGraphics.Dispose()
            End If
        End If

        System.Windows.Forms.Cursor.Current = CursorSave

    End Sub

    ''' <summary>
    ''' Applies the chosen value to the cell recorded by SetupEditor and updates dependent columns.
    ''' Closing with no selection or with the current value changes nothing. Changing the type
    ''' resets tag, parameter, link and bounds. A new parameter is copied to every row linked with
    ''' this one. A new link copies parameter and bounds from the row it points to.
    ''' </summary>
    Private Sub CMB_VariableEditor_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_VariableEditor.DropDownClosed
        Dim Row As Integer
        Dim Col As Integer
        Dim cmbstring As String
        Dim JctType As Integer
        Dim JctIndex As Integer
        Dim LinkName As String
        Dim ObjectName As String

        Row = FilledRow
        Col = FilledCol

        With GRD_Variables

            If IsNothing(CMB_VariableEditor.SelectedItem) Then Exit Sub
            cmbstring = CMB_VariableEditor.SelectedItem.ToString
            ' Nothing cascades when the value is unchanged, so reselecting the same type does not
            ' reset the row.
            If cmbstring = .TextMatrix(Row, Col) Then Exit Sub
            .TextMatrix(Row, Col) = cmbstring

            Select Case Col

                Case grdVarColEnum.grdVarColObjTag
                    'delete link if its now to the junction
                    If cmbstring = .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) Then .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) = NullConstant

                Case grdVarColEnum.grdVarColObjType
                    Select Case cmbstring
                        Case JunctionConstant
                            ' Unlike BTN_NewVariable_Click, this always takes the first sorted
                            ' type name, whether or not that type has components.
                            If NumJctTypesSortedValidVariables > 0 Then
                                .TextMatrix(Row, grdVarColEnum.grdVarColObjSpecificType) = JctTypesSortedValidVariables(1)
                                JctType = ComponentData.GetJctTypeFromName(JctTypesSortedValidVariables(1))
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjSpecificType, Row, grdVarColEnum.grdVarColObjSpecificType) = "1"
                            Else
                                JctType = 0
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjSpecificType, Row, grdVarColEnum.grdVarColObjSpecificType) = "0"
                            End If
                            If JctType > 0 Then
                                JctIndex = GetFirstJctIndexOfType(JctType, True, 1)
                                .TextMatrix(Row, grdVarColEnum.grdVarColObjTag) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, JctIndicesSorted(JctIndex), NumJctIndices, JctIndicesSorted)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjTag, Row, grdVarColEnum.grdVarColObjTag) = "1"
                            Else
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjTag, Row, grdVarColEnum.grdVarColObjTag) = "0"
                            End If

                            If JctType > 0 Then
                                .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter) = Optimization_Mod.GetGSCVarText(JctType, -1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjParameter, Row, grdVarColEnum.grdVarColObjParameter) = "1"
                            Else
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjParameter, Row, grdVarColEnum.grdVarColObjParameter) = "0"
                            End If

                            .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) = NullConstant
                            AddDefaultVariableBounds(Row)

                        Case PipeConstant
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjType) = "1"
                            .TextMatrix(Row, grdVarColEnum.grdVarColObjSpecificType) = NAConstant
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjSpecificType) = "0"

                            ' Index 0 is passed for the pipe, leaving GetObjNameAndNumber to
                            ' choose the name shown.
                            .TextMatrix(Row, grdVarColEnum.grdVarColObjTag) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjTag, Row, grdVarColEnum.grdVarColObjTag) = "1"

                            .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter) = Optimization_Mod.GetGSCVarText(0, -1)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, grdVarColEnum.grdVarColObjParameter) = "1"

                            .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) = NullConstant
                            AddDefaultVariableBounds(Row)


                    End Select


                Case grdVarColEnum.grdVarColObjSpecificType
                    Select Case .TextMatrix(Row, grdVarColEnum.grdVarColObjType)
                        Case JunctionConstant

                            JctType = ComponentData.GetJctTypeFromName(cmbstring)

                            ' Finds the first junction of the new type in the model. If there is
                            ' none, the tag cell is emptied rather than left showing a junction of
                            ' the old type.
                            JctIndex = GetFirstJctIndexOfType(JctType, True, 1)
                            If JctIndex > 0 Then
                                .TextMatrix(Row, grdVarColEnum.grdVarColObjTag) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, JctIndicesSorted(JctIndex), NumJctIndices, JctIndicesSorted)
                            Else
                                .TextMatrix(Row, grdVarColEnum.grdVarColObjTag) = ""
                            End If
                            .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter) = Optimization_Mod.GetGSCVarText(JctType, -1)
                            AddDefaultVariableBounds(Row)
                            .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) = NullConstant

                        Case PipeConstant

                    End Select

                Case grdVarColEnum.grdVarColObjParameter
                    AddDefaultVariableBounds(Row)

                    'record string in links column
                    ObjectName = .TextMatrix(Row, grdVarColEnum.grdVarColObjTag)
                    If .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) = NullConstant Then
                        LinkName = ""
                    Else
                        LinkName = .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag)
                    End If

                    'link the links (for any variables using the same link)
                    For Row1 As Integer = 1 To .Rows - 1
                        If Not Row1 = Row Then
                            If .TextMatrix(Row1, grdVarColEnum.grdVarColObjTag) = LinkName Then
                                .TextMatrix(Row1, grdVarColEnum.grdVarColObjParameter) = .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter)
                                AddDefaultVariableBounds(Row1)
                            ElseIf Not String.IsNullOrEmpty(LinkName) AndAlso .TextMatrix(Row1, grdVarColEnum.grdVarColObjLinkTag) = LinkName Then
                                .TextMatrix(Row1, grdVarColEnum.grdVarColObjParameter) = .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter)
                                AddDefaultVariableBounds(Row1)
                            ElseIf ObjectName = .TextMatrix(Row1, grdVarColEnum.grdVarColObjLinkTag) Then
                                .TextMatrix(Row1, grdVarColEnum.grdVarColObjParameter) = .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter)
                                AddDefaultVariableBounds(Row1)
                            End If
                        End If
                    Next
                    AddDefaultVariableBounds(Row)

                Case grdVarColEnum.grdVarColObjLinkTag
                    'if new linked to something else, then set data for this row from the data from the other row(s)
                    'whereby first found one is sufficient.
                    If .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag) <> NullConstant Then
                        LinkName = .TextMatrix(Row, grdVarColEnum.grdVarColObjLinkTag)
                        For Row1 As Integer = 1 To .Rows - 1
                            If Not Row1 = Row Then
                                If .TextMatrix(Row1, grdVarColEnum.grdVarColObjTag) = LinkName Then
                                    .TextMatrix(Row, grdVarColEnum.grdVarColObjParameter) = .TextMatrix(Row1, grdVarColEnum.grdVarColObjParameter)
                                    .TextMatrix(Row, grdVarColEnum.grdVarColObjLowerBound) = .TextMatrix(Row1, grdVarColEnum.grdVarColObjLowerBound)
                                    .TextMatrix(Row, grdVarColEnum.grdVarColObjUpperBound) = .TextMatrix(Row1, grdVarColEnum.grdVarColObjUpperBound)
                                    Exit For
                                End If
                            End If
                        Next
                    End If

            End Select
        End With
        GRD_Variables.AutoSizeCols(grdVarColEnum.grdVarColObjType, grdVarColEnum.grdVarColObjUpperBound, 20)

    End Sub

    ''' <summary>
    ''' Swallowing key presses means values can only come from the drop-down list.
    ''' </summary>
    Private Sub CMB_VariableEditor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_VariableEditor.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Hides the popup that a right click in GRD_Variables_MouseDown may have shown.
    ''' </summary>
    Private Sub GRD_Variables_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Variables.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then Workspace_Mod.globalToolTip.Hide()
    End Sub

    ''' <summary>
    ''' Swallows key-down events so arrow keys and similar cannot change the combo's selection.
    ''' </summary>
    Private Sub CMB_VariableEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CMB_VariableEditor.KeyDown
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Scrolls five rows per wheel notch, up while TopRow is at least 1 and down while BottomRow is
    ''' below Rows.
    ''' </summary>
    Private Sub GRD_Variables_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Variables.MouseWheel
        With GRD_Variables
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5

            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5

            End If
        End With
    End Sub

    ''' <summary>
    ''' Redraws the no-pipes-or-junctions overlay after resizing so the captured image and centred
    ''' panel match the new size.
    ''' </summary>
    Private Sub AS_GSCVariablesUC_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Not LoadFlag Then
            'overlay is probably complex enough that this is the wisest calling logic
            If GlobalDeclarations.MaxPipeIndex = 0 Or GlobalDeclarations.MaxJctIndex = 0 Then RefreshOverlay()
        End If
    End Sub
    ''' <summary>
    ''' Covers the control with a darkened snapshot of itself and centres a message panel on top.
    ''' Both are hidden first so the capture shows the control without the old overlay. The old
    ''' image is disposed after being replaced. For example, a 1000 by 700 control gets a 600 by 300
    ''' panel at (200, 200).
    ''' </summary>
    Private Sub RefreshOverlay()

        PictureBox1.Visible = False
        PNL_NoPipesJcts.Visible = False

        Dim OldImage As System.Drawing.Image = PictureBox1.Image
        PictureBox1.Image = Graphics.DarkenImage(Graphics.CaptureControlAsImage(Me), 50)
        If OldImage IsNot Nothing Then OldImage.Dispose()
        PictureBox1.Visible = True
        PictureBox1.Dock = DockStyle.Fill

        PNL_NoPipesJcts.BringToFront()

        PNL_NoPipesJcts.Size = New System.Drawing.Size(Me.Width - 400, Me.Height - 400)
        PNL_NoPipesJcts.Location = New Point(CInt(Math.Floor(Me.Width / 2 - PNL_NoPipesJcts.Width / 2)), CInt(Math.Floor(Me.Height / 2 - PNL_NoPipesJcts.Height / 2)))
        Label1.Location = New Point(CInt(Math.Floor(PNL_NoPipesJcts.Width / 2 - Label1.Width / 2)), CInt(Math.Floor(PNL_NoPipesJcts.Height / 2 - Label1.Height / 2)))

        PNL_NoPipesJcts.Visible = True

    End Sub

    ''' <summary>
    ''' Opens a modal list of the undefined-text entries for the variables section. The same handler
    ''' serves the error picture, label and panel, and the form is disposed once the dialog closes.
    ''' </summary>
    Private Sub ShowErrors(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC_Undefined.Click, LBL_Errors.Click, PNL_Errors.Click
        Dim C_Errors As String = VariablesData.GSCUndefinedText(AnalysisSetup.Section.GSC_Variables)

        Dim winToOpen As New General_Info_Form

        With winToOpen
            .Text = "Variables Inconsistencies"
            .HelpTopic = HelpSource.HelpEnum.Goal_Seek_And_Control_Inconsistencies
            CommonControls.AddStringArrayToListBox(.LST_Info, C_Errors, True)
            .ShowData(0, 0, True)

        End With

        winToOpen.ShowDialog()
        winToOpen.Dispose()
    End Sub
End Class
