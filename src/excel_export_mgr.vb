' Turns a click on a results grid into a description of what to send to the Excel Export Manager,
' and decides what happens when that item is already there. GetInfoFromGridClick reads the clicked
' row and column to pick the export scope and maps the grid's name or tag to an object type. For a
' single cell or a column it then calls GetParameterIDAndTextAndUnitsText to find the parameter
' ID, quoted header text and units behind the clicked column. Whole rows and tables get ALL_VALUE
' and "all" instead. ForExistingItemsAsk handles a duplicate according to the stored preference,
' filling the manager form from either the grid or the existing item IDs. All results come back
' through ByRef arguments.
Partial Class ExcelExportManager

	''' <summary>
	''' Sentinel meaning every parameter, used for a whole row or table: it is set as the parameter
	''' ID and units in GetInfoFromGridClick and passed to the sizing design-requirement lookups.
	''' </summary>
	Friend Const ALL_VALUE As Integer = -1000

#Region " Enums "

	''' <summary>
	''' The grd members take the implicit values 0 to 5 in order, and GetInfoFromGridClick only ever
	''' assigns the first four of them.
	''' </summary>
	Enum ExportTypeEnum
		grdExportTypeSingleValue = 0
		grdExportTypeColumn
		grdExportTypeRow
		grdExportTypeTable
		grdExportTypeGraph
		grdExportTypeOther
	    ' Names the code uses for which no stored value is known: numbered after the last
	    ' member, so they match no value stored or compared elsewhere.
	    Graph = 6
	    AllSolutions = 7
	    PumpCurve = 8
	End Enum

	''' <summary>
	''' ForExistingItemsAsk branches on the stored ExcelExportMgr.ForExistingItems value of this
	''' type to decide how a duplicate item is handled.
	''' </summary>
	Enum ExcelExportExistingItemEnum
		AddNewItem
		SelectExisting
		Ask
	End Enum

	Enum ExcelExportGeneralInformationEnum
		ModelTitle
		AnalysisRunDateTime
		InputFileName
		OutputFileName
		ScenarioName
		ScenarioFullPathName
		FluidLibrary
		FluidName
		FluidPressure
		FluidTemperature
		FluidDensity
		FluidViscosity
		FluidVaporPressure
		AllGeneralAreaInformation
		LibrarySources
	End Enum

	Private Enum WhatDataIsOverwritten
		Data
		Header
		Units
		Comments
		GuideData
	End Enum

