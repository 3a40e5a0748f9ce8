' Fills fluid list views from several fluid sources and keeps the user control's buttons, tab
' folders, alias box and model combos in step with the selected database option and the project
' fluid tree. LoadFluidsIntoList is the one place that builds a source list, and SetupMixtureForm
' reuses it for the mixture form's list. Fluid aliases live in the shared parallel arrays
' CPFluidName and CPFluidNameAlias, counted by NumFluidAlias; AddNewAlias, RemoveAlias and
' SetAliasName must keep both arrays the same length. Option Compare Text makes every string "="
' here case-insensitive, which the name matching relies on.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Collections.Generic
Imports AFTCComponents
Partial Friend Class AS_Fluid_GasUC
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Rebuilds LocalListView for one source type: it clears the items, picks columns and fills
	''' rows by DBType, then selects the first row, focuses the list and sizes the columns. A DBType
	''' that matches no case leaves the list empty.
	''' </summary>
	Private Sub LoadFluidsIntoList(ByVal DBType As Integer, ByRef LocalListView As ListView, ByRef LoadLDB As Boolean, Optional UserLibOnly As Boolean = False)
		' In EXE_Mode errors are skipped, so the routine still reaches the end, where the cursor
		' is set back to the default.
		If EXE_Mode Then On Error Resume Next
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("In LoadFluidsIntoList", 0, "", 8, 0, False)
		LocalListView.Items.Clear()

		Select Case DBType
			Case 0
				Dim Mnum As New ListViewItem

				Mnum.Text = "User Specified"
				Mnum.Tag = "n1"
				LocalListView.Items.Add(Mnum)
			Case 1
				LocalListView.Columns.Clear()
				LocalListView.Columns.Add("Name", LocalListView.ClientRectangle.Width - System.Windows.Forms.SystemInformation.VerticalScrollBarWidth)

				' Only FluidType 1 fluids are listed. UserLibOnly inverts the source filter: True
				' keeps fluids whose source DBSourceType is not 1, and False keeps only those
				' whose source type is 1.
				For i As Integer = 1 To NumCustomFluids
					With CustomFluidObj(i)
						If .FluidType = 1 Then
							If UserLibOnly AndAlso DatabaseObj(CustomFluidObj(i).DBSourceNum).DBSourceType = 1 Then
								'Do Nothing
							ElseIf Not UserLibOnly AndAlso DatabaseObj(CustomFluidObj(i).DBSourceNum).DBSourceType <> 1 Then
								'Do Nothing
							Else
								Dim FluidItem As New ListViewItem
								FluidItem.Text = .FluidName
								FluidItem.Tag = .DBSourceNum
								' The tag is "n" plus the item count before the add, so the rows
								' get "n0", "n1" and so on in load order. The tags stay with their
								' rows after the Sort below.
								FluidItem.Tag = "n" & ToSTR(LocalListView.Items.Count)
								LocalListView.Items.Add(FluidItem)
							End If
						End If
					End With
				Next i
				LocalListView.Sort()
			Case 2, 3 'chempak liquid
				If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Fluid type is Chemkpak", 0, "", 8, 0, False)
				' The list is hidden while a possibly long list is filled and shown again after
				' the loop.
				LocalListView.Visible = False
				LocalListView.Columns.Clear()
				LocalListView.Columns.Add("Name")
				LocalListView.Columns.Add("Synonym #1")
				LocalListView.Columns.Add("Synonym #2")
				LocalListView.Columns.Add("Formula")
				LocalListView.Columns.Add("Structure")


				' The fluid table is loaded from disk lazily, on the first call that finds it
				' empty.
				If ChempakStatus = 1 Then
					If NumChempakFluids = 0 Then
						If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Calling LoadChempakFluidsFromDisk", 0, "", 8, 0, False)
						LoadChempakFluidsFromDisk()
						If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Back from LoadChempakFluidsFromDisk", 0, "", 8, 0, False)
					End If
					If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("There are " & NumChempakFluids.ToString & " fluids", 0, "", 8, 0, False)
					Dim CPFluidCount As Integer = 0

					For i As Integer = 1 To NumChempakFluids
						' Slots with no name are skipped, so CPFluidCount can be lower than
						' NumChempakFluids.
						If ChempakFluid(i).Name <> Nothing Then
							' Example: with LoadLDB False, index 700 is skipped, while 600 and 756
							' are kept, because the test is i > 600 and i <= 755.
							If LoadLDB Or Not (i > 600 And i <= 755) Then 'fluids 600-755 are LDB fluids
								CPFluidCount = CPFluidCount + 1
								With ChempakFluid(i)
									Dim LVI As New ListViewItem
									With LVI
										.Text = ChempakFluid(i).Name
										' Name and Tag both carry MixKey(0, 0) plus the fluid
										' index, so an item can be found by key through the Items
										' collection.
										.Name = MixKey(0, 0) & ToSTR(i)
										.Tag = MixKey(0, 0) & ToSTR(i)
										.SubItems.Add(ChempakFluid(i).Synonym1)
										.SubItems.Add(ChempakFluid(i).Synonym2)
										.SubItems.Add(ChempakFluid(i).Formula)
										.SubItems.Add(ChempakFluid(i).FluidStructure)
										' In the demo modes, demo fluids get image 1 and a leading
										' space. IsChempakDemoFluid trims, so the space does not
										' stop the name from matching later.
										If DemoType = 1 Or DemoType = 3 Then
											If IsChempakDemoFluid(ChempakFluid(i).Name) Then
												.ImageIndex = 1
												.Text = " " & .Text
											End If
										End If
										If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Adding to list (" & CPFluidCount.ToString & "): " & LVI.Text, 0, "", 8, 0, False)
										LocalListView.Items.Add(LVI)
									End With
								End With
							End If
						End If
					Next i
				Else
					' When Chempak is unavailable, a single placeholder row is added instead, so
					' the list is never empty in this case.
					Dim LVI As New ListViewItem
					LVI.Text = "No Chempak Fluids Available"
					LocalListView.Items.Add(LVI)
				End If
				If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Done adding to list", 0, "", 8, 0, False)
				LocalListView.Visible = True
			Case 5 'Bayer Liquor
				LocalListView.Columns.Clear()
				LocalListView.Columns.Add("Name")
				Dim Mnum As New ListViewItem

				Mnum.Text = "(User Specified Bayer Liquor)"
				Mnum.Tag = 0
				Mnum.Tag = "n0"
				LocalListView.Items.Add(Mnum)
				' Custom fluids with FluidType 5 follow the fixed user-specified row that heads
				' the list.
				For i As Integer = 1 To NumCustomFluids
					With CustomFluidObj(i)
						If .FluidType = 5 Then
							Dim FluidItem As New ListViewItem
							FluidItem.Text = .FluidName
							FluidItem.Tag = .DBSourceNum
							FluidItem.Tag = "n" & ToSTR(LocalListView.Items.Count - 1)
							LocalListView.Items.Add(FluidItem)
						End If
					End With
				Next i
			Case 6, 7 'refprop
				LocalListView.Columns.Clear()
				LocalListView.Columns.Add("Name")
				LocalListView.Columns.Add("Synonym #1")
				LocalListView.Columns.Add("Synonym #2")
				LocalListView.Columns.Add("Formula")
				LocalListView.Columns.Add("Structure")
				If GetFluidDataList IsNot Nothing Then
					' Each row's key and tag come from the dictionary key ID, not from the row
					' position. The "Synonym #1" column holds FullName.
					For Each RPFluidData As KeyValuePair(Of Long, RefPropFluidData) In GetFluidDataList
						Dim ID As Long = RPFluidData.Key
						Dim FluidData As RefPropFluidData = RPFluidData.Value

						Dim Name As String = FluidData.ShortName
						If DBType = 7 Then
							' For DBType 7 these five names are left out of the list.
							If Name = "Air (dry)" OrElse Name = "R404A" OrElse Name = "R407C" OrElse Name = "R410A" OrElse Name = "R507A" Then Continue For
						End If

						Dim FullName As String = FluidData.FullName
						Dim fs As String = FluidData.FluidStructure
						Dim cf As String = FluidData.ChemicalFormula
						Dim syn As String = FluidData.Synonym

						Dim LVI As New ListViewItem
						With LVI
							.Text = Name
							.Name = MixKey(0, 0) & ToSTR(ID)
							.Tag = MixKey(0, 0) & ToSTR(ID)
							.SubItems.Add(FullName)
							.SubItems.Add(syn)
							.SubItems.Add(cf)
							.SubItems.Add(fs)
						End With
						LocalListView.Items.Add(LVI)
					Next
				End If
				LocalListView.Sort()
		End Select

		If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("List count = " & LocalListView.Items.Count.ToString, 0, "", 8, 0, False)
		' Selecting row 0 raises the list's selection events, which in turn set the buttons for
		' the new contents.
		If LocalListView.Items.Count > 0 Then LocalListView.Items.Item(0).Selected = True
		With LocalListView
			If .Enabled And .Visible Then .Focus()
		End With
		If GeneralDebugFlag = CodeBase.gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Resizing list", 0, "", 8, 0, False)
		' HeaderSize fits each column to the wider of its header and its contents.
		LocalListView.AutoResizeColumns(System.Windows.Forms.ColumnHeaderAutoResizeStyle.HeaderSize)

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	''' <summary>
	''' Handles three list events so the button states follow every kind of selection change. Add,
	''' Search and CreateMixture are enabled when the checked source has usable fluids. EditMixture
	''' is always disabled here, and LoadFromFile is enabled only for Chempak.
	''' </summary>
	Private Sub LVW_AvailableFluids_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LVW_AvailableFluids.Click, LVW_AvailableFluids.SelectedIndexChanged, LVW_AvailableFluids.ItemSelectionChanged
		If OPT_Database_Chempak.Checked = False And OPT_Database_RefProp.Checked = False And OPT_Database_AFTStandard.Checked = False And OPT_Database_UserLib.Checked = False Then Exit Sub
		Dim Enabled As Boolean = False
		If OPT_Database_Chempak.Checked Then
			If ChempakStatus = 1 Then
				Enabled = True
			Else
				Enabled = False
			End If
		ElseIf OPT_Database_RefProp.Checked Then
			' REFPROP is judged usable by the text of the first row. This reads item 0 directly.
			If LVW_AvailableFluids.Items.Item(0).Text <> "No REFPROP fluids available." Then
				Enabled = True
			Else
				Enabled = False
			End If
		ElseIf OPT_Database_AFTStandard.Checked Or OPT_Database_UserLib.Checked Then
			Enabled = True
		End If
		BTN_Add.Enabled = Enabled
		BTN_Search.Enabled = Enabled
		BTN_EditMixture.Enabled = False
		If OPT_Database_Chempak.Checked Then
			BTN_LoadFromFile.Enabled = Enabled
		Else
			BTN_LoadFromFile.Enabled = False
		End If

		If OPT_Database_AFTStandard.Checked Or OPT_Database_UserLib.Checked Then
			'RENVEVIA and user lib fluids cannot be mixtures
			BTN_CreateMixture.Visible = False
		Else
			BTN_CreateMixture.Visible = Enabled
			BTN_CreateMixture.Enabled = Enabled
		End If
	End Sub

	Private Sub LVW_AvailableFluids_ColumnClick(ByVal eventSender As Object, ByVal eventArgs As ColumnClickEventArgs) Handles LVW_AvailableFluids.ColumnClick
		' The sorter is attached on the first column click. Until then, the list uses its own Sort
		' order.
		LVW_AvailableFluids.ListViewItemSorter = lvwColumnSorter

		'If it is the same column then reverse the sort order, otherwise set the sort order as ascending.
		If eventArgs.Column = lvwColumnSorter.SortColumn Then
			If lvwColumnSorter.Order = SortOrder.Ascending Then
				lvwColumnSorter.Order = SortOrder.Descending
			Else
				lvwColumnSorter.Order = SortOrder.Ascending
			End If
		Else
			'set the column clicked as the sort column
			lvwColumnSorter.SortColumn = eventArgs.Column
			lvwColumnSorter.Order = SortOrder.Ascending
		End If

		'Perform the sort operation
		LVW_AvailableFluids.Sort()
	End Sub

	Private Sub LVW_AvailableFluids_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LVW_AvailableFluids.DoubleClick
		' Double-click acts as Add only when Add is currently allowed.
		If BTN_Add.Enabled Then BTN_Add_Click(BTN_Add, New System.EventArgs())
	End Sub

	''' <summary>
	''' Runs on SelectedIndexChanged alongside LVW_AvailableFluids_ClickEvent. For Chempak, it sets
	''' Add from ChempakStatus alone.
	''' </summary>
	Private Sub LVW_AvailableFluids_ItemClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LVW_AvailableFluids.SelectedIndexChanged
		If OPT_Database_Chempak.Checked Then
			If ChempakStatus = 1 Then
				BTN_Add.Enabled = True
			Else
				BTN_Add.Enabled = False
			End If
		End If
	End Sub

	Private Sub LVW_AvailableFluids_MouseDownEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LVW_AvailableFluids.MouseDown
		With LVW_AvailableFluids
			' The click logic reruns only when something is already selected.
			If .SelectedItems.Count = 0 Then Exit Sub
			LVW_AvailableFluids_ClickEvent(LVW_AvailableFluids, New System.EventArgs())
		End With
	End Sub

	Private Sub SSTab_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles SSTab.SelectedPageChanged
		' PreviousTab is Static, so it keeps its value between calls. Its -1 start marks the first
		' call, which disables both folders before any is enabled.
		Static PreviousTab As Integer = -1
		If PreviousTab = -1 Then
			_FRM_TabFolder_0.Enabled = False
			_FRM_TabFolder_1.Enabled = False
		End If

		' Only the folder of the visible tab stays enabled. Example: moving from tab 0 to tab 1
		' disables folder 0, enables folder 1, and stores 1.
		Select Case PreviousTab
			Case 0
				_FRM_TabFolder_0.Enabled = False
			Case 1
				_FRM_TabFolder_1.Enabled = False
		End Select

		Select Case SSTab.SelectedIndex
			Case 0
				_FRM_TabFolder_0.Enabled = True
			Case 1
				_FRM_TabFolder_1.Enabled = True
		End Select

		PreviousTab = SSTab.SelectedIndex
	End Sub
	''' <summary>
	''' Sets the Remove, AddToDatabase, EditMixture and alias controls for the clicked project-fluid
	''' node. Remove is allowed only on top-level nodes, and never while the ASME option is checked.
	''' </summary>
	Sub TVW_ProjectFluids_NodeClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_ProjectFluids.NodeMouseClick
		If OPT_Database_ASME.Checked Then
			'asme single fluid only
			BTN_Remove.Enabled = False
		Else
			If eventArgs.Node.Parent Is Nothing Then
				BTN_Remove.Enabled = True
			Else
				BTN_Remove.Enabled = False
			End If
		End If

		If OPT_Database_AFTStandard.Checked Then
			BTN_AddToDatabase.Enabled = True
		Else
			BTN_AddToDatabase.Enabled = False
		End If

		Dim FluidType As Integer = SysPropFluidType(eventArgs.Node.Tag)
		If FluidType = 1 Then
			BTN_EditMixture.Enabled = True
		Else
			BTN_EditMixture.Enabled = False
		End If

		' Nodes whose text contains "(mixture)" get no alias. For other nodes, Tag is set before
		' Text because setting Text raises TXT_Alias_TextChanged, which writes the alias back
		' under the name in Tag.
		If eventArgs.Node.Text.IndexOf("(mixture)") = -1 Then
			TXT_Alias.Enabled = True
			LBL_Alias.Enabled = True
			BTN_ResetAlias.Enabled = True
			TXT_Alias.Tag = RemoveEndParentheticalString(eventArgs.Node.Text)
			TXT_Alias.Text = GetAliasName(CStr(TXT_Alias.Tag))
		Else
			TXT_Alias.Enabled = False
			LBL_Alias.Enabled = False
			BTN_ResetAlias.Enabled = False
			' Tag is cleared before Text, so the TextChanged call gets an empty alias, which
			' SetAliasName ignores.
			TXT_Alias.Tag = ""
			TXT_Alias.Text = ""
		End If
	End Sub
	''' <summary>
	''' Returns True for an empty name or "None", and otherwise only when a top-level project node's
	''' text equals the name, compared without regard to case.
	''' </summary>
	Private Function FluidAvailable(ByRef Fluidname As String) As Boolean
		If String.IsNullOrEmpty(Fluidname) Or Fluidname = "None" Then
			FluidAvailable = True
		Else
			FluidAvailable = False
			If Not EmptyString(Fluidname) And TVW_ProjectFluids.Nodes.Count > 0 Then
				For Each node As System.Windows.Forms.TreeNode In TVW_ProjectFluids.Nodes
					Dim Temp As String

					If OPT_Database_Chempak.Checked Then
						Temp = node.Text
					Else
						Temp = node.Text
					End If

					If Fluidname = Temp And node.Parent Is Nothing Then
						FluidAvailable = True
						Exit Function
					End If
				Next
			End If
		End If
	End Function

	''' <summary>
	''' Mixture nodes (SysPropFluidType 1) are compared after RemoveEndParentheticalString; other
	''' nodes are compared by their full text.
	''' </summary>
	Function FluidAlreadyInProject(ByRef Fluidname As String) As Boolean

		FluidAlreadyInProject = False

		For Each node As System.Windows.Forms.TreeNode In TVW_ProjectFluids.Nodes
			If node.Parent Is Nothing Then
				Dim Temp As String

				If SysPropFluidType(node.Tag) = 1 Then
					Temp = RemoveEndParentheticalString(node.Text)
				Else
					Temp = node.Text
				End If

				If Temp = Fluidname Then
					FluidAlreadyInProject = True
					Exit Function
				End If
			End If
		Next
	End Function

	''' <summary>
	''' Example: if "New Mixture 1" and "New Mixture 2" are already in the project, the result is
	''' "New Mixture 3". Because of Option Compare Text, "new mixture 1" also counts as taken.
	''' </summary>
	Private Function GetNewMixtureDefaultName() As String
		Dim DefaultName As String = "New Mixture "
		Dim i As Integer = 1
		Do While FluidAlreadyInProject(DefaultName & i)
			i = i + 1
		Loop
		GetNewMixtureDefaultName = DefaultName & i
	End Function


	''' <summary>
	''' Maps the checked database option to the source type passed to LoadFluidsIntoList, with LDB
	''' fluids excluded. If no option is checked, the type stays 0 and the list gets only the "User
	''' Specified" row.
	''' </summary>
	Private Sub SetupMixtureForm(ByVal frm As CreateMixture_Form)
		Dim CreateMixDBID As Integer
		If OPT_Database_AFTStandard.Checked Then
			CreateMixDBID = 1
		ElseIf OPT_Database_ASME.Checked Then
			CreateMixDBID = 4
		ElseIf OPT_Database_Chempak.Checked Then
			CreateMixDBID = 2
			frm.MixtureType = CreateMixture_Form.MixtureTypeEnum.Chempak
		ElseIf OPT_Database_RefProp.Checked Then
			CreateMixDBID = 7
			frm.MixtureType = CreateMixture_Form.MixtureTypeEnum.REFPROP
		End If
		With frm
			.TXT_NewMixtureName.Text = GetNewMixtureDefaultName
			LoadFluidsIntoList(CreateMixDBID, .LVW_AvailableFluids, False)
			' If neither fraction option is checked, the grid header and fraction label keep their
			' current text.
			If OPT_MixtureFraction_Mass.Checked Then
				.GRD_Data.TextMatrix(0, 2) = "Mass" & vbNewLine & "Fraction (%)"
				.LBL_Fraction.Text = "Mass &Fraction:"
			ElseIf OPT_MixtureFraction_Mole.Checked Then
				.GRD_Data.TextMatrix(0, 2) = "Mole" & vbNewLine & "Fraction (%)"
				.LBL_Fraction.Text = "Mole &Fraction:"
			End If
		End With
	End Sub

	''' <summary>
	''' Needs a selected node. Child nodes are removed from the last one to the first, and each
	''' removal also drops its alias entry; the selected node is removed last.
	''' </summary>
	Public Sub RemoveFluid()
		Dim RemoveIndex As Integer = 0
		With TVW_ProjectFluids
			Dim TempNode As System.Windows.Forms.TreeNode
			Dim NodeText As String
			Do While .SelectedNode.Nodes.Count
				TempNode = .SelectedNode.LastNode
				NodeText = TempNode.Text
				RemoveAlias(NodeText)
				TempNode.Text = NodeText
				.Nodes.Remove(.SelectedNode.LastNode)
			Loop
			TempNode = .SelectedNode
			NodeText = TempNode.Text
			RemoveAlias(NodeText)
			TempNode.Text = NodeText
			TXT_Alias.Text = ""
			.Nodes.Remove(.SelectedNode)
			If .Nodes.Count = 0 Then
				BTN_Remove.Enabled = False
				BTN_EditMixture.Enabled = False
			End If
		End With

		' In RENVEVIA mode the project has one fluid slot, so it is reset to "None".
		If OPT_Database_AFTStandard.Checked Then
			SystemData.NumberOfProjectFluids = 0
			SystemData.ProjectFluid(1).FluidName = "None"
		End If
	End Sub

	''' <summary>
	''' Offers only the models the project fluid has data for, then selects the system's current
	''' state and enthalpy models. The early exit guards the reads of ProjectFluid(1), which a zero
	''' upper bound would not have.
	''' </summary>
	Private Sub LoadArrowFluidCombos()

		If UBound(SystemData.ProjectFluid) = 0 Then Exit Sub

		Dim State As String
		Dim Change_List_Index_Flag As Boolean

		' BindStart and BindEnd bracket all the adds, and each add is skipped when the model's
		' text is empty.
		With CMB_EquationOfState
			.BindStart()

			State = GetStateModelText(StateModelEnum.StateModelZConstant)
			If Not String.IsNullOrEmpty(State) Then
				.RENVEVIAListAdd(State, StateModelEnum.StateModelZConstant)
			End If

			State = GetStateModelText(StateModelEnum.StateModelIdealGas)
			If Not String.IsNullOrEmpty(State) Then
				.RENVEVIAListAdd(State, StateModelEnum.StateModelIdealGas)
			End If

			' Redlich-Kwong needs both critical pressure and critical temperature units. The three
			' acentric-factor models also need a nonzero acentric factor.
			If UnitsExist(SystemData.ProjectFluid(1).PcUnits) And UnitsExist(SystemData.ProjectFluid(1).TcUnits) Then
				State = GetStateModelText(StateModelEnum.StateModelRedlichKwong)
				If Not String.IsNullOrEmpty(State) Then
					.RENVEVIAListAdd(State, StateModelEnum.StateModelRedlichKwong)
				End If

				If SystemData.ProjectFluid(1).AcentricFactor <> 0.0# Then
					State = GetStateModelText(StateModelEnum.StateModelSoaveRedlichKwong)
					If Not String.IsNullOrEmpty(State) Then
						.RENVEVIAListAdd(State, StateModelEnum.StateModelSoaveRedlichKwong)
					End If

					State = GetStateModelText(StateModelEnum.StateModelPengRobinson)
					If Not String.IsNullOrEmpty(State) Then
						.RENVEVIAListAdd(State, StateModelEnum.StateModelPengRobinson)
					End If

					State = GetStateModelText(StateModelEnum.StateModelThreeParameter)
					If Not String.IsNullOrEmpty(State) Then
						.RENVEVIAListAdd(State, StateModelEnum.StateModelThreeParameter)
					End If
				End If
			End If

			' The table model is offered when the first density table point has a positive
			' pressure.
			If SystemData.ProjectFluid(1).DensityPressurePoint(1) > 0.0# Then
				State = GetStateModelText(StateModelEnum.StateModelTable)
				If Not String.IsNullOrEmpty(State) Then
					.RENVEVIAListAdd(State, StateModelEnum.StateModelTable)
				End If
			End If
			.BindEnd()
		End With

		With CMB_EnthalpyModel
			.BindStart()
			' The steam library fluid gets only the steam-table enthalpy model.
			If SystemData.ProjectFluid(1).FluidName = "Steam Library" Then
				.RENVEVIAListAdd(GetEnthalpyModelText(EnthalpyModelEnum.EnthalpyModelSteamTables), EnthalpyModelEnum.EnthalpyModelSteamTables)
			Else
				' RefEnthalpy at or below -1.0E+30 counts as no reference enthalpy, which also
				' removes the generalized option.
				If SystemData.ProjectFluid(1).RefEnthalpy > -1.0E+30 Then
					.RENVEVIAListAdd(GetEnthalpyModelText(EnthalpyModelEnum.EnthalpyModelReference), EnthalpyModelEnum.EnthalpyModelReference)
					If SystemData.ProjectFluid(1).AcentricFactor <> 0.0# And UnitsExist(SystemData.ProjectFluid(1).PcUnits) And UnitsExist(SystemData.ProjectFluid(1).TcUnits) Then
						.RENVEVIAListAdd(GetEnthalpyModelText(EnthalpyModelEnum.EnthalpyModelGeneralized), EnthalpyModelEnum.EnthalpyModelGeneralized)
					End If
				End If
				If SystemData.ProjectFluid(1).EnthalpyTablePressurePoint(1) > 0.0# Then
					.RENVEVIAListAdd(GetEnthalpyModelText(EnthalpyModelEnum.EnthalpyModelTable), EnthalpyModelEnum.EnthalpyModelTable)
				End If
			End If
			.BindEnd()
		End With

		' The returned flags are not used after these calls.
		Change_List_Index_Flag = Change_ComboBox_ListIndex(CMB_EquationOfState, GetStateModelText(SystemData.StateModel), False, False, False)
		Change_List_Index_Flag = Change_ComboBox_ListIndex(CMB_EnthalpyModel, GetEnthalpyModelText(SystemData.EnthalpyModel), False, False, False)

	End Sub

	''' <summary>
	''' Appends a name at a new last index, with its alias set equal to the name. Index 0 of both
	''' arrays is never filled here.
	''' </summary>
	Sub AddNewAlias(ByRef Fluidname As String)
		NumFluidAlias = NumFluidAlias + 1
		ReDim Preserve CPFluidName(NumFluidAlias)
		ReDim Preserve CPFluidNameAlias(NumFluidAlias)
		CPFluidName(NumFluidAlias) = Fluidname
		CPFluidNameAlias(NumFluidAlias) = CPFluidName(NumFluidAlias)
	End Sub
	Private Sub RemoveAlias(ByRef FullFluidName As String)

		'looks at all fluid name aliases and renames the one
		'being searched for back to it's original name if 
		'found.

		Dim i As Integer
		Dim index As Integer = 0
		Dim FluidFound As Boolean = False

		' The first matching name wins, so a duplicate name removes only one entry.
		For i = 1 To NumFluidAlias
			If CPFluidName(i) = FullFluidName Then
				FluidFound = True
				index = i
				Exit For
			End If
		Next i
		' The last entry is moved into the freed slot, so order is not kept. Example: removing
		' entry 1 of 3 moves entry 3 into slot 1 and leaves 2 entries.
		If FluidFound Then
			CPFluidName(index) = CPFluidName(NumFluidAlias)
			CPFluidNameAlias(index) = CPFluidNameAlias(NumFluidAlias)
			NumFluidAlias = NumFluidAlias - 1
			If NumFluidAlias > 0 Then
				ReDim Preserve CPFluidName(NumFluidAlias)
				ReDim Preserve CPFluidNameAlias(NumFluidAlias)
			Else
				' At zero entries both arrays become Nothing. AddNewAlias's ReDim Preserve creates
				' them again on the next add.
				CPFluidName = Nothing
				CPFluidNameAlias = Nothing
			End If
		End If

	End Sub
	Private Sub TXT_Alias_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TXT_Alias.TextChanged
		' The parentheses pass Text as a temporary copy, so the ByRef parameter cannot write back
		' into the text box.
		SetAliasName(CStr(TXT_Alias.Tag), (TXT_Alias.Text))
	End Sub

	Private Sub SetAliasName(ByRef FullFluidName As String, ByRef NewAliasName As String)

		Dim i As Integer
		Dim FluidName As String
		Dim FluidFound As Boolean

		' Aliases are not kept for RENVEVIA fluids.
		If OPT_Database_AFTStandard.Checked Then Exit Sub

		' Matching uses the name with its trailing parenthetical removed.
		FluidName = RemoveEndParentheticalString(FullFluidName)

		FluidFound = False

		For i = 1 To NumFluidAlias
			If CPFluidName(i) = FluidName Then
				FluidFound = True
				Exit For
			End If
		Next i

		' After Exit For, i still holds the found index. An empty alias is ignored, so clearing
		' the box keeps the previous alias.
		If FluidFound And Not String.IsNullOrEmpty(NewAliasName) Then
			CPFluidNameAlias(i) = NewAliasName
		End If

	End Sub
	Private Sub LoadUnits()
		'fills all the unit combos

		Load_PressureAbsolute_Units(CMB_AtmosphericPressureUnits)
		Load_PressureAbsolute_Units(CMB_STPPressureUnits)
		Load_Temperature_Units(CMB_STPTemperatureUnits)

	End Sub
	''' <summary>
	''' Works only in demo types 1 and 3. The name is trimmed and compared without case against the
	''' six names set by SetupDemoChempakFluids, which must run first.
	''' </summary>
	Function IsChempakDemoFluid(ByRef FluidText As String) As Boolean
		IsChempakDemoFluid = False
		If DemoType = 1 Or DemoType = 3 Then
			For I As Integer = 1 To 6
				If FluidText.Trim() = DemoChempakFluids(I) Then
					IsChempakDemoFluid = True
					Exit For
				End If
			Next I
		End If
	End Function

	Private Sub SetupDemoChempakFluids()
		' The array is 1-based, and slot 0 is left unused.
		ReDim DemoChempakFluids(6)
		DemoChempakFluids(1) = "air"
		DemoChempakFluids(2) = "helium"
		DemoChempakFluids(3) = "hydrogen"
		DemoChempakFluids(4) = "nitrogen"
		DemoChempakFluids(5) = "oxygen"
		DemoChempakFluids(6) = "steam"
	End Sub

	''' <summary>
	''' Gives one tab-indented line per demo fluid, each ending in CRLF, including the last.
	''' </summary>
	Public Function DemoChempakFluidList() As String
		Dim temp As String
		temp = ""
		For i As Integer = 1 To 6
			temp = temp & vbTab & DemoChempakFluids(i) & vbCrLf
		Next
		DemoChempakFluidList = temp
	End Function


End Class
