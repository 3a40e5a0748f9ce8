' Finds cost groups tied to a pipe material spec or a junction, gathers their costs into export
' rows, matches material and junction strings against the temporary material and custom-junction
' arrays, parses unit headers, builds numeric cost IDs and writes the cost library file. For
' export, Find*CostGroupIndex returns a 1-based group index (0 when nothing matches) and
' FindAndAdd* looks that index up in CostDB. GetMaterialCosts then fills three ByRef cost strings,
' and the row goes to ExcelExportData. Several members share CostDB, TempMaterials, TempCustomJct
' and the grid-changed flags. SaveCostFile must push those pending grid edits into CostDB before
' it validates and writes, because both steps read CostDB.
Option Strict Off
Option Explicit On

Imports CodeBase.Optimization_Mod
Imports CodeBase.GlobalDeclarations
Imports CodeBase.DatabaseObject
Imports CodeBase.Common_Mod
Imports CodeBase.ComponentData
Imports CodeBase.CommonStrings
Imports CodeBase.Database_Mod
Imports CodeBase.Units_Mod
Imports CodeBase.Pipes_Mod
Imports DevExpress.Data.Mask.Internal
Imports CodeBase.Scales_Mod
Imports CodeBase.Loss_Mod
Imports C1.Win.C1FlexGrid
Imports CodeBase.MathR
Imports CodeBase.Junction_Mod
Imports CodeBase.Data_Def_Form
Imports System.Text.RegularExpressions
Imports CodeBase.Workspace_Mod
Imports CodeBase.DBCustom_Mod
Imports CodeBase.Graphics
Imports DevExpress.Data.DataController.Metadata
Imports DevExpress.Data.Helpers
Partial Friend Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

#Region "Class Declarations"
    Private Enum GridTypeEnum
        gridTypePipe
        gridTypeJct
        gridTypeAddLoss
    End Enum
    Private Enum costdbimageEnum
        costdbimageMaster
        costdbimageMaterialAFT
        costdbimageMaterialNetwork
        costdbimageMaterialUser
        costdbimageSizeAFT
        costdbimageSizeNetwork
        costdbimageSizeUser
        costdbimageTypeAFT
        costdbimageTypeNetwork
        costdbimageTypeUser
        costdbimageCostItem
        costdbimagePipeCost
        costdbimageJctCost
        costdbimageAddLossCost
        costdbimageFlangeCost
        costdbimageJunction
        costdbimageAddLoss
        costdbimageFlange
        costdbimageJunctionType
        costdbimageAddLossType
        costdbimageFlangeType
        costdbimagePump
    End Enum
    ''' <summary>
    ''' Grid row positions; row 0 is the fixed header row and the data rows run in order from 1.
    ''' </summary>
    Private Enum grdRowEnum
        grdRowFixed = 0
        grdRowDescription = 1
        grdRowCostType = 2
        grdRowCostMaterial = 3
        grdRowCostMaterialSize = 4
        grdRowCostMaterialType = 5
        grdRowCostTableUsage = 6
        grdRowCost = 7
        grdRowPer = 8
        grdRowPerUnits = 9
        grdRowPerUnits2 = 10
        grdRowMultiplier = 11
        grdRowSizeTable = 12
        grdRowTimeTable = 13

        ''' <summary>
        ''' Alias for the last data row (13), so a loop bounded by grdRowMax covers every row.
        ''' </summary>
        grdRowMax = grdRowTimeTable
    End Enum
#End Region
#Region "Tab: GENERAL"
#End Region
#Region "Tab: Tables"
#End Region
#Region "TAB: SPECS"

#End Region
#Region "TAB: JUNCTIONS"
#End Region
#Region "General Variable Declarations"
#End Region