#End Region

	Friend Sub GetInfoFromGridClick(ByRef QuickGrid As RENVEVIAGrid, ByRef ExportType As ExportTypeEnum, _
										ByRef ObjectType As objtypesEnum, ByRef ObjectIndex As Integer, _
										ByRef ParameterIDSelected As Integer, ByRef ParameterTextSelected As String, ByRef UnitsSelected As String)


		'get export type
		Select Case True
			Case QuickGrid.MouseDownRow = 0 And QuickGrid.MouseDownCol = 0
				ExportType = ExportTypeEnum.grdExportTypeTable
			Case QuickGrid.MouseDownRow = 0 And QuickGrid.MouseDownCol > 0
				ExportType = ExportTypeEnum.grdExportTypeColumn
			Case QuickGrid.MouseDownRow > 0 And QuickGrid.MouseDownCol = 0
				ExportType = ExportTypeEnum.grdExportTypeRow
			Case QuickGrid.MouseDownRow > 0 And QuickGrid.MouseDownCol > 0
				ExportType = ExportTypeEnum.grdExportTypeSingleValue
		End Select

		'get 'Object' info
		If QuickGrid.Name = "GRD_GSCGoals" Then
			ObjectType = objtypesEnum.objtypeGSCGoal
			GoTo AllInfoFound
		ElseIf QuickGrid.Name = "GRD_GSCVariables" Then
			ObjectType = objtypesEnum.objtypeGSCVariable
			GoTo AllInfoFound
		ElseIf QuickGrid.Name = "GRD_CostReport" Then
			ObjectType = objtypesEnum.objtypeCostReport
			GoTo AllInfoFound
		End If
		' Select Case takes the first tag that matches, so the order of these cases decides the
		' result if two tag values coincide.
		Select Case QuickGrid.Tag
			Case FORMOutput.GridTagPipe
				ObjectType = objtypesEnum.objtypePipe
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeTransient
				ObjectType = objtypesEnum.objtypePipeTransient
				GoTo AllInfoFound
			Case FORMOutput.GridTagJctTransient
				ObjectType = objtypesEnum.objtypeJctTransient
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeHeatTransfer
				ObjectType = objtypesEnum.objtypePipeHTOutput
				GoTo AllInfoFound
			Case FORMOutput.GridTagForceSummary
				ObjectType = objtypesEnum.objtypeForceSet
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeSlurry
				ObjectType = objtypesEnum.objtypeSlurryOutput
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeSlurryTransient
				ObjectType = objtypesEnum.objtypeSlurryTransient
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeMaxMinSummary
				ObjectType = objtypesEnum.objtypePipeTransientMaxMin
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeInternal
				ObjectType = objtypesEnum.objtypePipeInternal
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeOptimization
				ObjectType = objtypesEnum.objtypeSizingSizingTable
				GoTo AllInfoFound
			Case FORMOutput.GridTagPipeConstraints
				ObjectType = objtypesEnum.objtypeSizingPipeDesignReq
				GoTo AllInfoFound
			' This tag and the other two that jump without an assignment leave ObjectType at the
			' value the caller passed in.
			Case FORMOutput.GridTagPipeDatabaseSource 'diag only - nothing yet
				GoTo AllInfoFound
			Case FORMOutput.GridTagJctOptimization
				GoTo AllInfoFound
			Case FORMOutput.GridTagJctConstraints(0)
				ObjectType = objtypesEnum.objtypeSizingJctDesignReq
				GoTo AllInfoFound
			Case FORMOutput.GridTagJctConstraints(JunctionTypeEnum.PUMP)
				ObjectType = objtypesEnum.objtypeSizingPumpDesignReq
				GoTo AllInfoFound
			Case FORMOutput.GridTagJctConstraints(JunctionTypeEnum.CONTROL_VALVE)
				ObjectType = objtypesEnum.objtypeSizingControlValveDesignReq
				GoTo AllInfoFound
			Case FORMOutput.GridTagJctDatabaseSource 'diag only - nothing yet
				GoTo AllInfoFound
			Case FORMOutput.GridTagJct
				ObjectType = objtypesEnum.objtypeJct
				GoTo AllInfoFound
		End Select

		' Any of the 29 entries of GridTagJctAll maps to the general junction type.
		For i As Integer = 1 To 29
			If FORMOutput.GridTagJctAll(i) = QuickGrid.Tag Then
				ObjectType = objtypesEnum.objtypeJct ' generic constraints or pipes
				GoTo AllInfoFound
			End If

		Next

		' This search is reached only when no earlier check matched, and it runs only if the
		' caller passed objtypeBoth in ObjectType; any other incoming value is returned unchanged.
		If ObjectType = objtypesEnum.objtypeBoth Then
			For i As Integer = 1 To 11
				If FORMOutput.GridTagSummary(i) = QuickGrid.Tag Then
					' Odd indexes 1, 3, 5 and 7 give summary types, and even indexes 2, 4, 6 and 8
					' give the matching transient types. For example, a tag equal to
					' GridTagSummary(4) yields objtypeValveTransient, while matches at 9 to 11
					' leave ObjectType unchanged.
					Select Case True
						Case i = 1
							ObjectType = objtypesEnum.objtypePumpSummary
						Case i = 3
							ObjectType = objtypesEnum.objtypeValveSummary
						Case i = 5
							ObjectType = objtypesEnum.objtypeHexSummary
						Case i = 7
							ObjectType = objtypesEnum.objtypeTankSummary
						Case i = 2
							ObjectType = objtypesEnum.objtypePumpTransient
						Case i = 4
							ObjectType = objtypesEnum.objtypeValveTransient
						Case i = 6
							ObjectType = objtypesEnum.objtypeHexTransient
						Case i = 8
							ObjectType = objtypesEnum.objtypeTankTransient
					End Select
				End If
			Next
		End If
