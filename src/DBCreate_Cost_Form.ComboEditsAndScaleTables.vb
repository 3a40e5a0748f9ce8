Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid.Classic
Imports System.Diagnostics
Imports System.Drawing
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports C1.Win.C1Report
Imports System.Windows.Forms
Partial Friend Class DBCreate_Cost_Form
	Inherits System.Windows.Forms.Form



Private Sub GRD_JctCosts_ComboCloseUp(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_JctCosts.ComboCloseUp
	Dim UnitsType As Integer
	Dim CostType As optobjCostTypeEnum
	Dim CostPer As costperEnum
	Dim i As Integer
	Dim TempStr As String

	Dim ObjType As Integer

	i = GetCustomJctIndex()
	ObjType = TempCustomJct(i).JctType

	With GRD_JctCosts
		If .EditText = .TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub

		TempStr = .EditText
		.TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText

		Select Case eventArgs.Row
			Case 2
				'change in cost type
				'determine the new cost type
				TempStr = .TextMatrix(2, eventArgs.Col)
				CostType = GetObjectiveCostTypeFromName(TempStr, True)

				'check the cost per
				TempStr = .TextMatrix(8, eventArgs.Col)
				CostPer = GetCostPerFromText(TempStr)

				Select Case CostType
					Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeOperating
						If Not IsValidObjCost(ComponentData.objtypesEnum.objtypeJct, CostPer, CostType, ObjType) Then
							'reset the units per to lump sum
							.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperItem)
							'reset the flow basis units to NA
							.TextMatrix(9, eventArgs.Col) = "NA"
							'set the flow basis label to (None) if it is currently blank
							If .TextMatrix(12, eventArgs.Col) = "NA" Then
								.TextMatrix(12, eventArgs.Col) = "(None)"
							End If
						End If
						'reset the cross section areas to NA (column 13)
						.TextMatrix(13, eventArgs.Col) = "NA"
					Case optobjCostTypeEnum.optobjCostTypeMaintenance
						If Not IsValidObjCost(ComponentData.objtypesEnum.objtypeJct, CostPer, CostType, ObjType) Then
							'reset the flow basis to NA
							.TextMatrix(12, eventArgs.Col) = "NA"
							'assume operating hours as the new flow basis
							.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperTime)
							.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(35)
							'set the cross section areas to (None) if it is currently blank
							If .TextMatrix(13, eventArgs.Col) = "NA" Then
								.TextMatrix(13, eventArgs.Col) = "(None)"
							End If
						End If
				End Select


			Case 6
				'change in flow basis
				'determine the new cost type
				TempStr = .TextMatrix(2, eventArgs.Col)
				CostType = GetObjectiveCostTypeFromName(TempStr, True)

				'check the cost per
				TempStr = .TextMatrix(8, eventArgs.Col)
				CostPer = GetCostPerFromText(TempStr)

				Select Case CostType
					Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeOperating
						Dim NewBasisType As Integer

						TempStr = .TextMatrix(6, eventArgs.Col)
						NewBasisType = GetTableUsageFromText(TempStr)


						Select Case NewBasisType
							Case tableUsageEnum.tableUsageNone
								'a time flow basis has been selected
								'reset the cost flow basis units to NA
								.TextMatrix(11, eventArgs.Col) = "NA"
								'set the flow basis units label to "" if it is currently blank
								If .TextMatrix(7, eventArgs.Col) = "NA" Then
									.TextMatrix(7, eventArgs.Col) = ""
								End If
								'reset the cross section areas to NA
								.TextMatrix(12, eventArgs.Col) = "NA"

								'if the cost per is no longer valid then set it to lump sum
								If Not IsValidObjCost(ComponentData.objtypesEnum.objtypeJct, CostPer, CostType, ObjType) Then
									.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperItem)
									.TextMatrix(9, eventArgs.Col) = "NA"
								End If
							Case tableUsageEnum.tableUsageMultiplier
								'reset the cost flow basis units to NA
								.TextMatrix(11, eventArgs.Col) = "NA"
								'set the flow basis units label to "" if it is currently blank
								If .TextMatrix(7, eventArgs.Col) = "NA" Then
									.TextMatrix(7, eventArgs.Col) = ""
								End If
								'reset the cost per to lump sum
								.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperItem)
								.TextMatrix(9, eventArgs.Col) = "NA"
								'set the cross section areas to (None) if it is currently blank
								If .TextMatrix(12, eventArgs.Col) = "NA" Then
									.TextMatrix(12, eventArgs.Col) = "(None)"
								End If
							Case tableUsageEnum.tableUsageCost
								'toggle to a cost flow basis
								'set the flow basis units to 1.0, set the cross section area to (None)
								'or at least initialize it
								'if it already exists don't change it
								If .TextMatrix(11, eventArgs.Col) = "NA" Then _
								 .TextMatrix(11, eventArgs.Col) = "1"
								If .TextMatrix(12, eventArgs.Col) = "NA" Then _
								 .TextMatrix(12, eventArgs.Col) = "(None)"

								'set the base units to NA
								.TextMatrix(7, eventArgs.Col) = "NA"
								.TextMatrix(8, eventArgs.Col) = "NA"
								.TextMatrix(9, eventArgs.Col) = "NA"
						End Select

					Case optobjCostTypeEnum.optobjCostTypeMaintenance

						'Maintenance costs are either per year, per flow, or per year and per flow

						Dim NewBasisType As Integer

						TempStr = .TextMatrix(6, eventArgs.Col)
						NewBasisType = GetTableUsageFromText(TempStr)

						Select Case NewBasisType
							Case tableUsageEnum.tableUsageNone
								'a time flow basis has been selected
								'reset the cost flow basis units to NA
								.TextMatrix(11, eventArgs.Col) = "NA"
								'set the flow basis units label to "" if it is currently blank
								If .TextMatrix(7, eventArgs.Col) = "NA" Then
									.TextMatrix(7, eventArgs.Col) = ""
								End If
								'reset the cross section areas to NA
								.TextMatrix(12, eventArgs.Col) = "NA"

								'if the cost per is no longer valid then set it to series for the number of years in the analysis
								If Not IsValidObjCost(ComponentData.objtypesEnum.objtypeJct, CostPer, CostType, ObjType) Then
									.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperTime)
									.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(35)
								End If
							Case tableUsageEnum.tableUsageMultiplier
								'reset the cost flow basis units to NA
								.TextMatrix(11, eventArgs.Col) = "NA"
								'set the flow basis units label to "" if it is currently blank
								If .TextMatrix(7, eventArgs.Col) = "NA" Then
									.TextMatrix(7, eventArgs.Col) = ""
								End If
								'reset the cost per to series per analysis year
								.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperTime)
								'if the cost per is not valid then set the cost units to time
								If Not IsValidObjCost(ComponentData.objtypesEnum.objtypeJct, CostPer, CostType, ObjType) Then _
								 .TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(35)
								'set the cross section areas to (None) if it is currently blank
								If .TextMatrix(12, eventArgs.Col) = "NA" Then
									.TextMatrix(12, eventArgs.Col) = "(None)"
								End If
							Case tableUsageEnum.tableUsageCost
								'toggle to a cost flow basis
								'set the flow basis units to 1.0, set the cross section area to (None)
								'or at least initialize it
								'if it already exists don't change it
								If .TextMatrix(11, eventArgs.Col) = "NA" Then _
								 .TextMatrix(11, eventArgs.Col) = "1"
								If .TextMatrix(12, eventArgs.Col) = "NA" Then _
								 .TextMatrix(12, eventArgs.Col) = "(None)"

								'set the base units to NA
								.TextMatrix(7, eventArgs.Col) = "NA"

								'for these junction types maintenance per item is valid
								If ObjType = 17 Or ObjType = 9 Then
									'maintenance cost per item per year
									.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperTimeperItem)
									'if the cost per is not valid then set the units to time
									If Not IsValidObjCost(ComponentData.objtypesEnum.objtypeJct, CostPer, CostType, ObjType) Then _
									 .TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(35)
								Else
									'maintenance cost is not per item
									.TextMatrix(8, eventArgs.Col) = "NA"
									.TextMatrix(9, eventArgs.Col) = "NA"
								End If
						End Select
				End Select


			Case 8
				TempStr = .TextMatrix(eventArgs.Row, eventArgs.Col)
				UnitsType = UnitTypeForCost(TempStr)
				If UnitsType = -1 Then
					.TextMatrix(9, eventArgs.Col) = "NA"
				Else
					TempStr = .TextMatrix(9, eventArgs.Col)
					If Not IsUnitsInFamily(UnitsType, TempStr) Then
						.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(UnitsType)
					End If
				End If
		End Select
	End With

	CostDBSaved = False
	JctGridChanged = True
	SetGridCellColors(GRD_JctCosts, eventArgs.Col)

	SetJunctionComboBoxIndices()

