' Imports junction cost rows from the first worksheet of an Excel workbook into the cost database
' held in CostDB. The routine starts Excel through COM interop and opens the file read-only. It
' validates the monetary units in cell B2 and the header row, then maps each recognised heading to
' a column number. It walks data rows until one lacks a key value and checks each row's cost-per
' kind against its asset field. It then either updates the existing cost group for that field and
' type or adds new Material, Installation and Maintenance costs. Once Excel has started, every
' exit closes the workbook, if open, and quits Excel first.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Friend Class DBCreate_Cost_Form
	Inherits Form

    ''' <summary>
    ''' FilePath must name a workbook Excel can open; a failure to open throws inside the Try block
    ''' and is rethrown to the caller after Excel is shut down.
    ''' </summary>
    Private Sub ImportJunctionsFromExcel(ByVal FilePath As String)

        Dim xlApp As Excel.Application
        Dim xlWorkBook As Excel.Workbook = Nothing
        Dim xlWorkSheet As Excel.Worksheet
        Dim xlRange As Excel.Range

        ' Is Excel installed? Without it the constructor throws, and xlApp is left Nothing.
        Try
            xlApp = New Excel.Application
        Catch ex As System.Runtime.InteropServices.COMException
            xlApp = Nothing
        End Try

        ' Stopping here matters because every later step dereferences xlApp.
        If xlApp Is Nothing Then
            ShowMessage("Excel could not be started.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub
        End If

        ' Keep from showing file replacement information in the background

        xlApp.DisplayAlerts = False

        ' The cleanup after End Try runs only when the Try block completes normally, so each early
        ' Exit Sub inside it closes the workbook and quits Excel itself, and the Catch does the
        ' same before rethrowing.
        Try

        ' Open the file

        xlWorkBook = xlApp.Workbooks.Open(FilePath, , True)
        ' The workbook was opened with ReadOnly set to True, so nothing is saved back to the file;
        ' only the first worksheet is read.
        xlWorkSheet = CType(xlWorkBook.Worksheets(1), Excel.Worksheet)


        ' Verify monetary units exist.  Get display units.

        xlRange = CType(xlWorkSheet.Cells(2, 2), Excel.Range)
        ' Cell B2 (row 2, column 2) must hold the units; testing Value for Nothing first avoids
        ' calling ToString on an empty cell.
        If (xlRange.Value Is Nothing) OrElse (String.IsNullOrWhiteSpace(xlRange.Value.ToString)) Then
            ShowMessage("The selected spreadsheet is missing monetary units.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            xlWorkBook.Close()
            xlApp.Quit()
            Exit Sub
        End If

        ' The trimmed name is checked by GetUnitIndex next, where a result below 1 rejects it. It
        ' is then reused for every cost added below and for the combo box selection at the end.
        Dim UnitsName As String = xlRange.Value.ToString.Trim

        ' Check display units are valid.

        If GetUnitIndex(20, UnitsName) < 1 Then
            ShowMessage($"The selected spreadsheet has invalid monetary units:  ""{UnitsName}""", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            xlWorkBook.Close()
            xlApp.Quit()
            Exit Sub
        End If


        ' Get column indices.

        Dim Row As Integer

        Dim FieldCol As Integer
        Dim TypeCol As Integer
        Dim CostPerCol As Integer
        Dim UnitsCol As Integer
        Dim MaterialCol As Integer
        Dim InstallationCol As Integer
        Dim MaintenanceCol As Integer

        ' -1 marks a heading not found; later tests use = -1 or > 0, and 0 never occurs because
        ' worksheet columns start at 1.
        FieldCol = -1
        TypeCol = -1
        CostPerCol = -1
        UnitsCol = -1
        MaterialCol = -1
        InstallationCol = -1
        MaintenanceCol = -1

        ' These flags only catch a repeated Material, Installation or Maintenance heading in the
        ' first pass; the row loop keeps its own flags.
        Dim Material_Found As Boolean = False
        Dim Installation_Found As Boolean = False
        Dim Maintenance_Found As Boolean = False

        ' Check column header format

        Row = JunctionCostHeaders.Length + 1

        ' The header row is the one right after the JunctionCostHeaders lines; for example, three
        ' header lines put it in row 4. Only the first JunctionCostCategories.Length columns are
        ' scanned, so a heading farther right is ignored. This pass rejects duplicate cost
        ' headings before any column is recorded.
        For Col = 1 To JunctionCostCategories.Length
            xlRange = CType(xlWorkSheet.Cells(Row, Col), Excel.Range)
            If xlRange.Value Is Nothing Then Continue For
            ' Headings are matched against the category strings as written; no trimming is
            ' applied, so a heading with extra spaces matches nothing.
            Select Case xlRange.Value.ToString
                Case JunctionCostCategories(4)
                    If Material_Found Then
                        ShowMessage("Only one Material cost can be imported.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        xlWorkBook.Close()
                        xlApp.Quit()
                        Exit Sub
                    Else
                        Material_Found = True
                    End If
                Case JunctionCostCategories(5)
                    If Installation_Found Then
                        ShowMessage("Only one Installation cost can be imported.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        xlWorkBook.Close()
                        xlApp.Quit()
                        Exit Sub
                    Else
                        Installation_Found = True
                    End If
                Case JunctionCostCategories(6)
                    If Maintenance_Found Then
                        ShowMessage("Only one Maintenance cost can be imported.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        xlWorkBook.Close()
                        xlApp.Quit()
                        Exit Sub
                    Else
                        Maintenance_Found = True
                    End If
            End Select
        Next

        ' Get column indices

        For Col = 1 To JunctionCostCategories.Length
            xlRange = CType(xlWorkSheet.Cells(Row, Col), Excel.Range)

            If xlRange.Value Is Nothing Then
                ' skip
            Else
                ' The second pass records each heading's column. A repeated heading among the
                ' first four categories is not rejected, so its rightmost occurrence wins.
                Select Case xlRange.Value.ToString
                    Case JunctionCostCategories(0)
                        FieldCol = Col
                    Case JunctionCostCategories(1)
                        TypeCol = Col
                    Case JunctionCostCategories(2)
                        CostPerCol = Col
                    Case JunctionCostCategories(3)
                        UnitsCol = Col
                    Case JunctionCostCategories(4)
                        MaterialCol = Col
                    Case JunctionCostCategories(5)
                        InstallationCol = Col
                    Case JunctionCostCategories(6)
                        MaintenanceCol = Col
                End Select
            End If
        Next

        ' The first four columns are required; the three cost columns are optional and stay -1
        ' when absent.
        If (FieldCol = -1) OrElse (TypeCol = -1) OrElse (CostPerCol = -1) OrElse (UnitsCol = -1) Then
            ShowMessage("The selected spreadsheet has an invalid format.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            xlWorkBook.Close()
            xlApp.Quit()
            Exit Sub
        End If

        ' Row still points at the header row, so the first increment reads the first data row. The
        ' loop ends only through Exit Do, for a missing or blank key cell, or through Exit Sub on
        ' a validation error.
        Do

            ' Begin at first assigned row

            Row += 1

            Dim AssetFieldRange As Excel.Range = CType(xlWorkSheet.Cells(Row, FieldCol), Excel.Range)
            Dim TypeRange As Excel.Range = CType(xlWorkSheet.Cells(Row, TypeCol), Excel.Range)
            Dim CostPerRange As Excel.Range = CType(xlWorkSheet.Cells(Row, CostPerCol), Excel.Range)
            Dim UnitsRange As Excel.Range = CType(xlWorkSheet.Cells(Row, UnitsCol), Excel.Range)

            ' Stop if empty row.

            If (AssetFieldRange.Value Is Nothing OrElse TypeRange.Value Is Nothing OrElse CostPerRange.Value Is Nothing OrElse UnitsRange.Value Is Nothing) Then
                Exit Do
            End If

            ' Cells are read through ToString, so numeric cells arrive as their string form and
            ' are compared as text below.
            Dim AssetField As String = AssetFieldRange.Value.ToString
            Dim AssetType As String = TypeRange.Value.ToString
            Dim CostPer As String = CostPerRange.Value.ToString
            Dim UnitName_CostPer As String = UnitsRange.Value.ToString.Trim

            ' A whitespace-only key cell ends the import just as an empty one does.
            If (Not String.IsNullOrWhiteSpace(AssetField)) AndAlso
                        (Not String.IsNullOrWhiteSpace(AssetType)) AndAlso
                        (Not String.IsNullOrWhiteSpace(CostPer)) AndAlso
                        (Not String.IsNullOrWhiteSpace(UnitName_CostPer)) Then
                ' Rows that FindProperJunctionStrings rejects are skipped rather than ending the
                ' import; Row advances at the top of the loop, so Continue Do moves on to the next
                ' row.
                If (Not FindProperJunctionStrings(AssetField, AssetType)) Then Continue Do
            Else
                Exit Do
            End If

            ' Units

            Dim CostPerKind As Optimization_Mod.costperEnum

            ' The allowed cost-per kinds depend on the asset field. For example, a Pump row with
            ' Cost Per "Power" and units that GetUnitIndex(9, ...) accepts gets costperPower and
            ' keeps its units, while "Item" forces the units to "None". Any other combination
            ' aborts the whole import, and changes already made to CostDB for earlier rows stay in
            ' place.
            Select Case AssetField
                Case "Assigned Flow", "Assigned Pressure", "Reservoir"
                    If CostPer = "Item" Then
                        CostPerKind = Optimization_Mod.costperEnum.costperItem
                        UnitName_CostPer = "None"
                    Else
                        ShowMessage($"Cost Per type for {AssetField} {AssetType} must be Item.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        xlWorkBook.Close()
                        xlApp.Quit()
                        Exit Sub
                    End If
                Case "Pump"
                    If CostPer = "Item" Or CostPer = "Power" Then
                        If CostPer = "Item" Then
                            CostPerKind = Optimization_Mod.costperEnum.costperItem
                            UnitName_CostPer = "None"
                        ElseIf GetUnitIndex(9, UnitName_CostPer) > 0 Then
                            CostPerKind = Optimization_Mod.costperEnum.costperPower
                        Else
                            ShowMessage($"{AssetField} {AssetType} has invalid Power units: {UnitName_CostPer}", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            xlWorkBook.Close()
                            xlApp.Quit()
                            Exit Sub
                        End If
                    Else
                        ShowMessage($"Cost Per type for {AssetField} {AssetType} must be Item or Power.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        xlWorkBook.Close()
                        xlApp.Quit()
                        Exit Sub
                    End If
                ' Every field other than the three above and Pump falls here and accepts only Item
                ' or Diameter.
                Case Else
                    If CostPer = "Item" Or CostPer = "Diameter" Then
                        If CostPer = "Item" Then
                            CostPerKind = Optimization_Mod.costperEnum.costperItem
                            UnitName_CostPer = "None"
                        ElseIf GetUnitIndex(10, UnitName_CostPer) > 0 Then
                            CostPerKind = Optimization_Mod.costperEnum.costperDiameter
                        Else
                            ShowMessage($"{AssetField} {AssetType} has invalid Diameter units: {UnitName_CostPer}", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            xlWorkBook.Close()
                            xlApp.Quit()
                            Exit Sub
                        End If
                    Else
                        ShowMessage($"Cost Per type for {AssetField} {AssetType} must be Item or Diameter.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        xlWorkBook.Close()
                        xlApp.Quit()
                        Exit Sub
                    End If
            End Select
            ' Every cost added below uses these fixed junction defaults; the group names and usage
            ' are not read from the sheet.
            Dim componentType As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypeJct
            Dim sUsageType As Optimization_Mod.tableUsageEnum = Optimization_Mod.tableUsageEnum.tableUsageNone

            Dim MaintCostGrp As String = "None"
            Dim InstCostGrp As String = "None"

            Dim key As String = AssetField & ", " & AssetType
            ' A positive index means the field and type already have a cost group, which is
            ' updated in place; otherwise every cost comes from the row as a new entry.
            Dim GroupIndex As Integer = FindJunctionCostGroupIndex(AssetField, key)
            If GroupIndex > 0 Then

                Dim M_Group As CostGroup = CostDB.CostGroup(GroupIndex)

                Dim MaterialFound As Boolean = False
                Dim InstallationFound As Boolean = False
                Dim MaintenanceFound As Boolean = False

                Dim SavedIDs As New List(Of Integer)
                ' Each existing item is matched to its cost column by CostType. Items of another
                ' cost-per kind are left alone, but their type still counts as found, so no new
                ' cost of that type is added for this row.
                For Idx = 1 To M_Group.NumberOfCostItems
                    Dim objCost As CostItem = M_Group(Idx)
                    Dim cellIndex As Integer = -1
                    Select Case objCost.CostType
                        Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
                            MaterialFound = True
                            cellIndex = MaterialCol
                        Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
                            InstallationFound = True
                            cellIndex = InstallationCol
                        Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
                            MaintenanceFound = True
                            cellIndex = MaintenanceCol
                        Case Else
                            ' Items with any other cost type are skipped; the assert fires only in
                            ' debug builds when EXE_Mode is False.
                            Debug.Assert(GlobalDeclarations.EXE_Mode, "Junction cost item has invalid cost type:  " & objCost.CostType.ToString)
                            Continue For
                    End Select
                    ' retain values that are not to be overwritten
                    If objCost.CostPer <> CostPerKind Then Continue For
                    ' overwrite if cost cell contains useable data
                    If cellIndex > 0 Then
                        ' An empty cell marks the item for removal, and a number overwrites its
                        ' value and units. Non-numeric text, or a missing column (cellIndex -1),
                        ' leaves the item unchanged.
                        Dim xlRange2 As Excel.Range = CType(xlWorkSheet.Cells(Row, cellIndex), Excel.Range)
                        If xlRange2.Value Is Nothing Then
                            SavedIDs.Add(Idx)
                        Else
                            Dim dblValue As Single
                            If Single.TryParse(xlRange2.Value.ToString, dblValue) Then
                                objCost.CostValue = dblValue
                                objCost.DependentUnits = UnitName_CostPer
                            End If
                        End If
                    End If
                Next

                ' Remove the costs whose cells are empty

                SavedIDs.Reverse()
                ' Removal runs from the highest index down, so if removing an item shifts later
                ' ones, the indices still waiting in SavedIDs keep pointing at the right items.
                For Each ID In SavedIDs
                    CostDB.RemoveCost(GroupIndex, M_Group(ID).CostID, True)
                Next

                ' Cost types the group lacks are added from the row when their column exists and
                ' the cell parses as a Single; a blank or non-numeric cell adds nothing.
                If Not MaterialFound AndAlso MaterialCol > 0 Then
                    xlRange = CType(xlWorkSheet.Cells(Row, MaterialCol), Excel.Range)
                    If xlRange.Value IsNot Nothing Then
                        Dim dblValue As Single
                        If Single.TryParse(xlRange.Value.ToString, dblValue) Then
                            Dim unitNames_Cost As String = String.Empty
                            ' Only the generated ID, the value, UnitsName and UnitName_CostPer
                            ' vary with the row; the empty unitNames_Cost and the "None" arguments
                            ' are passed as they stand.
                            Dim costid As Integer = GenerateCostID(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, CostPerKind, ComponentData.objtypesEnum.objtypePipe)

                            CostDB.AddJctCost(CostDBFilename, componentType, key, unitNames_Cost, costid, "None", "None", "None", UnitsName, UnitName_CostPer, "None", sUsageType, dblValue, MaintCostGrp, InstCostGrp)
                        End If
                    End If
                End If

                If Not InstallationFound AndAlso InstallationCol > 0 Then
                    xlRange = CType(xlWorkSheet.Cells(Row, InstallationCol), Excel.Range)
                    If xlRange.Value IsNot Nothing Then
                        Dim dblValue As Single
                        If Single.TryParse(xlRange.Value.ToString, dblValue) Then
                            Dim unitNames_Cost As String = String.Empty
                            Dim costid As Integer = GenerateCostID(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, CostPerKind, ComponentData.objtypesEnum.objtypePipe)

                            CostDB.AddJctCost(CostDBFilename, componentType, key, unitNames_Cost, costid, "None", "None", "None", UnitsName, UnitName_CostPer, "None", sUsageType, dblValue, MaintCostGrp, InstCostGrp)
                        End If
                    End If
                End If

                If Not MaintenanceFound AndAlso MaintenanceCol > 0 Then
                    xlRange = CType(xlWorkSheet.Cells(Row, MaintenanceCol), Excel.Range)
                    If xlRange.Value IsNot Nothing Then
                        Dim dblValue As Single
                        If Single.TryParse(xlRange.Value.ToString, dblValue) Then
                            Dim unitNames_Cost As String = String.Empty
                            Dim costid As Integer = GenerateCostID(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, CostPerKind, ComponentData.objtypesEnum.objtypePipe)

                            CostDB.AddJctCost(CostDBFilename, componentType, key, unitNames_Cost, costid, "None", "None", "None", UnitsName, UnitName_CostPer, "None", sUsageType, dblValue, MaintCostGrp, InstCostGrp)
                        End If
                    End If
                End If

            Else
                ' Just add the data

                Dim xlRange2 As Excel.Range = If(MaterialCol > 0, CType(xlWorkSheet.Cells(Row, MaterialCol), Excel.Range), Nothing)
                ' With no existing group, each present, numeric cost cell becomes a new cost; a
                ' row whose cost cells are all blank passes validation but adds nothing.
                If xlRange2 IsNot Nothing AndAlso xlRange2.Value IsNot Nothing Then
                    Dim dblValue As Single
                    If Single.TryParse(xlRange2.Value.ToString, dblValue) Then
                        Dim unitNames_Cost As String = String.Empty
                        Dim costid As Integer = GenerateCostID(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, CostPerKind, ComponentData.objtypesEnum.objtypePipe)

                        CostDB.AddJctCost(CostDBFilename, componentType, key, unitNames_Cost, costid, "None", "None", "None", UnitsName, UnitName_CostPer, "None", sUsageType, dblValue, MaintCostGrp, InstCostGrp)
                    End If
                End If

                xlRange2 = If(InstallationCol > 0, CType(xlWorkSheet.Cells(Row, InstallationCol), Excel.Range), Nothing)
                If xlRange2 IsNot Nothing AndAlso xlRange2.Value IsNot Nothing Then
                    Dim dblValue As Single
                    If Single.TryParse(xlRange2.Value.ToString, dblValue) Then
                        Dim unitNames_Cost As String = String.Empty
                        Dim costid As Integer = GenerateCostID(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, CostPerKind, ComponentData.objtypesEnum.objtypePipe)

                        CostDB.AddJctCost(CostDBFilename, componentType, key, unitNames_Cost, costid, "None", "None", "None", UnitsName, UnitName_CostPer, "None", sUsageType, dblValue, MaintCostGrp, InstCostGrp)
                    End If
                End If

                xlRange2 = If(MaintenanceCol > 0, CType(xlWorkSheet.Cells(Row, MaintenanceCol), Excel.Range), Nothing)
                If xlRange2 IsNot Nothing AndAlso xlRange2.Value IsNot Nothing Then
                    Dim dblValue As Single
                    If Single.TryParse(xlRange2.Value.ToString, dblValue) Then
                        Dim unitNames_Cost As String = String.Empty
                        Dim costid As Integer = GenerateCostID(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, CostPerKind, ComponentData.objtypesEnum.objtypePipe)

                        CostDB.AddJctCost(CostDBFilename, componentType, key, unitNames_Cost, costid, "None", "None", "None", UnitsName, UnitName_CostPer, "None", sUsageType, dblValue, MaintCostGrp, InstCostGrp)
                    End If
                End If
            End If
        Loop

        ' Reached once the loop ends; the sheet's units are handed to CMB_MonetaryUnit through
        ' RENVEVIAListSetSelectedItem.
        CMB_MonetaryUnit.RENVEVIAListSetSelectedItem(UnitsName, True)

        Catch
            ' xlWorkBook is Nothing if Open itself failed. Excel is quit in either case, and the
            ' original exception is rethrown unchanged.
            If xlWorkBook IsNot Nothing Then xlWorkBook.Close()
            xlApp.Quit()
            Throw
        End Try

        ' Cleanup

        xlWorkBook.Close()
        xlApp.Quit()

        ' The completion message appears only on the path that reaches the end of the Try block.
        ShowMessage("Cost data import has completed.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

    End Sub
End Class