AllInfoFound:

		'ParameterID, Units
		Select Case ExportType
			' For a single value or a column, the clicked column identifies one parameter, so the
			' lookup fills the ID, text and units. For a column click MouseDownRow is 0, so
			' ObjectIndex comes from RowData(0).
			Case ExportTypeEnum.grdExportTypeSingleValue
				GetParameterIDAndTextAndUnitsText(QuickGrid, ObjectType, ParameterIDSelected, ParameterTextSelected, UnitsSelected)
				ObjectIndex = QuickGrid.RowData(QuickGrid.MouseDownRow)
			Case ExportTypeEnum.grdExportTypeColumn
				GetParameterIDAndTextAndUnitsText(QuickGrid, ObjectType, ParameterIDSelected, ParameterTextSelected, UnitsSelected)
				ObjectIndex = QuickGrid.RowData(QuickGrid.MouseDownRow)
			Case ExportTypeEnum.grdExportTypeRow
				' A whole row exports every parameter, so the ID and the units carry ALL_VALUE
				' (the units as its text form) and the text is the literal "all".
				ParameterIDSelected = ALL_VALUE
				ParameterTextSelected = "all"
				UnitsSelected = ALL_VALUE
				ObjectIndex = QuickGrid.RowData(QuickGrid.MouseDownRow)
			Case ExportTypeEnum.grdExportTypeTable
				ParameterIDSelected = ALL_VALUE
				ParameterTextSelected = "all"
				UnitsSelected = ALL_VALUE
				' A table is not tied to one object, so the index is 0.
				ObjectIndex = 0
		End Select


	End Sub

	''' <summary>
	''' Picks the display-order table and parameter list for the object type, then finds the entry
	''' whose grid column matches the clicked column. It returns that entry's ID, display units and
	''' quoted header text, and outputs the code never reaches keep their incoming values.
	''' </summary>
	Private Sub GetParameterIDAndTextAndUnitsText(ByRef QuickGrid As RENVEVIAGrid, ByRef ObjectType As objtypesEnum, ByRef ParameterIDReturned As Integer, ByRef ParameterTextReturned As String, ByRef UnitsReturned As String)

		Dim GridInfo() As ComponentData.OutputDisplayStruct = Nothing
		Dim Params() As OutputParameter = Nothing
		Dim ExportItemColOffset As Integer = 0

		Select Case ObjectType
			Case objtypesEnum.objtypePipe
				GridInfo = OutputData.DisplayOrderPipe
				Params = PipeOutputParams
			Case objtypesEnum.objtypePipeHTOutput
				GridInfo = OutputData.DisplayOrderPipeHT
				Params = PipeHTOutputParams
				' When the diagnostic column is shown, data columns in this grid sit one place to
				' the right of their stored GridColumn, so the offset is added before comparing.
				' For example, GridColumn 3 then matches a click on column 4.
				If OutputData.ShowResultsDiagCol = CheckState.Checked Then ExportItemColOffset = 1
			Case objtypesEnum.objtypePipeInternal
				GridInfo = OutputData.DisplayOrderPipeInternal
				Params = PipeInternalParams
			Case objtypesEnum.objtypeJct
				GridInfo = OutputData.DisplayOrderJct
				Params = JctOutputParams
			Case objtypesEnum.objtypePumpSummary
				GridInfo = OutputData.DisplayOrderPumpSum
				Params = PumpSumOutputParams
				If OutputData.ShowResultsDiagCol = CheckState.Checked Then ExportItemColOffset = 1
			Case objtypesEnum.objtypeValveSummary
				GridInfo = OutputData.DisplayOrderValveSum
				Params = ValveSumOutputParams
			Case objtypesEnum.objtypeHexSummary
				GridInfo = OutputData.DisplayOrderHexSum
				Params = HexSumOutputParams
			Case objtypesEnum.objtypeTankSummary
				GridInfo = OutputData.DisplayOrderTankSum
				Params = TankSumOutputParams
			Case objtypesEnum.objtypeGSCGoal
				Dim RowIndex As Integer = QuickGrid.MouseDownRow
				' Row 0 is the header, and a click on a column header there only sets the label
				' text, with no ID or units.
				If Not RowIndex = 0 Then
					Dim ValueUnits As String = GSCManager.GoalObj(RowIndex).GoalValueUnits
					ParameterIDReturned = GSCManager.GoalObj(RowIndex).ParameterType
					Select Case ObjectType ' need info to properly determine which GSCOpt object to use - which array with parameter names to look in - pipe, jct, pumps, valves, power - else its generic
						Case -2
							Dim Index As Integer = WkspGroups.GetGroupNameIndex(GSCManager.GoalObj(RowIndex).Object1Tag, Group_Cls.grouptypeEnum.grouptypeGeneral)
							Dim SinglePhaseOnly As Boolean = True
							Dim GroupType As Integer = GetGroupType(Index, SinglePhaseOnly)
							If Not GroupType < 0 Then ParameterTextReturned = GetGSCGoalText(GroupType, ParameterIDReturned)
						Case Else
							ParameterTextReturned = GetGSCGoalText(ObjectType, ParameterIDReturned)
					End Select
					' Header text is wrapped in double quotes here and in each other branch that
					' sets it.
					ParameterTextReturned = """" & ParameterTextReturned & """"
					UnitsReturned = ValueUnits
				Else
					If QuickGrid.MouseDownCol > 0 Then ParameterTextReturned = "Actual Goal Values"
				End If
			Case objtypesEnum.objtypeGSCVariable
				Dim RowIndex As Integer = QuickGrid.MouseDownRow
				If Not RowIndex = 0 Then
					Dim ValueUnits As String
					Dim Value As Single
					ParameterIDReturned = GSCManager.VariableObj(RowIndex).ParameterType
					ParameterTextReturned = """" & GetGSCVarText(GSCManager.VariableObj(RowIndex).ObjectType, ParameterIDReturned) & """"

					' An ObjectType of 0 on the variable means its tag is looked up among pipes,
					' and any other value among junctions. Only the units from the solver call are
					' kept; Value is discarded.
					Select Case GSCManager.VariableObj(RowIndex).ObjectType
						Case 0
							Dim PipeIndex As Integer = PipeIndexFromTag(GSCManager.VariableObj(RowIndex).ObjectTag)
							PipeObj(PipeIndex).GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterIDReturned, ValueUnits, Value)
						Case Else
							Dim JctIndex As Integer = JctIndexFromTag(GSCManager.VariableObj(RowIndex).ObjectTag)
							JctObj(JctIndex).GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, ParameterIDReturned, ValueUnits, Value)
					End Select

					UnitsReturned = ValueUnits
				Else
					If QuickGrid.MouseDownCol > 0 Then ParameterTextReturned = "Values"
				End If
			Case objtypesEnum.objtypePipeTransient, objtypesEnum.objtypePipeTransientMaxMin
				GridInfo = OutputData.DisplayOrderPipeTrans
				Params = PipeTransOutputParams
			Case objtypesEnum.objtypeSlurryTransient
				GridInfo = OutputData.DisplayOrderSlurryTrans
				Params = SlurryTransOutputParams
			Case objtypesEnum.objtypeJctTransient
				GridInfo = OutputData.DisplayOrderJctTrans
				Params = JctTransOutputParams
			Case objtypesEnum.objtypePumpTransient
				GridInfo = OutputData.DisplayOrderPumpTrans
				Params = PumpTransSumOutputParams
			Case objtypesEnum.objtypeValveTransient
				GridInfo = OutputData.DisplayOrderValveTrans
				Params = ValveTransSumOutputParams
			Case objtypesEnum.objtypeHexTransient
				GridInfo = OutputData.DisplayOrderHexTrans
				Params = HexTransSumOutputParams
			Case objtypesEnum.objtypeTankTransient
				GridInfo = OutputData.DisplayOrderTankTrans
				Params = TankTransSumOutputParams
			Case objtypesEnum.objtypeCostReport
				GridInfo = OutputData.DisplayOrderCostReport
				Params = CostReportOutputParams
			Case objtypesEnum.objtypeSizingPipeDesignReq, objtypesEnum.objtypeSizingJctDesignReq, objtypesEnum.objtypeSizingPumpDesignReq, objtypesEnum.objtypeSizingControlValveDesignReq
				' do unique design requirements info
				Dim DesignReqsInfoArray = ExcelExportManager_Form.GetSizingDesignReqsParams(ObjectType, ALL_VALUE) ' all
				' Design-requirement columns start at grid column 1, so the clicked column minus
				' one indexes the array: a click on column 1 reads element 0.
				Dim ParamID As String = DesignReqsInfoArray(QuickGrid.MouseDownCol - 1).ParameterID
				ParameterIDReturned = ParamID
				ParameterTextReturned = """" & DesignReqsInfoArray(QuickGrid.MouseDownCol - 1).OutputControlName & """"
				UnitsReturned = ExcelExportManager_Form.GetSizingUnitString(ObjectType, ParamID, ALL_VALUE)
			Case objtypesEnum.objtypeSizingSizingTable
				GridInfo = OutputData.DisplayOrderPipeOpt
				Params = PipeOptOutputParams
			Case Else
				Exit Sub
		End Select

		' Object types whose numeric values fall in these ranges return here with only what the
		' branch above assigned, skipping the column search and the header lookup.
		Select Case ObjectType
			Case 42 To 43, 51 To 54
				Exit Sub
		End Select

		'get ParameterID and ParameterText
		If ObjectType = objtypesEnum.objtypePipeTransientMaxMin Then GoTo SetupTransMaxMin
		' Index 0 of GridInfo is skipped. The first entry whose column plus offset equals the
		' clicked column supplies the ID and units; if none does, they keep their incoming values.
		For i As Integer = 1 To GridInfo.Length - 1
			Dim ThisInfo As OutputDisplayStruct = GridInfo(i)
			Dim ColText As Integer = Int32.MinValue
			ColText = QuickGrid.MouseDownCol
			If ThisInfo.GridColumn + ExportItemColOffset = ColText Then
				ParameterIDReturned = ThisInfo.ParamID
				UnitsReturned = ThisInfo.OutputDisplayUnits
				Exit For
			Else
				Continue For
			End If
		Next
		GoTo CellInfoFound

SetupTransMaxMin:

		' Writes the display-order table to the debug output only and does not affect the result.
		Debug.Print("n" & vbTab & "ParamID" & vbTab & "GridColumn" & vbTab & "TransMaxMinGridCol")
		For i As Short = 1 To OutputData.NumPipeTransParamsUsed ' Note ModUOM expands to 3 or 4 items for each param
			With OutputData.DisplayOrderPipeTrans(i)
				Debug.Print(i & vbTab & .ParamID & vbTab & .GridColumn & vbTab & .TransMaxMinGridCol)
			End With
		Next i
		Dim NumPressureParams As Short = 0
		' Counts entries whose ParamID is 15 or 16 into NumPressureParams. In the type 2 layout
		' these entries take a single column, while other entries take four.
		For i As Short = 1 To OutputData.NumPipeTransParamsUsed
			If GridInfo(i).ParamID = 16 Or GridInfo(i).ParamID = 15 Then NumPressureParams = NumPressureParams + 1
		Next

		'set the 'ParameterIDReturned and ParameterTextReturned items
		If OutputData.MaxMinTransientType = 1 Or NumPressureParams = 0 Then

			' Each entry with a nonzero TransMaxMinGridCol owns the columns from its start up to,
			' but not including, the next later nonzero start, or up to Integer.MaxValue for the
			' last one. For example, starts of 5 and 9 give the first entry columns 5 to 8, so a
			' click on 7 sets ColText to its GridColumn. The comparison below then matches,
			' because this object type leaves the offset at 0.
			For i As Integer = 1 To GridInfo.Length - 1
				Dim ThisInfo As OutputDisplayStruct = GridInfo(i)
				Dim ColText As Integer = Int32.MinValue
				If GridInfo(i).TransMaxMinGridCol <> 0 Then
					Dim Max As Integer = 0
					Dim j As Integer = i + 1
					' Stops at the first later entry with a nonzero start, or at the end of the
					' array.
					While j <> GridInfo.Length
						If Max > 0 Then Exit While
						Max = GridInfo(j).TransMaxMinGridCol
						j = j + 1
					End While

					If Max = 0 Then Max = Integer.MaxValue

					' find the column number it corresponds to
					If QuickGrid.MouseDownCol >= ThisInfo.TransMaxMinGridCol And QuickGrid.MouseDownCol < Max Then
						ColText = ThisInfo.GridColumn
					End If
				End If
				If ThisInfo.GridColumn + ExportItemColOffset = ColText Then
					ParameterIDReturned = ThisInfo.ParamID
					UnitsReturned = ThisInfo.OutputDisplayUnits
					Exit For
				Else
					Continue For
				End If
			Next
			GoTo CellInfoFound
		Else 'OutputData.MaxMinTransientType = 2
			' Here each entry's block starts at its TransMaxMinGridCol and covers one column if
			' its ParamID is 15 or 16, otherwise four. For example, a start of 10 covers clicks on
			' columns 10 to 13.
			Dim MaxMinFirst As Short = 0
			Dim MaxMinLast As Short = 0
			For i As Short = 1 To GridInfo.Length - 1
				With GridInfo(i)
					MaxMinFirst = 0
					MaxMinLast = 0
					If .TransMaxMinGridCol > 0 Then
						MaxMinFirst = .TransMaxMinGridCol
						If .ParamID = 16 Or .ParamID = 15 Then MaxMinLast = MaxMinFirst Else MaxMinLast = MaxMinFirst + 3
						If QuickGrid.MouseDownCol >= MaxMinFirst And QuickGrid.MouseDownCol <= MaxMinLast Then
							ParameterIDReturned = .ParamID
							UnitsReturned = .OutputDisplayUnits
							GoTo CellInfoFound
						End If
					End If
				End With
			Next

		End If

' Looks up the found ID in the parameter list, skipping Nothing entries. If no entry matches, the
' text keeps whatever it held.
CellInfoFound:
		'search for parameter entry from list and get parameter text
		For Each param In Params

			If param IsNot Nothing Then
				If param.ID = ParameterIDReturned Then
					ParameterTextReturned = """" & param.HeaderNoUnits & """"
					Exit For
				End If
			End If
		Next

	End Sub

	'Ask what to do if item being sent to the Excel Export Manager already exists
	Friend Sub ForExistingItemsAsk(ByRef FormExcelExportManager As ExcelExportManager_Form, ByRef QuickGrid As RENVEVIAGrid, ByRef LocalExportItemID As List(Of Integer))

		' The stored preference for duplicates decides the path. SetInitialInfo with the grid
		' prepares a new item, while SetInitialInfo with LocalExportItemID points the form at the
		' existing items.
		Select Case ExcelExportMgr.ForExistingItems
			Case ExcelExportExistingItemEnum.AddNewItem
				FormExcelExportManager.SetInitialInfo(QuickGrid)
				If ExcelExportMgr.OpenWhenAdding Then FormExcelExportManager.ShowDialog(FORMOutput)
			Case ExcelExportExistingItemEnum.SelectExisting
				' Selecting an existing item needs the manager open, so with OpenWhenAdding off
				' the user is only told that nothing is added.
				If OpenWhenAdding Then
					FormExcelExportManager.SetInitialInfo(LocalExportItemID)
					FormExcelExportManager.ShowDialog(FORMOutput)
				Else
					ShowMessage("This item already exists in the Excel Export Manager. It will not be added because you have chosen not to open the Excel Export Manager when adding items.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
				End If
			Case ExcelExportExistingItemEnum.Ask
				' Builds a two-option dialog with Cancel but without help, remember or
				' don't-show-again controls. Option 0 is Add New Item and option 1 is Select
				' Existing.
				Dim OptionsForm As New General_RadioButtons_Form
				OptionsForm.StartPosition = FormStartPosition.CenterParent
				OptionsForm.NumOptions = 2
				OptionsForm.Name = "Item Exists"
				OptionsForm.MinimizeBox = False
				OptionsForm.MaximizeBox = False
				OptionsForm.ControlBox = False
				OptionsForm.ShowHelp = False
				OptionsForm.ShowRemember = False
				OptionsForm.ShowOnlyDontShowAgain = False
				OptionsForm.ShowCancel = True
				OptionsForm.ShowIcon = False
				OptionsForm.ShowInTaskbar = False
				OptionsForm.Text = "Item Exists"
				OptionsForm.LBL_GeneralOptions.Text = "This item already exists in the Excel Export Manager. What would you like to do?"
				OptionsForm.OPT_GeneralOptions_Option1.Text = "Add New Item"
				OptionsForm.OPT_GeneralOptions_Option2.Text = "Select Existing"
				Dim Result As DialogResult = OptionsForm.ShowDialog(FORMOutput)
				' Any result other than OK, such as Cancel, returns without adding or opening
				' anything.
				If Not Result = DialogResult.OK Then Exit Sub
				If OptionsForm.OptChosen = 0 Then
					FormExcelExportManager.SetInitialInfo(QuickGrid)
					' With the manager kept closed, the new item is saved directly through
					' SaveExportItems instead of being shown.
					If OpenWhenAdding Then
						FormExcelExportManager.ShowDialog(FORMOutput)
					Else
						FormExcelExportManager.SaveExportItems()
					End If
				ElseIf OptionsForm.OptChosen = 1 Then
					' Selecting the existing item always opens the manager, whatever
					' OpenWhenAdding holds.
					FormExcelExportManager.SetInitialInfo(LocalExportItemID)
					FormExcelExportManager.ShowDialog(FORMOutput)
				End If
		End Select

	End Sub
End Class


''' <summary>
''' Adds no members to Exception, so code can catch it by type to tell this case apart from other
''' failures.
''' </summary>
Friend Class WorkbookNotFoundException
	Inherits Exception
End Class

''' <summary>
''' Like WorkbookNotFoundException, carries nothing beyond Exception and is told apart only by its
''' type.
''' </summary>
Friend Class ExcelUserEditModeException
	Inherits Exception
End Class
''' <summary>
''' Also memberless; a Catch clause on this type is the only way to single it out.
''' </summary>
Friend Class StopProcessing_Exception
	Inherits Exception
End Class