#Region "Functions: Pipe/Junction Search in Grid and DB"
    ''' <summary>
    ''' Collection indexes are 1-based. The first matching group wins, so a duplicate spec later in
    ''' CostDB is never returned.
    ''' </summary>
    Private Function FindMaterialCostGroupIndex(MaterialName As String, MaterialSize As String, MaterialType As String) As Integer

        'searches the CostDB for groups that are attached to a specific material spec
        'if found, returns the index; if not found, returns 0
        If CostDB.NumberOfCostGroups = 0 Then Return 0
        For i = 1 To CostDB.NumberOfCostGroups

            ' Only groups that refer to a pipe material spec are candidates.
            If CostDB.CostGroup(i).RefersToType <> RefersToTypeEnum.toPipeMatlSpec Then Continue For

            ' Only the group's first cost item is compared, so every item in a matching group is
            ' taken to carry the same name, size and type.
            Dim matlCostItem As CostItem = CostDB.CostGroup(i).CostItem(1)
            If MaterialNamesAreEqual(MaterialName, matlCostItem.MaterialName) AndAlso MaterialSizesAreEqual(MaterialSize, matlCostItem.MaterialSize) AndAlso MaterialTypesAreEqual(MaterialType, matlCostItem.MaterialType) Then Return i
        Next i

        Return 0
    End Function
    ''' <summary>
    ''' RefersToName is compared exactly, case-sensitive. The caller builds it as "Type, Name", so
    ''' stored groups must use that same text to be found.
    ''' </summary>
    Private Function FindJunctionCostGroupIndex(JunctionType As String, RefersToName As String) As Integer

        'searches the CostDB for groups that are attached to a specific junction type
        'if found, returns the index; if not found, returns 0
        If CostDB.NumberOfCostGroups = 0 Then Return 0
        For i = 1 To CostDB.NumberOfCostGroups

            If CostDB.CostGroup(i).RefersToType <> RefersToTypeEnum.toJunction Then Continue For

            Dim jctCostItem As CostItem = CostDB.CostGroup(i).CostItem(1)
            ' The junction type text is turned into its enum value before it is compared with the
            ' item's JctType.
            If GetJctTypeFromName(JunctionType) = jctCostItem.JctType AndAlso RefersToName = jctCostItem.RefersToName Then Return i
        Next i

        Return 0
    End Function
#End Region
    ''' <summary>
    ''' Worked trace of "Costs are in $ per mass, 'lb'": StartIndex is 13 and "per" is at 15, so
    ''' EndIndex is 13 and the length is 1, which gives "$". The last word of the first part,
    ''' "mass", selects per weight. In the second part the quotes sit at 1 and 4, which gives "lb".
    ''' The per units must be quoted and there must be a comma, or the Substring or array index
    ''' throws.
    ''' </summary>
    Private Sub ParseMaterialUnitsHeader(UnitsHeader As String, ByRef MonetaryUnits As String, ByRef CostPer As Optimization_Mod.costperEnum, ByRef CostPerUnits As String)

        'parse the following string:
        '   Costs are in <monetary units> per <dependent units>, <per units>
        '   Example: Costs are in $ per mass, lb

        Dim substrings() As String = UnitsHeader.Split(","c)

        'parse the length units from the first substring
        Const UnitsHeader1StartText As String = "Costs are in "
        Dim UnitsHeader1StartTextLength As Integer = UnitsHeader1StartText.Length
        Dim StartIndex As Integer = UnitsHeader1StartTextLength
        ' LastIndexOf finds the final "per", and subtracting 2 steps back past the space in front
        ' of it, so the monetary text ends just before that space.
        Dim perIndex As Integer = substrings(0).LastIndexOf("per")
        Dim EndIndex As Integer = perIndex - 2
        Dim LengthMonetaryUnits As Integer = EndIndex - StartIndex + 1
        MonetaryUnits = substrings(0).Substring(StartIndex, LengthMonetaryUnits).Trim

        'parse the dependent units from the end of the first substring
        Dim substring2() As String = substrings(0).Split(" "c)
        Dim DependentUnits As String = substring2(substring2.Length - 1)
        If DependentUnits = "length" Then
            CostPer = costperEnum.costperLength
        ElseIf DependentUnits = "mass" Then
            CostPer = costperEnum.costperWeight
        Else
            ' Debug.Assert only reports in debug builds when EXE_Mode is False. Any unrecognised
            ' word falls back to per length.
            Debug.Assert(EXE_Mode = True, "Pipe cost units must be length or mass")
            CostPer = costperEnum.costperLength
        End If

        'parse the per units from the second substring
        StartIndex = substrings(1).IndexOf("'") + 1
        EndIndex = substrings(1).LastIndexOf("'") - 1
        Dim LengthPerUnits As Integer = EndIndex - StartIndex + 1
        CostPerUnits = substrings(1).Substring(StartIndex, LengthPerUnits).Trim

    End Sub
#Region "Helper Functions for Cost Item Creation: GenerateCostID()"
    ''' <summary>
    ''' Builds the ID as digits: "10", then CostType and CostPer each padded to two digits, then an
    ''' object suffix. For example, CostType 1, CostPer 2 and a pipe give "10" "01" "02" "01", which
    ''' is 10010201.
    ''' </summary>
    Private Function GenerateCostID(CostType As optobjCostTypeEnum, CostPer As costperEnum, ObjType As objtypesEnum) As Integer

        Dim tempCostID As New System.Text.StringBuilder
        tempCostID.Append("10")
        tempCostID.Append(Format(CInt(CostType), "0#"))
        tempCostID.Append(Format(CInt(CostPer), "0#"))
        ' Pipes and additional losses share suffix "01", junctions and energy items share "10",
        ' and any other type gets "00" after a debug assertion.
        Select Case ObjType
            Case objtypesEnum.objtypePipe, objtypesEnum.objtypeAddLoss
                tempCostID.Append("01")
            Case objtypesEnum.objtypeJct, objtypesEnum.objtypeEnergy
                tempCostID.Append("10")
            Case Else
                Debug.Assert(EXE_Mode = True, "Cost ID unknown for given object type:  " & ObjType.ToString)
                tempCostID.Append("00")
        End Select
        Return CInt(tempCostID.ToString())

    End Function

