' Reads pipe material cost rows from the first worksheet of a spreadsheet through Excel automation
' and merges them into the cost database. Cell B2 must hold a known money unit and cell B3 a
' length or mass unit; the B3 family decides which cost-per basis every imported item uses. A
' header row is then checked for duplicate cost columns and mapped to column numbers, and data
' rows are read until the first blank key cell. Each row either updates the group that already
' matches its material, manufacturer and series or creates new cost items. Every exit path closes
' the workbook and quits Excel.
Partial Friend Class DBCreate_Cost_Form
	Inherits Form
#Region "Variables"

#End Region
#Region "Dialogs"

	''' <summary>
	''' IMPORT pipe material cost data from a spreadsheet file
	''' </summary>
	''' <param name="FilePath">The filepath containing pipe material cost data</param>
	Private Sub ImportMaterialsFromExcel(ByVal FilePath As String)

		Dim xlApp As Microsoft.Office.Interop.Excel.Application
		' Without Excel the constructor throws, and xlApp is left Nothing for the message below.
		Try
			xlApp = New Microsoft.Office.Interop.Excel.Application
		Catch ex As System.Runtime.InteropServices.COMException
			xlApp = Nothing
		End Try
		If xlApp Is Nothing Then
			ShowMessage("Excel could not be started.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			Exit Sub
		End If

		' Suppresses Excel's own prompts, such as save questions on Close, so the import runs
		' without user interaction inside Excel.
		xlApp.DisplayAlerts = False
		Dim xlBooks As Microsoft.Office.Interop.Excel.Workbook = Nothing
		Try
		' Opened read-only so the source spreadsheet is never modified by the import.
		xlBooks = xlApp.Workbooks.Open(FilePath, ReadOnly:=True)
		' Only the first worksheet is read; any other sheets in the workbook are ignored.
		Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet = CType(xlBooks.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

		' Make sure pipe material cost data is in valid monetary units
		Dim xlRange As Microsoft.Office.Interop.Excel.Range = xlSheet.Cells(2, 2)
		' Cells(2, 2) is cell B2, which must hold the monetary unit name. Both a Nothing value and
		' a whitespace-only value count as missing.
		If xlRange.Value() Is Nothing OrElse String.IsNullOrWhiteSpace(xlRange.Value().ToString()) Then
			ShowMessage("The selected spreadsheet is missing monetary units.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			' Each early exit closes the workbook and quits Excel before leaving, so the started
			' Excel instance does not stay open.
			xlBooks.Close()
			xlApp.Quit()
			Exit Sub
		End If
		Dim Units As String = xlRange.Value().ToString().Trim()
		' A unit index below 1 means the name was not found in the money unit family.
		If GetUnitIndex(UnitFamilyEnum.unitFamilyMoney, Units) < 1 Then
			ShowMessage("The selected spreadsheet has invalid monetary units:  """ & Units & """", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			xlBooks.Close()
			xlApp.Quit()
			Exit Sub
		End If

		' Make sure total pipe measurements are in length or mass units
		xlRange = xlSheet.Cells(3, 2)
		If xlRange.Value() Is Nothing OrElse String.IsNullOrWhiteSpace(xlRange.Value().ToString()) Then
			ShowMessage("The selected spreadsheet is missing pipe measurement units.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			xlBooks.Close()
			xlApp.Quit()
			Exit Sub
		End If
		Dim PipeUnits As String = xlRange.Value().ToString().Trim()
		Dim CostPerLength As costperEnum
		Dim CostPerTimePerLength As costperEnum
		Dim LifeUnits As String = "None"
		' Length is tested before mass, so a unit name found in both families is treated as a
		' length. The pair chosen here is later compared against existing items and passed to
		' GenerateCostID.
		If GetUnitIndex(UnitFamilyEnum.unitFamilyLength, PipeUnits) > 0 Then
			CostPerLength = costperEnum.costperLength
			CostPerTimePerLength = costperEnum.costperTimeperLength
		ElseIf GetUnitIndex(UnitFamilyEnum.unitFamilyMass, PipeUnits) > 0 Then
			CostPerLength = costperEnum.costperWeight
			CostPerTimePerLength = costperEnum.costperTimeperMass
		Else
			ShowMessage("The selected spreadsheet has invalid pipe measurement units:  """ & PipeUnits & """", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			xlBooks.Close()
			xlApp.Quit()
			Exit Sub
		End If

		' Make sure no cost category is duplicated
		Dim ActiveRow As Integer = MaterialCostHeaders.Length + 1
		Dim MaterialNameCol As Integer = -1
		Dim ManufacturerCol As Integer = -1
		Dim SeriesCol As Integer = -1
		Dim MaterialCostCol As Integer = -1
		Dim InstallCostCol As Integer = -1
		Dim MaintCostCol As Integer = -1
		Dim HasMaterial As Boolean = False
		Dim HasInstallation As Boolean = False
		Dim HasMaintenance As Boolean = False
		Dim xlCell As Microsoft.Office.Interop.Excel.Range
		' The header row sits just below the header block: with three MaterialCostHeaders entries
		' it is row 4, and data starts at row 5. Only the first MaterialCostCategories.Length
		' columns are scanned. With six categories, that is columns A to F.
		For ColNum As Integer = 1 To MaterialCostCategories.Length
			xlCell = xlSheet.Cells(ActiveRow, ColNum)
			Dim Category As String = If(xlCell.Value() Is Nothing, "", xlCell.Value().ToString())
			Select Case Category
				Case MaterialCostCategories(3)		'Material cost

					' A second header cell with the same cost category stops the import before any
					' data is changed.
					If HasMaterial Then
						ShowMessage("Only one Material cost can be imported.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
						xlBooks.Close()
						xlApp.Quit()
						Exit Sub
					Else
						HasMaterial = True
					End If

				Case MaterialCostCategories(4)		' Installation cost

					If HasInstallation Then
						ShowMessage("Only one Installation cost can be imported.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
						xlBooks.Close()
						xlApp.Quit()
						Exit Sub
					Else
						HasInstallation = True
					End If

				Case MaterialCostCategories(5)		' Maintenance cost

					If HasMaintenance Then
						ShowMessage("Only one Maintenance cost can be imported.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
						xlBooks.Close()
						xlApp.Quit()
						Exit Sub
					Else
						HasMaintenance = True
					End If

			End Select
		Next ColNum

		' Get column values for the next loop
		For ColNum As Integer = 1 To MaterialCostCategories.Length
			' A second pass maps each category to its column. A repeated name, manufacturer or
			' series header ends up with the later column's number.
			xlCell = xlSheet.Cells(ActiveRow, ColNum)
			If xlCell.Value() Is Nothing Then Continue For
			Dim Category As String = xlCell.Value().ToString()
			Select Case Category

				Case MaterialCostCategories(0)		'Material Name
					MaterialNameCol = ColNum

				Case MaterialCostCategories(1)		'Manufacturer
					ManufacturerCol = ColNum

				Case MaterialCostCategories(2)		'Series
					SeriesCol = ColNum

				Case MaterialCostCategories(3)		'Material cost
					MaterialCostCol = ColNum

				Case MaterialCostCategories(4)		'Installation cost
					InstallCostCol = ColNum

				Case MaterialCostCategories(5)		'Maintenance cost
					MaintCostCol = ColNum

			End Select
		Next ColNum
		' Name, manufacturer and series columns are required. Any of the three cost columns may be
		' absent and then stays at -1.
		If MaterialNameCol = -1 OrElse ManufacturerCol = -1 OrElse SeriesCol = -1 Then
			ShowMessage("The selected spreadsheet has an invalid format.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			xlBooks.Close()
			xlApp.Quit()
			Exit Sub
		End If

		' Import pipe material cost data until a blank row is found
		Do
			' The first pass moves from the header row to the first data row.
			ActiveRow += 1
			Dim xlMaterial As Microsoft.Office.Interop.Excel.Range = xlSheet.Cells(ActiveRow, MaterialNameCol)
			Dim xlManf As Microsoft.Office.Interop.Excel.Range = xlSheet.Cells(ActiveRow, ManufacturerCol)
			Dim xlSeries As Microsoft.Office.Interop.Excel.Range = xlSheet.Cells(ActiveRow, SeriesCol)
			' Import stops at the first row where any of the three key cells is empty or blank,
			' and rows below it are never read.
			If xlMaterial.Value() Is Nothing OrElse xlManf.Value() Is Nothing OrElse xlSeries.Value() Is Nothing Then
				Exit Do
			End If
			Dim Material As String = xlMaterial.Value().ToString()
			Dim MaterialManufacturer As String = xlManf.Value().ToString()
			Dim MaterialSeries As String = xlSeries.Value().ToString()
			If String.IsNullOrWhiteSpace(Material) OrElse String.IsNullOrWhiteSpace(MaterialManufacturer) OrElse
			   String.IsNullOrWhiteSpace(MaterialSeries) Then
				Exit Do
			End If
			' Rows rejected by FindProperMaterialStrings are skipped, but the loop continues with
			' the next row.
			If Not FindProperMaterialStrings(Material, MaterialManufacturer, MaterialSeries) Then Continue Do

			' Add new pipe Material cost record
			Dim argComponentType As ObjtypesEnum = ObjtypesEnum.objtypePipe
			' The default name joins the three keys with commas, for example "Steel, Maker, A".
			Dim argDefaultName As String = Material & ", " & MaterialManufacturer & ", " & MaterialSeries
			Dim argUsageState As TableUsageEnum = TableUsageEnum.tableUsageNone
			Dim argCostTable As String = "None"
			Dim argAnalysisType As String = "None"
			Dim GrpIndx As Integer = FindMaterialCostGroupIndex(Material, MaterialManufacturer, MaterialSeries)
			' A positive group index means a matching cost group already exists. That group is
			' updated in place instead of a new one being created.
			If GrpIndx > 0 Then

				' Try to repopulate existing material cost group data
				Dim MatGrp As CostGroup = CostDB.CostGroup(GrpIndx)
				Dim HasMat As Boolean = False
				Dim HasInst As Boolean = False
				Dim HasMaint As Boolean = False
				Dim CostItemIDsToRemove As New List(Of Integer)
				For Indx As Integer = 1 To MatGrp.NumberOfCostItems
					Dim CstItm As CostItem = MatGrp(Indx)
					Dim xlCol As Integer = -1
					' The Has flags record that the group already holds an item of this type. They
					' are set even when the item is skipped below, so no duplicate item of that
					' type is added afterward.
					Select Case CstItm.costType
						Case optobjCostTypeEnum.optobjCostTypeMaterial
							HasMat = True
							xlCol = MaterialCostCol
						Case optobjCostTypeEnum.optobjCostTypeInstallation
							HasInst = True
							xlCol = InstallCostCol
						Case optobjCostTypeEnum.optobjCostTypeMaintenance
							HasMaint = True
							xlCol = MaintCostCol
						Case Else
							' Items with any other cost type are left untouched. The assertion
							' fires only outside EXE_Mode.
							If Not EXE_Mode Then Debug.Assert(False, "Pipe cost item has invalid cost type:  " & CstItm.costType.ToString)
							Continue For
					End Select
					' Existing items on a different basis stay unchanged. For example, when B3 is
					' a mass unit, a material item priced per length is skipped. Maintenance items
					' are compared with the per-time basis.
					If Not CstItm.costPer = If(CstItm.costType = optobjCostTypeEnum.optobjCostTypeMaintenance, CostPerTimePerLength, CostPerLength) Then Continue For
					' When the matching cost column is absent, xlCol stays -1 and the existing
					' item is kept as it is.
					If xlCol > 0 Then
						xlCell = xlSheet.Cells(ActiveRow, xlCol)
						' An empty cell in an existing cost column marks that item for deletion.
						If xlCell.Value() Is Nothing Then
							' Note blank cell to be removed
							CostItemIDsToRemove.Add(Indx)
							Continue For
						End If
						Dim CstVal As Single
						' Text that cannot be parsed as a Single leaves the existing item
						' unchanged.
						If Not Single.TryParse(xlCell.Value().ToString(), CstVal) Then Continue For
						' Update the existing material cost
						CstItm.costValue = CstVal
						' Maintenance items hold the time units first and the pipe units second.
						If CstItm.costType = optobjCostTypeEnum.optobjCostTypeMaintenance Then CstItm.Dependent2Units = PipeUnits Else CstItm.dependentUnits = PipeUnits
					End If
				Next Indx

				' Remove inapplicable cost items
				CostItemIDsToRemove.Reverse()
				' The list is reversed so items are removed from the highest position down. If a
				' removal shifts later positions, the lower positions still queued stay valid.
				For Each CstItmIndx As Integer In CostItemIDsToRemove
					CostDB.RemoveCost(GrpIndx, MatGrp(CstItmIndx).CostID, True)
				Next CstItmIndx

				' Add a new Material cost item
				If Not HasMat AndAlso MaterialCostCol > 0 Then
					xlCell = xlSheet.Cells(ActiveRow, MaterialCostCol)
					If Not xlCell.Value() Is Nothing Then
						Dim MatCost As Single
						If Single.TryParse(xlCell.Value().ToString(), MatCost) Then
							Dim argCostSubType As String = ""
							' The generated ID depends on the cost type, the basis chosen from B3
							' and the pipe object type.
							Dim argCostID As Integer = GenerateCostID(optobjCostTypeEnum.optobjCostTypeMaterial, CostPerLength, ObjtypesEnum.objtypePipe)
							CostDB.AddPipeMaterialCost(TempMaterials, NumTempMaterials, CostDBFilename, argComponentType,
							  argDefaultName, argCostSubType, argCostID, Material, MaterialManufacturer, MaterialSeries, Units,
							  PipeUnits, LifeUnits, argUsageState,
							  MatCost, argCostTable, argAnalysisType)
						End If
					End If
				End If

				' Add a new Installation cost item
				If Not HasInst AndAlso InstallCostCol > 0 Then
					xlCell = xlSheet.Cells(ActiveRow, InstallCostCol)
					If Not xlCell.Value() Is Nothing Then
						Dim InstCost As Single
						If Single.TryParse(xlCell.Value().ToString(), InstCost) Then
							Dim argCostSubType1 As String = ""
							Dim argCostID1 As Integer = GenerateCostID(optobjCostTypeEnum.optobjCostTypeInstallation, CostPerLength, ObjtypesEnum.objtypePipe)
							CostDB.AddPipeMaterialCost(TempMaterials, NumTempMaterials, CostDBFilename, argComponentType,
							  argDefaultName, argCostSubType1, argCostID1, Material, MaterialManufacturer, MaterialSeries, Units,
							  PipeUnits, LifeUnits, argUsageState,
							  InstCost, argCostTable, argAnalysisType)
						End If
					End If
				End If

				' Add a new Maintenance cost item
				If Not HasMaint AndAlso MaintCostCol > 0 Then
					xlCell = xlSheet.Cells(ActiveRow, MaintCostCol)
					If Not xlCell.Value() Is Nothing Then
						Dim MaintCost As Single
						If Single.TryParse(xlCell.Value().ToString(), MaintCost) Then
							Dim argCostSubType2 As String = ""
							Dim SystemLifeUnitsString As String
							' The item's time unit is the configured system life unit when it
							' exists, otherwise the default time unit from the unit family table.
							SystemLifeUnitsString = If(UnitsExist(CostSettings.SystemLifeUnits), CostSettings.SystemLifeUnits, UnitFamily(UnitFamilyEnum.unitFamilyTime)(unitsystemEnum.unitSystemBoth))
							Dim argCostID2 As Integer = GenerateCostID(optobjCostTypeEnum.optobjCostTypeMaintenance, CostPerTimePerLength, ObjtypesEnum.objtypePipe)
							' Unlike the material and installation calls, the life units go in the
							' pipe-unit position and PipeUnits goes in the life-unit position.
							CostDB.AddPipeMaterialCost(TempMaterials, NumTempMaterials, CostDBFilename, argComponentType,
							  argDefaultName, argCostSubType2, argCostID2, Material, MaterialManufacturer, MaterialSeries,
							  Units, SystemLifeUnitsString, PipeUnits, argUsageState, MaintCost, argCostTable, argAnalysisType)
						End If
					End If
				End If

			Else

				' Create new pipe material cost group
				xlCell = If(MaterialCostCol > 0, xlSheet.Cells(ActiveRow, MaterialCostCol), Nothing)
				' With no new group, each cost column present in the sheet with a numeric value
				' becomes its own new item for this material. Blank or non-numeric cells add
				' nothing.
				If xlCell IsNot Nothing AndAlso Not xlCell.Value() Is Nothing Then

					' Add a new Material cost item
					Dim MatCost As Single
					If Single.TryParse(xlCell.Value().ToString(), MatCost) Then
						Dim argCostSubType3 As String = ""
						Dim argCostID3 As Integer = GenerateCostID(optobjCostTypeEnum.optobjCostTypeMaterial, CostPerLength, ObjtypesEnum.objtypePipe)
						CostDB.AddPipeMaterialCost(TempMaterials, NumTempMaterials, CostDBFilename, argComponentType, argDefaultName,
						  argCostSubType3, argCostID3, Material, MaterialManufacturer, MaterialSeries, Units, PipeUnits,
						  LifeUnits, argUsageState, MatCost, argCostTable, argAnalysisType)
					End If

				End If

				' Add a new Installation cost item
				xlCell = If(InstallCostCol > 0, xlSheet.Cells(ActiveRow, InstallCostCol), Nothing)
				If xlCell IsNot Nothing AndAlso Not xlCell.Value() Is Nothing Then
					Dim InstCost As Single
					If Single.TryParse(xlCell.Value().ToString(), InstCost) Then
						Dim argCostSubType4 As String = ""
						Dim argCostID4 As Integer = GenerateCostID(optobjCostTypeEnum.optobjCostTypeInstallation, CostPerLength, ObjtypesEnum.objtypePipe)
						CostDB.AddPipeMaterialCost(TempMaterials, NumTempMaterials, CostDBFilename, argComponentType,
						  argDefaultName, argCostSubType4, argCostID4, Material, MaterialManufacturer, MaterialSeries, Units,
						  PipeUnits, LifeUnits, argUsageState,
						  InstCost, argCostTable, argAnalysisType)
					End If
				End If

				' Add a new Maintenance cost item
				xlCell = If(MaintCostCol > 0, xlSheet.Cells(ActiveRow, MaintCostCol), Nothing)
				If xlCell IsNot Nothing AndAlso Not xlCell.Value() Is Nothing Then
					Dim MaintCost As Single
					If Single.TryParse(xlCell.Value().ToString(), MaintCost) Then
						Dim argCostSubType5 As String = ""
						Dim SystemLifeUnitsString As String
						SystemLifeUnitsString = If(UnitsExist(CostSettings.SystemLifeUnits), CostSettings.SystemLifeUnits, UnitFamily(UnitFamilyEnum.unitFamilyTime)(unitsystemEnum.unitSystemBoth))
						' The maintenance ID uses the per-time basis, while the material and
						' installation IDs above use the plain per-length or per-mass basis.
						Dim argCostID5 As Integer = GenerateCostID(optobjCostTypeEnum.optobjCostTypeMaintenance, CostPerTimePerLength, ObjtypesEnum.objtypePipe)
						CostDB.AddPipeMaterialCost(TempMaterials, NumTempMaterials, CostDBFilename, argComponentType,
						  argDefaultName, argCostSubType5, argCostID5, Material, MaterialManufacturer, MaterialSeries, Units,
						  SystemLifeUnitsString, PipeUnits, argUsageState, MaintCost, argCostTable, argAnalysisType)
					End If
				End If

			End If

		Loop

		' Assign the pipe cost data units
		CMB_MonetaryUnit.RENVEVIAListSetSelectedItem(Units, True)
		Catch
			' On any failure after Excel starts, the workbook is closed if it was opened and Excel
			' is quit. The exception is then rethrown unchanged to the caller.
			If xlBooks IsNot Nothing Then xlBooks.Close()
			xlApp.Quit()
			Throw
		End Try

		' Close spreadsheet and Excel application
		xlBooks.Close()
		' Quitting here ends the Excel instance this method started once every row has been
		' processed.
		xlApp.Quit()
		' The completion message is shown only when the import finishes without an early exit or
		' exception.
		ShowMessage("Cost data import has completed.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me)

	End Sub
#End Region
End Class