End Sub

Private Sub SetJunctionComboBoxIndices()

	Dim i As Long
	Dim j As Long

	With GRD_JctCosts

		For j = 1 To .Cols - 1
			For i = 1 To .Rows - 1
				If IsJunctionCellCombo(i, j) Then
					.Cell(CType(20, C1.Win.C1FlexGrid.Classic.CellPropertySettings), i, j) = 1
				Else
					.Cell(CType(20, C1.Win.C1FlexGrid.Classic.CellPropertySettings), i, j) = 0
				End If
			Next i
		Next j

	End With

End Sub


Private Sub GRD_MaterialCosts_ComboCloseUp(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_MaterialCosts.ComboCloseUp

	Dim UnitsType As Integer
	Dim CostType As optobjCostTypeEnum
	Dim CostPer As costperEnum
	Dim TableUsage As tableUsageEnum
	Dim UpToDate As Boolean
	Dim TempStr As String


	With GRD_MaterialCosts
		If .EditText = .TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub

		TempStr = .EditText
		.TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText

		Select Case eventArgs.Row
			Case 2
				'change in cost type
				'determine the new cost type
				TempStr = .TextMatrix(2, eventArgs.Col)
				CostType = GetObjectiveCostTypeFromName(TempStr, True)

				'check the cost per
				TempStr = .TextMatrix(8, eventArgs.Col)
				CostPer = GetCostPerFromText(TempStr)

				Select Case CostType
					Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeOperating
						Dim ObjType As Integer

						If Not IsValidObjCost(ComponentData.objtypesEnum.objtypePipe, CostPer, CostType, 0) Then
							'reset the units per to dollars per length
							.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperLength)
							'reset units per-length for pipe
							ObjType = 0
							TempStr = .TextMatrix(9, eventArgs.Col)
							If Not IsUnitsInFamily(ObjType, TempStr) Then
								.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(0)
							End If
							'reset the flow basis units to NA
							.TextMatrix(10, eventArgs.Col) = "NA"
							'reset the cost flow basis to NA
							.TextMatrix(12, eventArgs.Col) = "NA"
						End If
						'reset the cross section areas to NA
						.TextMatrix(13, eventArgs.Col) = "NA"
					Case optobjCostTypeEnum.optobjCostTypeMaintenance
						Dim ObjType As Integer

						If Not IsValidObjCost(ComponentData.objtypesEnum.objtypePipe, CostPer, CostType, 0) Then
							'reset the units per to series per length based on the number of analysis years
							.TextMatrix(8, eventArgs.Col) = GetCostPerText(costperEnum.costperTimeperLength)
							'reset units per length per year
							ObjType = 35
							TempStr = .TextMatrix(9, eventArgs.Col)
							If Not IsUnitsInFamily(ObjType, TempStr) Then
								.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(35)
							End If
							'reset units per-length for pipe
							ObjType = 0
							TempStr = .TextMatrix(10, eventArgs.Col)
							If Not IsUnitsInFamily(ObjType, TempStr) Then
								.TextMatrix(10, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(0)
							End If
							'set the cross section areas to none if it's currently undefined
							If .TextMatrix(13, eventArgs.Col) = "NA" Then _
							 .TextMatrix(13, eventArgs.Col) = "(None)"
						End If

				End Select

			Case 8
				TempStr = .TextMatrix(8, eventArgs.Col)
				UnitsType = UnitTypeForCost(TempStr)
				If UnitsType = -1 Then
					.TextMatrix(9, eventArgs.Col) = "NA"
				Else
					TempStr = .TextMatrix(9, eventArgs.Col)
					If Not IsUnitsInFamily(UnitsType, TempStr) Then
						.TextMatrix(9, eventArgs.Col) = ComponentData.ParameterData.PreferredUnits(UnitsType)
					End If
				End If
		End Select
	End With

	CostDBSaved = False
	MaterialGridChanged = True
	SetGridCellColors(GRD_MaterialCosts, eventArgs.Col)
	SetPipeMaterialComboBoxIndices()

End Sub

Private Sub LoadScaleTables()

	Try

		Dim i As Integer
		Dim NewItem As ListViewItem

		With LVW_ScaleTables

			.Items.Clear()

			For i = 1 To CostDB.NumberOfScaleTables
				NewItem = New ListViewItem
				With NewItem
					.Text = CostDB.GetScaleTableName(i)
					.Name = CostDB.GetScaleTableName(i)
					.Tag = CostDB.GetScaleTableType(i)
					.SubItems.Add(CostDB.TableTypeText(CostDB.GetScaleTableType(i)))
					.SubItems.Add(CostDB.TableFormatText(CostDB.GetScaleTableFormat(i)))
				End With
				.Items.Add(NewItem)
			Next

			.Columns.Item(0).Width = 250
			.Columns.Item(1).Width = 80
			.Columns.Item(2).Width = 80

			.Sort()

		End With

	Catch ex As Exception
	End Try

End Sub


Private Sub ReadDBEnergyCosts_DEAD(ByRef FileNum As Integer)

End Sub

Private Sub UpdateScaleTable()

	Dim column As Integer
	Dim row As Integer
	Dim NewScaleTable As RawDataSet
	Dim NumYGroups As Integer

	Dim TableName As String
	Dim TableType As scaletableEnum
	Dim TableFormat As tableUsageEnum
	Dim GroupIndex As Integer
	Dim PointIndex As Integer

	Dim Xvalue As Single
	Dim Yvalue As Single
	Dim NumPoints() As Integer
	ReDim NumPoints(2)

	If EXE_Mode Then On Error Resume Next

	'Exit if there is nothing to add or the user cancels
	If ActiveScaleTable = 0 Then
		Exit Sub
	End If

	NewScaleTable = New RawDataSet

	'find the number of multipliers that are defined in the table (the data set to add to the database requires this)
	NumYGroups = 1
	With GRD_ScaleTable
		For column = .Cols - 1 To 2 Step -1
			For row = 1 To .Rows - 1
				If IsNumeric(.TextMatrix(row, column)) Then
					NumYGroups = column - 1
					Exit For
				End If
			Next row
			If NumYGroups > 1 Then Exit For
		Next column
	End With

	'reset the table
	With NewScaleTable
		.ClearAllXYData()
		.ResetNumYGroups(NumYGroups)
		.XUnits = CMB_ScaleTableUnits.Text
		.YUnits(1) = "Decimal"
	End With

	'set the data in the dataset
	With GRD_ScaleTable
		For row = 1 To (.Rows - 1)
			If Not String.IsNullOrEmpty(.TextMatrix(row, 1)) Then
				Xvalue = CommonNumbers.CSingle(.TextMatrix(row, 1), False, False)

				For column = 2 To NumYGroups + 1
					If String.IsNullOrEmpty(.TextMatrix(row, column)) Then
						Yvalue = GetSpecialOutputFlags(3, False)
					Else
						Yvalue = CommonNumbers.CSingle(.TextMatrix(row, column), False, False)
					End If
					If column = 2 Then
						GroupIndex = NewScaleTable.AddXYData(Xvalue, Yvalue, 1, -2, False)
					Else
						PointIndex = NewScaleTable.AddXYData(Xvalue, Yvalue, column - 1, GroupIndex, False)
					End If
				Next column
			End If
		Next row

	End With

	TableName = CostDB.GetScaleTableName(ActiveScaleTable)
	TableType = CostDB.GetScaleTableType(ActiveScaleTable)
	TableFormat = CostDB.GetScaleTableFormat(ActiveScaleTable)

	NumPoints(1) = 0
	If TableType = scaletableEnum.scaletablePower Then
		If IsAutomatedSizingUsedAny() And CHK_PumpDiscrete.Enabled And CHK_PumpDiscrete.Checked Then
			NumPoints(1) = 1
		End If
	End If

	NumPoints(2) = 0
	If TableType = scaletableEnum.scaletableCv Then
		If IsAutomatedSizingUsedAny() And CHK_ValveDiscrete.Enabled And CHK_ValveDiscrete.Checked Then
			NumPoints(2) = 1
		End If
	End If

	GroupIndex = CostDB.AddUpdateScaleTable("", TableName, TableType, TableFormat, NewScaleTable, NumPoints)

	'flag the cost database as changed (needs to be saved)
	CostDBSaved = False
	ScaleTableGridChanged = False

End Sub

Private Sub UpdatePipeMaterialCosts()

	Dim col As Integer
	Dim CostType As optobjCostTypeEnum
	Dim CostPer As costperEnum
	Dim UnitsText As String
	Dim RefersToIndex As Integer
	Dim CostYear As Single
	Dim TempStr As String
	Dim ObjName As String
	Dim MaterialType As String
	Dim MaterialSize As String
	Dim MaterialSchedule As String
	Dim MaterialGrade As String
	Dim UnitsLabel As String
	Dim TableUsageFlag As Integer

	Dim IsValidMaterialItem As Boolean
	Dim ErrorNum As Integer
	Dim ColDataStr As String
	Dim IdPosition As Integer
	Dim ColGroupIndex As Integer
	Dim MaterialID As Integer
	Dim BasisType As String
	Dim MaterialCrossSections As String

	'this shouldn't ever happen but just in case...
	If String.IsNullOrEmpty(ActiveMaterialRefersTo) Then Exit Sub

	MaterialType = "None"
	MaterialSize = "None"
	MaterialSchedule = "None"
	MaterialGrade = "None"
	TableUsageFlag = 0

	'find the index of the refers to catagory
	RefersToIndex = CostDB.FindCostGroupIndex(ActiveMaterialRefersTo, ComponentData.objtypesEnum.objtypeBoth)
	'delete all existing cost items under the refers to catagory
	If RefersToIndex > 0 Then CostDB.RemoveAllCostItemsFromGroup(RefersToIndex)

	With GRD_MaterialCosts
		For col = 1 To .Cols - 1

			ColDataStr = CStr(.ColData(col))
			IdPosition = ColDataStr.IndexOf("-id")
			ColGroupIndex = 0
			If Not IdPosition < 0 Then
				ColGroupIndex = CommonNumbers.CInteger(ColDataStr.Substring(1, IdPosition - 1), False)
			End If

			'only process columns without a group id or belonging to the refers to catagory
			If ColGroupIndex = 0 Or ColGroupIndex = RefersToIndex Then
				IsValidMaterialItem = True


				'material cost item
				If String.IsNullOrEmpty(.TextMatrix(1, col)) Then
					ObjName = ""
				Else
					ObjName = .TextMatrix(1, col).Trim
				End If
				TempStr = .TextMatrix(2, col)
				CostType = GetObjectiveCostTypeFromName(TempStr, True)
				If CostType = 0 Then IsValidMaterialItem = False

				If IsNumeric(.TextMatrix(7, col)) Then
					CostYear = CommonNumbers.CSingle(.TextMatrix(7, col), False, False)
				Else
					IsValidMaterialItem = False
				End If

				TempStr = .TextMatrix(8, col)
				CostPer = GetCostPerFromText(TempStr)
				If CostPer = 0 Then IsValidMaterialItem = False

				UnitsLabel = .TextMatrix(9, col).Trim
				If String.IsNullOrEmpty(UnitsLabel) Then IsValidMaterialItem = False

				MaterialGrade = .TextMatrix(10, col).Trim
				If String.IsNullOrEmpty(MaterialGrade) Then IsValidMaterialItem = False

				UnitsText = CMB_MonetaryUnit.Text.Trim
				BasisType = .TextMatrix(12, col).Trim
				If BasisType = "" Or BasisType = "(None)" Or BasisType = "NA" Then BasisType = "None"

				MaterialCrossSections = .TextMatrix(13, col).Trim
				If MaterialCrossSections = "" Or MaterialCrossSections = "(None)" Or MaterialCrossSections = "NA" Then _
				 MaterialCrossSections = "None"

				If IsValidMaterialItem Then
					TempStr = "10"
					TempStr = TempStr & Format(CInt(CostType), "0#")
					TempStr = TempStr & Format(CInt(CostPer), "0#")
					TempStr = TempStr & "01"
					MaterialID = CInt(TempStr)

					ErrorNum = CostDB.AddPipeMaterialCost(TempMaterials, NumTempMaterials, CostDBFilename, 2, ActiveMaterialRefersTo, ObjName, MaterialID, MaterialType, MaterialSize, MaterialSchedule, UnitsText, UnitsLabel, MaterialGrade, TableUsageFlag, CostYear, BasisType, MaterialCrossSections)
				Else
					ErrorNum = -999
				End If
				If ErrorNum <> 0 Then
					If ErrorNum = -999 Then
						TempStr = "the data for the cost item was either invalid or incomplete."
					ElseIf ErrorNum = -2 Then
						TempStr = "the material, size or type designation was invalid."
					ElseIf ErrorNum = -1 Then
						TempStr = "it was a duplicate cost item."
					Else
						TempStr = "of an unknown error adding cost item."
					End If
					TempStr = "A cost item for the previous material was not added because " & TempStr

					TempStr = TempStr & vbCrLf & vbCrLf & "Please reselect the previous material and reenter the data as needed."
					ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
				End If

			End If
		Next col

	End With

	CostDBSaved = False
	MaterialGridChanged = False

End Sub

Private Sub BTN_AddScaleTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddScaleTable.Click

	Dim TableName As String
	Dim TableType As scaletableEnum
	Dim TableFormat As tableUsageEnum
	Dim IsValidName As Boolean
	Dim NewTable As RawDataSet
	Dim GroupIndex As Integer
	Dim TempStr As String
	Dim NewItem As ListViewItem
	Dim NumPoints() As Integer

	ReDim NumPoints(2)

	If CostDB Is Nothing Then Exit Sub
	If ScaleTableGridChanged Then UpdateScaleTable()


	'get the name, type and format for the new table
	Do
		Dim NewScaleTable_form As ScaleTable_Form = New ScaleTable_Form

		NewScaleTable_form.ShowDialog(Me)

		If NewScaleTable_form.DialogResult = Windows.Forms.DialogResult.OK Then
		Else
			Exit Sub
		End If

		TableName = NewScaleTable_form.TXT_Name.Text.Trim

		'get the selected options
		If NewScaleTable_form.OPT_TableType_Diameter.Checked Then
			TableType = scaletableEnum.scaletableSize
		ElseIf NewScaleTable_form.OPT_TableType_Time.Checked Then
			TableType = scaletableEnum.scaletableTime
		ElseIf NewScaleTable_form.OPT_TableType_Power.Checked Then
			TableType = scaletableEnum.scaletablePower
		ElseIf NewScaleTable_form.OPT_TableType_Cv.Checked Then
			TableType = scaletableEnum.scaletableCv
		End If

		If NewScaleTable_form.OPT_TableFormat_Multiplier.Checked Then
			TableFormat = tableUsageEnum.tableUsageMultiplier
		ElseIf NewScaleTable_form.OPT_TableFormat_Cost.Checked Then
			TableFormat = tableUsageEnum.tableUsageCost
		End If

		If Not String.IsNullOrEmpty(TableName) Then GroupIndex = CostDB.GetScaleTableIndex("", TableName)

		'tell the user if the name is not valid
		If String.IsNullOrEmpty(TableName) Then
			TempStr = "You did not enter a name for the table. Please enter a name."
			ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
			IsValidName = False
		ElseIf CommonStrings.EmptyString(TableName) Then
			TempStr = "Invalid name. Please enter a different name."
			ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
			IsValidName = False
		ElseIf GroupIndex > 0 Then
			TempStr = "That name already exists. Please enter a different name."
			ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
			IsValidName = False
		Else
			IsValidName = True
		End If

	Loop Until IsValidName

	NumPoints(1) = 0
	If TableType = scaletableEnum.scaletablePower Then
		If IsAutomatedSizingUsedAny() And CHK_PumpDiscrete.Enabled And CHK_PumpDiscrete.Checked Then
			NumPoints(1) = 1
		End If
	End If

	NumPoints(2) = 0
	If TableType = scaletableEnum.scaletableCv Then
		If IsAutomatedSizingUsedAny() And CHK_ValveDiscrete.Enabled And CHK_ValveDiscrete.Checked Then
			NumPoints(2) = 1
		End If
	End If

	'create a new table for the database
	NewTable = New RawDataSet

	GroupIndex = CostDB.AddUpdateScaleTable("", TableName, TableType, TableFormat, NewTable, NumPoints)

	With LVW_ScaleTables
		LVW_ScaleTables.SelectedItems.Clear()
		NewItem = New ListViewItem
		With NewItem
			.Text = TableName
			.Tag = TableType
			.SubItems.Add(CostDB.TableTypeText(TableType))
			.SubItems.Add(CostDB.TableFormatText(TableFormat))
			.Selected = True
		End With
		.Items.Add(NewItem)
		NewItem = Nothing
	End With

	LVW_ScaleTables_Click(LVW_ScaleTables, New System.EventArgs())
	LVW_ScaleTables.Focus()

	CheckForEnableDiscreteTableOptions()

	ScaleTableGridChanged = True

End Sub
End Class