#End Region
#Region "Helper Functions for Cost Item Creation: IsValidMaterial()"
    ''' <summary>
    ''' Three nested searches. The first material whose name matches decides the result: a matching
    ''' name with no sizes, or a matching size with no types, returns False at once without trying
    ''' later entries.
    ''' </summary>
    Private Function IsValidMaterial(MaterialName As String, MaterialSize As String, MaterialType As String) As Boolean

        'returns TRUE if the MaterialName, Size, and Type combination were found in the TempMaterials array
        'Returns FALSE if the combination is not found
        If NumTempMaterials = 0 Then Return False
        For i = 1 To NumTempMaterials

            If MaterialNamesAreEqual(MaterialName, TempMaterials(i).Name) Then

                If TempMaterials(i).NumSizes = 0 Then Return False
                For j = 1 To TempMaterials(i).NumSizes

                    If MaterialSizesAreEqual(MaterialSize, TempMaterials(i).PipeSize(j).Name) Then

                        If TempMaterials(i).PipeSize(j).NumTypes = 0 Then Return False
                        For k = 1 To TempMaterials(i).PipeSize(j).NumTypes

                            If MaterialTypesAreEqual(MaterialType, TempMaterials(i).PipeSize(j).PipeType(k).Name) Then Return True
                        Next k
                    End If
                Next j
            End If
        Next i
        Return False
    End Function
#End Region
    ''' <summary>
    ''' Only items whose CostPer equals the requested basis are used, and the others leave the
    ''' outputs untouched. If several items share a cost type, the later item overwrites the earlier
    ''' one. Per-item costs fall through every conversion branch unchanged.
    ''' </summary>
    Private Sub GetMaterialCosts(CostGroup As CostGroup, CostPer As costperEnum, Units As String, ByRef MaterialCost As String, ByRef InstallationCost As String, ByRef MaintenanceCost As String)
        If CostGroup Is Nothing Then
            Exit Sub
        End If

        For i = 1 To CostGroup.NumberOfCostItems

            Dim costItem As CostItem = CostGroup.CostItem(i)
            Dim value As Single = costItem.CostValue
            If costItem.CostPer = CostPer Then
                'no need to convert if costitem's units are the same as the export units
                If costItem.DependentUnits <> Units Then

                    'export costper is per-length or per-weight
                    If CostPer = costperEnum.costperLength Then

                        ' Dividing by the stored unit's factor and multiplying by the export
                        ' unit's factor re-expresses the per-unit cost in the export units.
                        value = value / ConvertUnits(costItem.DependentUnits, "perLength") * ConvertUnits(Units, "perLength")
                    ElseIf CostPer = costperEnum.costperWeight Then

                        value = value / ConvertUnits(costItem.DependentUnits, "perMass") * ConvertUnits(Units, "perMass")
                    ElseIf CostPer = costperEnum.costperDiameter Then

                        ' Per-diameter costs use the per-length unit family, since diameter is a
                        ' length.
                        value = value / ConvertUnits(costItem.DependentUnits, "perLength") * ConvertUnits(Units, "perLength")
                    ElseIf CostPer = costperEnum.costperPower Then

                        value = value / ConvertUnits(costItem.DependentUnits, "perPower") * ConvertUnits(Units, "perPower")
                    End If

                End If

                Select Case costItem.CostType
                    Case optobjCostTypeEnum.optobjCostTypeMaterial
                        MaterialCost = value.ToString
                    Case optobjCostTypeEnum.optobjCostTypeInstallation
                        InstallationCost = value.ToString
                    Case optobjCostTypeEnum.optobjCostTypeMaintenance
                        MaintenanceCost = value.ToString
                End Select

            End If
        Next i

    End Sub
    ''' <summary>
    ''' Writes a six-column row: name, size, type, then material, installation and maintenance cost.
    ''' With the default AddIfEmpty the row is written even when all three costs are blank.
    ''' </summary>
    Private Sub FindAndAddMaterialCosts(ExportData As ExcelExportData, CostPer As costperEnum, Units As String, MaterialName As String, MaterialSize As String, MaterialType As String, Optional AddIfEmpty As Boolean = True)
        'do not export the row to the spreadsheet if all of the cost values are empty/whitespace
        Dim CostGroupIndex As Integer = FindMaterialCostGroupIndex(MaterialName, MaterialSize, MaterialType)
        ' When no group matched, index 0 is still looked up. GetMaterialCosts skips the work only
        ' if the lookup returns Nothing.
        Dim costGroup As CostGroup = CostDB.CostGroup(CostGroupIndex)
        Dim MaterialCost, InstallationCost, MaintenanceCost As String
        MaterialCost = ""
        InstallationCost = ""
        MaintenanceCost = ""
        GetMaterialCosts(costGroup, CostPer, Units, MaterialCost, InstallationCost, MaintenanceCost)
        ' The row is skipped only when AddIfEmpty is False and all three costs are blank or
        ' whitespace.
        If Not (AddIfEmpty = False AndAlso String.IsNullOrWhiteSpace(MaterialCost) AndAlso String.IsNullOrWhiteSpace(InstallationCost) AndAlso String.IsNullOrWhiteSpace(MaintenanceCost)) Then
            ExportData.AddItem({MaterialName, MaterialSize, MaterialType, MaterialCost, InstallationCost, MaintenanceCost})
        End If
    End Sub
    ''' <summary>
    ''' Picks one cost basis for the whole junction, taken from the first item that is per item, per
    ''' diameter or per power. Only items on that basis are then exported. The row has seven
    ''' columns, including the basis label and its units.
    ''' </summary>
    Private Sub FindAndAddJunctionCosts(ExportData As ExcelExportData, JunctionType As String, JunctionName As String, Optional AddIfEmpty As Boolean = True)
        Dim create As Boolean = False

        'do not export the row to the spreadsheet if all of the cost values are empty/whitespace
        Dim JunctionRefersToName As String
        JunctionRefersToName = JunctionType & ", " & JunctionName
        Dim CostGroupIndex As Integer = FindJunctionCostGroupIndex(JunctionType, JunctionRefersToName)
        Dim costGroup As CostGroup = CostDB.CostGroup(CostGroupIndex)
        Dim JunctionCost As String = ""
        Dim InstallationCost As String = ""
        Dim MaintenanceCost As String = ""
        Dim CostType As String = ""
        ' If no group matches, or no item has a recognised basis, CostPer keeps the enum's zero
        ' value and CostType and Units stay blank.
        Dim CostPer As Optimization_Mod.costperEnum
        Dim Units As String = ""
        If CostGroupIndex <> 0 Then
            For Row As Integer = 1 To costGroup.NumberOfCostItems
                ' The create flag stops the loop after the first recognised basis, so later items
                ' cannot change it.
                If create = True Then
                    Exit For
                End If
                If costGroup.CostItem(Row).CostPer = Optimization_Mod.costperEnum.costperItem Then
                    CostPer = Optimization_Mod.costperEnum.costperItem
                    CostType = "Item"
                    Units = "None"
                    create = True
                ElseIf costGroup.CostItem(Row).CostPer = Optimization_Mod.costperEnum.costperDiameter Then
                    CostPer = Optimization_Mod.costperEnum.costperDiameter
                    CostType = "Diameter"
                    ' Diameter and power costs are exported in the user's preferred units for that
                    ' family.
                    Units = ParameterData.PreferredUnits(eUnitFamily.Diameter)
                    create = True
                ElseIf costGroup.CostItem(Row).CostPer = Optimization_Mod.costperEnum.costperPower Then
                    CostPer = Optimization_Mod.costperEnum.costperPower
                    CostType = "Power"
                    Units = ParameterData.PreferredUnits(eUnitFamily.Power)
                    create = True
                Else
                    Debug.Assert(EXE_Mode, "Junction cost units must be Diameter units for cost by diameter, or Power units for cost by power.")
                End If
                ' Units the unit system does not recognise are written as "None".
                If UnitsExist(Units) = False Then
                    Units = "None"
                End If
            Next

        End If

        GetMaterialCosts(costGroup, CostPer, Units, JunctionCost, InstallationCost, MaintenanceCost)
        If Not (AddIfEmpty = False AndAlso String.IsNullOrWhiteSpace(JunctionCost) AndAlso String.IsNullOrWhiteSpace(InstallationCost) AndAlso String.IsNullOrWhiteSpace(MaintenanceCost)) Then
            ExportData.AddItem({JunctionType, JunctionName, CostType, Units, JunctionCost, InstallationCost, MaintenanceCost})
        End If


    End Sub
    Private Function MaterialNamesAreEqual(Name1 As String, Name2 As String) As Boolean


        ' Material names match after trimming, ignoring case, so " Steel" equals "steel".
        Return Name1.Trim.Equals(Name2.Trim, StringComparison.OrdinalIgnoreCase)

    End Function
    Private Function MaterialSizesAreEqual(Size1 As String, Size2 As String) As Boolean
        Return Size1.Trim.Equals(Size2.Trim, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Only the text before the first "(" is compared. For example, "Schedule 40 (Std)" equals
    ''' "schedule 40 ".
    ''' </summary>
    Private Function MaterialTypesAreEqual(Type1 As String, Type2 As String) As Boolean
        Type1 = Type1.Split("("c)(0).Trim
        Type2 = Type2.Split("("c)(0).Trim
        Return Type1.Equals(Type2, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' The ByRef arguments are rewritten level by level as matches are found. Even when the
    ''' function returns False, MaterialName and possibly MaterialSize may already hold the stored
    ''' casing. On success MaterialType becomes the full stored type name, including any
    ''' parenthetical suffix the comparison ignored.
    ''' </summary>
    Private Function FindProperMaterialStrings(ByRef MaterialName As String, ByRef MaterialSize As String, ByRef MaterialType As String) As Boolean

        'finds a material/size/type combination in the Material/PipeSize/PipeType strucuture array
        'performs a case insensitive search
        'if a match is found, FindProperMaterialSTrings returns TRUE and the properly-cased strings are returned in MaterialName, MaterialSize, and MaterialType variables

        For i = 1 To NumTempMaterials

            If MaterialNamesAreEqual(MaterialName, TempMaterials(i).Name) Then

                'found the material name
                'convert the passed MaterialName string to the property version of the string
                MaterialName = TempMaterials(i).Name
                For j = 1 To TempMaterials(i).NumSizes

                    If MaterialSizesAreEqual(MaterialSize, TempMaterials(i).PipeSize(j).Name) Then

                        'found the material size
                        'convert the passed MaterialSize string to the property version of the string
                        MaterialSize = TempMaterials(i).PipeSize(j).Name
                        For k = 1 To TempMaterials(i).PipeSize(j).NumTypes

                            If MaterialTypesAreEqual(MaterialType, TempMaterials(i).PipeSize(j).PipeType(k).Name) Then

                                'found the material type
                                'convert the passed MaterialType string to the property version of the string
                                MaterialType = TempMaterials(i).PipeSize(j).PipeType(k).Name
                                Return True
                            End If
                        Next k

                    End If
                Next j
            End If
        Next i
        Return False

    End Function
    ''' <summary>
    ''' Both tests compare exactly and with case, so a match rewrites the arguments with identical
    ''' text. The first custom junction that matches both type and name returns True.
    ''' </summary>
    Private Function FindProperJunctionStrings(ByRef JunctionType As String, ByRef JunctionName As String) As Boolean

        For i = 1 To NumTempCustomJcts

            If JunctionType = ComponentData.JunctionTypeText(TempCustomJct(i).JctType) Then

                'found the junction type; convert the passed JunctionType string to the property version of the string
                JunctionType = JunctionTypeText(TempCustomJct(i).JctType)

                If JunctionName = TempCustomJct(i).CustomName Then

                    'found the junction name; convert the passed JunctionName string to the property version of the string
                    JunctionName = TempCustomJct(i).CustomName
                    Return True
                End If

            End If
        Next i
        Return False

    End Function


    ''' <summary>
    ''' Setting this flag makes SaveCostFile call UpdateScaleTable before writing.
    ''' </summary>
    Private Sub CHK_PumpDiscrete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_PumpDiscrete.CheckedChanged
        ScaleTableGridChanged = True
    End Sub
    Private Sub CHK_ValveDiscrete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_ValveDiscrete.CheckedChanged
        ScaleTableGridChanged = True
    End Sub
    ''' <summary>
    ''' Imports junction costs from the chosen workbook, then marks the library as unsaved so the
    ''' change is not lost silently.
    ''' </summary>
    Private Sub BTN_JunctionImport_Click(sender As Object, e As EventArgs) Handles BTN_JunctionImport.Click
        Dim fileDialog As New OpenFileDialog()

        fileDialog.Title = "Import"
        fileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls"

        Dim result As DialogResult = fileDialog.ShowDialog

        If result = DialogResult.OK Then

            ' The wait cursor covers the import and the forced collection, and is restored only
            ' after both finish.
            Cursor.Current = Cursors.WaitCursor
            ImportJunctionsFromExcel(fileDialog.FileName)
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Cursor.Current = Cursors.Default

            'a bug in the TreeView:  if you re-select the same node immediately after adding to it,
            '   the "New" icon does not disappear.
            'this is a temporary workaround
            Dim tempSelectedNode As TreeNode = TVW_Junctions.SelectedNode
            TVW_Junctions.SelectedNode = Nothing
            TVW_Junctions.SelectedNode = tempSelectedNode
            CostDBSaved = False
        End If
    End Sub
    Private Sub BTN_JunctionExport_Click(sender As Object, e As EventArgs) Handles BTN_JunctionExport.Click

        ExportJunctionsToExcel()

    End Sub
#Region "Tab: General Header"
    ''' <summary>
    ''' The label handlers call the button handlers with Nothing for sender and e, so those handlers
    ''' must not use their arguments.
    ''' </summary>
    Private Sub LBL_New_Click(sender As Object, e As EventArgs) Handles LBL_New.Click
        BTN_New_Click(Nothing, Nothing)
    End Sub
    Private Sub LBL_OpenAvail_Click(sender As Object, e As EventArgs) Handles LBL_OpenAvail.Click
        BTN_Open_Open_Click(Nothing, Nothing)
    End Sub
    Private Sub LBL_OpenAny_Click(sender As Object, e As EventArgs) Handles LBL_OpenAny.Click
        BTN_OpenAny_Click(Nothing, Nothing)
    End Sub
#End Region
    ''' <summary>
    ''' Every listed tab page clears its background to the system Control colour when it paints.
    ''' </summary>
    Private Sub TAB_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles _
    TAB_General.Paint, _
    TAB_PipeMaterials.Paint, _
    TAB_Junctions.Paint, _
    TAB_FittingsAndLosses.Paint, _
    TAB_Flanges.Paint, _
    TAB_Insulation.Paint, _
    TAB_Operational.Paint, _
    TAB_Tables.Paint, _
    TAB_Summary.Paint
        e.Graphics.Clear(System.Drawing.SystemColors.Control)
    End Sub

#Region "Tables Tab Functions"
    ''' <summary>
    ''' Ctrl+V during a cell edit moves focus to a button and then pastes multipliers into the scale
    ''' table grid through the shared junction routine.
    ''' </summary>
    Private Sub GRD_ScaleTable_KeyDownEdit(sender As Object, e As KeyEditEventArgs) Handles GRD_ScaleTable.KeyDownEdit
        If e.Modifiers = Keys.Control And _
           e.KeyCode = Keys.V Then
            Me.BTN_EditTableGrid.Focus()
            Call Junction_Mod.SpecWindowPasteMultipliers(Me.GRD_ScaleTable, False)
        End If
    End Sub
#End Region


#Region "File Functions"
    ''' <summary>
    ''' Steps run in this order: clear the output windows, which the user may cancel; push pending
    ''' grid edits into CostDB; check the description and that there is at least one cost item; ask
    ''' for a file name if there is none; write the file; then offer to register the library. Every
    ''' early exit sets SaveCanceled so callers can tell the save did not happen.
    ''' </summary>
    Private Sub SaveCostFile()

        'This routine will save a Cost file (*.cst)


        Dim UnitFile As Integer
        Dim DescriptionText As String
        Dim CostType As Integer
        Dim Cancel As Boolean
        Dim addAction As System.Windows.Forms.DialogResult
        Dim DBName As String
        Dim Database_Array() As String
        Dim DBName_Array() As String
        Dim DBType_Array() As DatabaseObject.dbcategoryEnum
        Dim EngDBName_Array() As String
        Dim EngDBDesc_Array() As String

        SaveCanceled = False

        'if the grid was changed, but the change has not been passed to the database yet,
        'we must do so now
        If DataChangedFlag = False Then

            ' Cancel comes back ByRef. If it is set, the whole save stops before anything is
            ' written.
            Call ClearOutputWindows(False, True, True, Cancel, False)
            If Cancel = True Then
                SaveCanceled = True
                Exit Sub 'abort the save operation
            End If

        End If
        ' These updates copy edited grid contents into CostDB. They must run before the cost-item
        ' count check and before PrintAllCosts, which both read CostDB.
        If MaterialGridChanged Then
            UpdatePipeMaterialCosts()
        End If
        If JctGridChanged Then
            UpdateJunctionCosts()
        End If
        If AddLossGridChanged Then
            UpdateAddLossCosts()
        End If
        If ScaleTableGridChanged Then
            UpdateScaleTable()
        End If

        'First check if the database description has been entered
        With TXT_Description
            DescriptionText = CommonStrings.Clean_String(.Text)

            If String.IsNullOrEmpty(DescriptionText) Then

                ' The first tab is selected so the description box is visible before it gets
                ' focus.
                TAB_Specs.SelectedIndex = 0
                Dim MSGString As String = "Please enter a description for the library"
                Call ShowMessage(MSGString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

                If .Visible = True And .Enabled = True Then .Focus()
                SaveCanceled = True
                Exit Sub 'Description text not good, so abort save
            End If
        End With

        'Check if there are no cost items. If so, ABORT.
        If CostDB.NumberOfCostItems = 0 Then
            Dim MSGString As String = "Please enter at least one cost item."
            Call ShowMessage(MSGString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            SaveCanceled = True
            Exit Sub
        End If

        ' Check first to see if the filename has been entered.
        If EmptyString(CostDBFilename) Then


            ' if no file name, display the Save As screen.
            addAction = DisplaySaveFileDialog("Save Cost Library As", "Library (*.cst)|*.cst|All Files (*.*)|*.*", ".cst", _
                "*.cst", Me, Nothing, True)

            If addAction = Windows.Forms.DialogResult.Cancel Then
                SaveCanceled = True : Exit Sub 'abort the save operation
            End If
            ' The VB Err object is checked after the dialog. A nonzero number is shown as a
            ' message built by CMDialogErrorCheck, and the save stops.
            If Err.Number <> 0 Then

                Dim ErrorString As New System.Text.StringBuilder
                ErrorString.AppendLine("The following error occurred while creating library:")
                ErrorString.AppendLine()
                ErrorString.Append(" "c, 6)
                ErrorString.AppendLine(CMDialogErrorCheck(Err.Number))
                Call ShowMessage(ErrorString.ToString, _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Error, _
                                   Me)
                SaveCanceled = True : Exit Sub 'Error so abort save
            End If

            ' The chosen path is read from the MDI form's save dialog, not from the DialogResult.
            CostDBFilename = FORMMDI.CMDialogSave.FileName

        End If 'EmptyString(CostDBFilename) Then, No file name, do Save As

        'set the cost type code
        If OPT_CostType_Monetary.Checked = True Then
            ' CostType code 10 means monetary and 12 means non-monetary. When neither option is
            ' checked, monetary is written.
            CostType = 10

        ElseIf OPT_CostType_NonMonetary.Checked = True Then
            CostType = 12

        Else
            CostType = 10 'Set default as monetary even if user did not select
        End If

        'Database Save
        'Open file
        UnitFile = FreeFile()
        ' Output mode creates the file or overwrites an existing one.
        FileOpen(UnitFile, CostDBFilename, OpenMode.Output, OpenAccess.Default)

        'Output Header and Type info
        PrintLine(UnitFile, DescriptionText)
        PrintLine(UnitFile, "") 'Add a list space after header
        PrintLine(UnitFile, "[GENERAL]") 'Add General Header tag
        PrintLine(UnitFile, "DatabaseType=" & ToSTR(2))
        PrintLine(UnitFile, "CostType=" & ToSTR(CostType))

        PrintLine(UnitFile, "Association=" & TXT_Association.Text)
        PrintLine(UnitFile, "EngDataFileName=" & LBL_EngineeringFilename.Text)
        PrintLine(UnitFile, "EngDataDescription=" & EngDBDescription)
        PrintLine(UnitFile, "MonetaryUnits=" & CMB_MonetaryUnit.Text)
        ' Line breaks are removed from the notes so the value stays on a single key=value line.
        PrintLine(UnitFile, "Notes=" & CommonStrings.RemoveNotesCRLF(TXT_Notes.Text))

        'Save pump and valve flags and theta ranges
        Call WriteDBGlobalMultipliers(UnitFile)

        'Save cost data
        If CostDB.NumberOfCostItems > 0 Then CostDB.PrintAllCosts(UnitFile)

        'Save Scale Tables
        If CostDB.NumberOfScaleTables > 0 Then CostDB.PrintAllScaleTables(UnitFile)

        'Save Cost File Name in label
        LBL_CostFilename.Text = CostDBFilename

        ' Close the file.
        FileClose(UnitFile)

        ' The saved flag is set only once the file has been closed.
        CostDBSaved = True

        'Check if database is already available, if not propmpt a create and connect.  If they say yes, add to library.
        If (Not DBExists(DescriptionText)) And DBExists(EngDBDescription) Then
            Dim MSGString As String = "Do you want to make this cost library available and connected? (This can also be done using the Library Manager)"
            Dim addDB As System.Windows.Forms.DialogResult = ShowMessage(MSGString, _
                                                                         MessageBoxButtons.YesNo, _
                                                                         MessageBoxIcon.None, _
                                                                         Me)

            If addDB = Windows.Forms.DialogResult.Yes Then

                Dim Count As Integer
                Count = 1

                ' The arrays are sized Count+1 with index 0 unused, so the single entry sits at
                ' index 1 as AddFilesToDatabaseLib expects.
                ReDim Database_Array(Count)
                ReDim DBName_Array(Count)
                ReDim DBType_Array(Count)
                ReDim EngDBName_Array(Count)
                ReDim EngDBDesc_Array(Count)

                Database_Array(Count) = CostDBFilename
                DBName_Array(Count) = DescriptionText
                DBType_Array(Count) = DatabaseObject.dbcategoryEnum.dbcategoryCost
                EngDBName_Array(Count) = EngineeringDBFilename
                EngDBDesc_Array(Count) = EngDBDescription

                AddFilesToDatabaseLib(Count, Database_Array, DBName_Array, DBType_Array, EngDBName_Array, EngDBDesc_Array)

                ' The in-memory database list is 1-based. ReDim Preserve keeps the existing
                ' entries while it adds a slot for the new library.
                NumDatabases = NumDatabases + 1

                ReDim Preserve DatabaseObj(NumDatabases)

                DatabaseObj(NumDatabases) = New DatabaseObject()

                'Create TXT info string
                DBName = "4" & "," & _
                         ToSTR(11) & "," & _
                         ToSTR(1) & "," & _
                         ToSTR(12) & "," & _
                         ToSTR(1) & "," & _
                         ToSTR(13) & "," & _
                         ToSTR(1) & "," & _
                         ToSTR(14) & "," & _
                         ToSTR(1)
                DBName = DBName & "," & DescriptionText
                DBName = DBName & "," & ToSTR(2)
                DBName = DBName & "," & ToSTR(4)
                DBName = DBName & "," & EngDBDescription
                DBName = DBName & "," & CostDBFilename
                DBName = DBName & "," & EngineeringDBFilename

                DatabaseObj(NumDatabases).ParseDBInfo(DBName, CostDBFilename, False)

            Else
                'User chose not to add the library, no more to process here
            End If
        End If

        ' Marks the data as handled, so the next save skips ClearOutputWindows.
        DataChangedFlag = True

    End Sub
#End Region

End Class
