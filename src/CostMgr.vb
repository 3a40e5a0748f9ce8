' Holds the cost model in memory. It keeps cost groups keyed by a comma-separated reference name,
' a flat list of cost items that the groups also hold, named scale tables in parallel arrays, and
' one set of global multipliers per library. The Read routines parse library file sections one
' line at a time. DB types 2 and 3, add-loss records and energy records go through an Add routine,
' which finds or creates a group with FindCostGroupIndex, appends the item to the flat array and
' then hands it to the group. DB type 4 pipe and junction records go straight into the flat array
' without a group. PrintAllCosts and PrintAllScaleTables write the same sections back in the field
' order the readers expect, and the grid, list view and combo routines read these arrays to fill
' form controls.
Option Strict Off
Option Explicit On

Friend Class CostMgr
	
	''' <summary>
	''' Count of live cost groups and the upper bound used for mvarCostGroup. Slot 0 is never used,
	''' because every loop runs from 1 to this count.
	''' </summary>
	Private mvarNumberOfCostGroups As Integer
	''' <summary>
	''' Groups in 1-based order. Pipe groups added by AddPipeMaterialCost are insertion-sorted by
	''' material, size and type index, while the other Add routines append at the end. A slot may
	''' hold Nothing, and FindCostGroupIndex skips such slots.
	''' </summary>
	Private mvarCostGroup() As CostGroup
	''' <summary>
	''' Count of cost items in the flat list. RemoveCost shifts later entries down to keep the list
	''' dense from 1 to this count.
	''' </summary>
	Private mvarNumberOfCostItems As Integer
	Private mvarCostItem() As CostItem
    ''' <summary>
    ''' Cost IDs filled once by SetupAvailableCosts when the object is built. Each AddAvailableCost
    ''' call grows the array by exactly one slot.
    ''' </summary>
    Private AvailableCosts() As Integer
    Private NumAvailableCosts As Integer

    ''' <summary>
    ''' Number of scale tables. Every array from here down to the valve flags is indexed 1 to this
    ''' count and must be resized together, as AddUpdateScaleTable and DeleteScaleTable do.
    ''' </summary>
    Private mvarNumberOfScaleTables As Integer
    Private mvarScaleTableDBFileName() As String
    Private mvarScaleTableName() As String
    Private mvarScaleTableType() As scaletableEnum
    Private mvarScaleTableFormat() As tableUsageEnum
    Private mvarScaleTableData() As RawDataSet
    ''' <summary>
    ''' Per-table flag that GetScaleTableFlag reads only when the table's type is power. It is the
    ''' first element of the flag array passed to AddUpdateScaleTable.
    ''' </summary>
    Private mvarPumpPowerScaleTableDescrete() As Integer
    ''' <summary>
    ''' Per-table flag that GetScaleTableFlag reads only when the table's type is Cv. It is the
    ''' second element of the flag array passed to AddUpdateScaleTable.
    ''' </summary>
    Private mvarValveCVScaleTableDescrete() As Integer

    ''' <summary>
    ''' Number of libraries whose [GENERAL] multipliers were read. It is the second bound of
    ''' mvarGlobalMultiplier and the bound of the file name array.
    ''' </summary>
    Private mvarNumGlobalMultiplierDBs As Integer
    Private mvarGlobalMultiplierDBFileName() As String
    ''' <summary>
    ''' Indexed (kind 1..10, library index). Kind is the first dimension because ReDim Preserve can
    ''' only grow the last dimension, and ReadDBGlobalMultipliers grows the library count.
    ''' </summary>
    Private mvarGlobalMultiplier(,) As Single

    ''' <summary>
    ''' The group found by FindCostGroupIndex decides the answer, and its third argument is True
    ''' only for pipe lookups. When no group matches, including a deleted slot, the function returns
    ''' False. DBSourceName defaults to the literal "%ALL%" and is passed through unchanged.
    ''' </summary>
    Friend Function DoesCostForObjectExist(ByRef RefersToName As String, Optional ByRef DBSourceName As String = "%ALL%", Optional ByVal LocalObjType As objtypesEnum = objtypesEnum.objtypeBoth) As Boolean
        Dim idx As Integer
        ' In EXE_Mode any runtime error below moves on to the next statement. The result therefore
        ' stays False unless a later assignment succeeds. The same guard opens most routines in
        ' this class.
        If EXE_Mode Then On Error Resume Next
        DoesCostForObjectExist = False
        idx = FindCostGroupIndex(RefersToName, LocalObjType)
        If idx = 0 Then Exit Function
        If LocalObjType = objtypesEnum.objtypePipe Then
            DoesCostForObjectExist = mvarCostGroup(idx).DoesCostForObjectExist(RefersToName, DBSourceName, True)
        Else
            DoesCostForObjectExist = mvarCostGroup(idx).DoesCostForObjectExist(RefersToName, DBSourceName, False)
        End If
    End Function

    ''' <summary>
    ''' Walks only the flat item list, comparing each item's size table name and time table name to
    ''' TableName with a plain string equality. It returns True at the first hit and False when
    ''' nothing matches or there are no items.
    ''' </summary>
    Friend Function TableIsUsed(ByRef TableName As String) As Boolean
        'Checks to see if a specified scale table is used by any cost item
        Dim ItemIndex As Integer
        TableIsUsed = False
        ' Items in the flat list that belong to no group, such as DB type 4 records, are checked
        ' too.
        For ItemIndex = 1 To mvarNumberOfCostItems
            If mvarCostItem(ItemIndex).SizeScaleTable = TableName Then TableIsUsed = True : Exit Function
            If mvarCostItem(ItemIndex).TimeScaleTable = TableName Then TableIsUsed = True : Exit Function
        Next ItemIndex
    End Function

    ''' <summary>
    ''' Default two-argument property. A value comes back only when the table's stored type equals
    ''' TableType and that type is power or Cv. Any other type, a type mismatch or an out-of-range
    ''' index gives 0. For example, asking for table 3 with scaletableCv when table 3 is stored as
    ''' power returns 0, not the pump flag.
    ''' </summary>
    Default Friend Property GetScaleTableFlag(ByVal ScaleTableIndex As Integer, ByVal TableType As scaletableEnum) As Integer
        Get
            'Returns the formatting flag of the requested scale table
            If ScaleTableIndex <= 0 Or ScaleTableIndex > mvarNumberOfScaleTables Then
                GetScaleTableFlag = 0
            Else
                ' Power tables read the pump flag array and Cv tables read the valve flag array.
                ' Size and time tables have no flag here, so they fall to the final branch.
                If mvarScaleTableType(ScaleTableIndex) = TableType And TableType = scaletableEnum.scaletablePower Then
                    GetScaleTableFlag = mvarPumpPowerScaleTableDescrete(ScaleTableIndex)
                ElseIf mvarScaleTableType(ScaleTableIndex) = TableType And TableType = scaletableEnum.scaletableCv Then
                    GetScaleTableFlag = mvarValveCVScaleTableDescrete(ScaleTableIndex)
                Else
                    GetScaleTableFlag = 0
                End If
            End If
        End Get
        Set(ByVal Vals As Integer)
            'Sets the formatting flag of the requested scale table
            If ScaleTableIndex <= 0 Or ScaleTableIndex > mvarNumberOfScaleTables Then
                Exit Property
            Else
                If mvarScaleTableType(ScaleTableIndex) = TableType And TableType = scaletableEnum.scaletablePower Then
                    mvarPumpPowerScaleTableDescrete(ScaleTableIndex) = Vals
                ElseIf mvarScaleTableType(ScaleTableIndex) = TableType And TableType = scaletableEnum.scaletableCv Then
                    mvarValveCVScaleTableDescrete(ScaleTableIndex) = Vals
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turns each table-based knowledge-base cost item into a named cost-format scale table and
    ''' points the item's SizeScaleTable at it. The name is the first comma field of RefersToName,
    ''' then " - ", then the cost type name. For example, RefersToName "A,B,C" with a type name "X"
    ''' gives "A - X". Items that are not knowledge-base costs, or whose TableUsage is 0, are
    ''' skipped.
    ''' </summary>
    Friend Sub ConvertKBaseToScaleTables(ByRef CostDBFilename As String, ByRef FileNum As Integer)
        Dim idx As Integer
        Dim NewScaleTableName As String
        Dim TableType As scaletableEnum
        Dim TableFormat As tableUsageEnum
        Dim TableIndex As Integer
        Dim NewRawDataObj As RawDataSet
        Dim DescreteTableFlag(2) As Integer
        Dim temp As String
        If EXE_Mode Then On Error Resume Next

        For idx = 1 To mvarNumberOfCostItems
            With mvarCostItem(idx)
                ' ReadAllPipeMaterialCosts and ReadAllJctCosts set IsKBaseCost on DB type 4
                ' records. Only those records parsed as tables get a nonzero TableUsage there, so
                ' single-value items are passed over.
                If .IsKBaseCost And .TableUsage <> 0 Then
                    temp = GetFieldFromReference(1, .RefersToName, sepTypeEnum.SepTypeComma)
                    NewScaleTableName = temp & " - " & GetObjectiveCostTypeNameFromID(.CostID, False)
                    .SizeScaleTable = NewScaleTableName
                    ' Junction type 17 produces a power table; every other item, pipes included
                    ' (JctType 0), produces a size table.
                    If .JctType = 17 Then
                        TableType = scaletableEnum.scaletablePower
                    Else
                        TableType = scaletableEnum.scaletableSize
                    End If
                    TableFormat = tableUsageEnum.tableUsageCost
                    NewRawDataObj = .KBaseCost
                    ' Both flags start at 0 for converted tables. Index 0 of the flag array is
                    ' never read by AddUpdateScaleTable.
                    DescreteTableFlag(1) = 0
                    DescreteTableFlag(2) = 0
                    ' Because the lookup key is this library's file name plus the built name,
                    ' running the conversion again overwrites the same table instead of adding a
                    ' duplicate.
                    TableIndex = AddUpdateScaleTable(CostDBFilename, NewScaleTableName, TableType, TableFormat, NewRawDataObj, DescreteTableFlag)
                End If
            End With
        Next
        NewRawDataObj = Nothing
    End Sub
    ''' <summary>
    ''' Maps a multiplier kind from 1 to 10 to the key read from the library file or to a form
    ''' label. Kind 7 and any value outside 1 to 10 match no Case and return Nothing.
    ''' ReadDBGlobalMultipliers still asks for kind 7 and so looks up a Nothing key.
    ''' </summary>
    Friend Function GetGlobalMultiplierHeader(ByRef Index As Integer, Optional ByRef GetDisplayString As Boolean = False) As String
        ' False gives the key without spaces that ReadDBGlobalMultipliers passes to GetInputLine.
        ' True gives a spaced label in which the AddLoss kinds read "Fitting Loss".
        If Not GetDisplayString Then
            'used in kfiles
            Select Case Index
                Case 1
                    GetGlobalMultiplierHeader = "PipeMaterialMultiplier"
                Case 2
                    GetGlobalMultiplierHeader = "PipeInstallationMultiplier"
                Case 3
                    GetGlobalMultiplierHeader = "PipeMaintenanceMultiplier"
                Case 4
                    GetGlobalMultiplierHeader = "JctMaterialMultiplier"
                Case 5
                    GetGlobalMultiplierHeader = "JctInstallationMultiplier"
                Case 6
                    GetGlobalMultiplierHeader = "JctMaintenanceMultiplier"
                Case 8
                    GetGlobalMultiplierHeader = "AddLossMaterialMultiplier"
                Case 9
                    GetGlobalMultiplierHeader = "AddLossInstallationMultiplier"
                Case 10
                    GetGlobalMultiplierHeader = "AddLossMaintenanceMultiplier"
            End Select
        Else
            'used in forms
            Select Case Index
                Case 1
                    GetGlobalMultiplierHeader = "Pipe Material Multiplier"
                Case 2
                    GetGlobalMultiplierHeader = "Pipe Installation Multiplier"
                Case 3
                    GetGlobalMultiplierHeader = "Pipe Maintenance Multiplier"
                    'jct
                Case 4
                    GetGlobalMultiplierHeader = "Jct Material Multiplier"
                Case 5
                    GetGlobalMultiplierHeader = "Jct Installation Multiplier"
                Case 6
                    GetGlobalMultiplierHeader = "Jct Maintenance Multiplier"
                    'Add Loss
                Case 8
                    GetGlobalMultiplierHeader = "Fitting Loss Material Multiplier"
                Case 9
                    GetGlobalMultiplierHeader = "Fitting Loss Installation Multiplier"
                Case 10
                    GetGlobalMultiplierHeader = "Fitting Loss Maintenance Multiplier"
            End Select
        End If
    End Function
    ''' <summary>
    ''' Returns the slot of the table after writing every field. An existing table with the same
    ''' file name and table name is overwritten in place. Otherwise all seven arrays grow by one and
    ''' the new last slot is used. For example, with 4 tables a new name lands in slot 5 and the
    ''' count becomes 5. DescreteTableFlag must have an upper bound of at least 2, since elements 1
    ''' and 2 are read.
    ''' </summary>
    Friend Function AddUpdateScaleTable(ByRef TableDBFileName As String, ByRef TableName As String, ByRef TableType As scaletableEnum, _
            ByRef TableFormat As tableUsageEnum, ByRef NewRawDataObj As RawDataSet, ByRef DescreteTableFlag() As Integer) As Integer
        '********************************************************************************
        '* Purpose: Add (or update) a scale table
        '*
        '* Assumes: Default values have been verified in calling routine so no defaulting
        '*           in this function
        '*
        '* Inputs: *********************************************************************
        Dim ScaleTableIndex As Integer
        AddUpdateScaleTable = 0
        If EXE_Mode Then On Error Resume Next
        ' An empty TableDBFileName makes GetScaleTableIndex match on name alone. The first
        ' same-named table from any library is then updated and relabelled with the empty file
        ' name.
        ScaleTableIndex = GetScaleTableIndex(TableDBFileName, TableName)
        If ScaleTableIndex = 0 Then
            ' The count is raised before the ReDims so each array's upper bound equals the new
            ' count. Every parallel array must be grown here, or a later write to the new slot
            ' would fall outside it.
            mvarNumberOfScaleTables = mvarNumberOfScaleTables + 1
            ReDim Preserve mvarScaleTableDBFileName(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableName(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableType(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableFormat(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableData(mvarNumberOfScaleTables)
            ReDim Preserve mvarPumpPowerScaleTableDescrete(mvarNumberOfScaleTables)
            ReDim Preserve mvarValveCVScaleTableDescrete(mvarNumberOfScaleTables)
            ScaleTableIndex = mvarNumberOfScaleTables
        End If
        mvarScaleTableDBFileName(ScaleTableIndex) = TableDBFileName
        mvarScaleTableName(ScaleTableIndex) = TableName
        mvarScaleTableType(ScaleTableIndex) = TableType
        ' Tables stored through this routine never keep the None format. FillScaleTables still
        ' accepts None in case a slot holds it some other way.
        If TableFormat = tableUsageEnum.tableUsageNone Then TableFormat = tableUsageEnum.tableUsageMultiplier
        mvarScaleTableFormat(ScaleTableIndex) = TableFormat
        mvarScaleTableData(ScaleTableIndex) = NewRawDataObj
        mvarPumpPowerScaleTableDescrete(ScaleTableIndex) = DescreteTableFlag(1)
        mvarValveCVScaleTableDescrete(ScaleTableIndex) = DescreteTableFlag(2)
        AddUpdateScaleTable = ScaleTableIndex
    End Function

    ''' <summary>
    ''' Builds a "|"-separated list headed by "(None)" from tables whose type and format both match
    ''' exactly. For example, two matches "A" and "B" give "(None)|A|B", and no match gives
    ''' "(None)". Unlike FillScaleTables, tables with the None format are not included for another
    ''' format.
    ''' </summary>
    Friend Function ListTablesInCombo(ByRef TableType As scaletableEnum, ByRef TableFormat As tableUsageEnum) As String
        Dim container As String
        Dim delString As String
        Dim idx As Integer
        delString = "|"
        container = "(None)"
        For idx = 1 To mvarNumberOfScaleTables
            If mvarScaleTableType(idx) = TableType And mvarScaleTableFormat(idx) = TableFormat Then
                container = container & delString & mvarScaleTableName(idx)
            End If
        Next idx
        ListTablesInCombo = container
    End Function

    ''' <summary>
    ''' An index outside 1 to the group count returns Nothing. Callers such as LoadCostGrid and
    ''' LoadListView only pass indices from their own loops.
    ''' </summary>
    Friend ReadOnly Property CostGroup(ByVal Index As Integer) As CostGroup
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumberOfCostGroups Then
                CostGroup = mvarCostGroup(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads the flat item list, not a group's items. An out-of-range index returns Nothing.
    ''' </summary>
    Friend ReadOnly Property CostItem(ByVal Index As Integer) As CostItem
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumberOfCostItems Then
                CostItem = mvarCostItem(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property GetScaleTableType(ByVal ScaleTableIndex As Integer) As scaletableEnum
        Get
            ' Out-of-range indices return the enum's default value, which the caller cannot tell
            ' apart from a real member with that value.
            GetScaleTableType = Nothing
            If ScaleTableIndex > 0 And ScaleTableIndex <= mvarNumberOfScaleTables Then
                GetScaleTableType = mvarScaleTableType(ScaleTableIndex)
            End If
        End Get
    End Property

    Friend ReadOnly Property GetScaleTableFormat(ByVal ScaleTableIndex As Integer) As tableUsageEnum
        Get
            ' The same out-of-range rule as GetScaleTableType, here for tableUsageEnum.
            GetScaleTableFormat = Nothing
            If ScaleTableIndex > 0 And ScaleTableIndex <= mvarNumberOfScaleTables Then
                GetScaleTableFormat = mvarScaleTableFormat(ScaleTableIndex)
            End If
        End Get
    End Property

    Friend ReadOnly Property GetScaleTableName(ByVal ScaleTableIndex As Integer) As String
        Get
            ' Returns Nothing rather than an empty string for an index outside 1 to the table
            ' count.
            GetScaleTableName = Nothing
            If ScaleTableIndex > 0 And ScaleTableIndex <= mvarNumberOfScaleTables Then
                GetScaleTableName = mvarScaleTableName(ScaleTableIndex)
            End If
        End Get
    End Property

    Friend ReadOnly Property ScaleTableData(ByVal ScaleTableIndex As Integer) As RawDataSet
        Get
            ' Hands back the stored data set object for the table, or Nothing for an invalid
            ' index.
            ScaleTableData = Nothing
            If ScaleTableIndex > 0 And ScaleTableIndex <= mvarNumberOfScaleTables Then
                ScaleTableData = mvarScaleTableData(ScaleTableIndex)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Upper bound for CostGroup indices. Index 0 is not a valid group.
    ''' </summary>
    Friend ReadOnly Property NumberOfCostGroups() As Integer
        Get
            NumberOfCostGroups = mvarNumberOfCostGroups
        End Get
    End Property

    Friend ReadOnly Property NumberOfCostItems() As Integer
        Get
            NumberOfCostItems = mvarNumberOfCostItems
        End Get
    End Property

    Friend ReadOnly Property NumberOfScaleTables() As Integer
        Get
            NumberOfScaleTables = mvarNumberOfScaleTables
        End Get
    End Property


    ''' <summary>
    ''' Row layout of the cost grid that LoadCostGrid fills. Row 0 holds the "Cost #n" headings and
    ''' column 0 the row headings. grdRowMax equals the last row, so the grid needs grdRowMax + 1
    ''' rows, which is 14.
    ''' </summary>
    Private Enum grdRowEnum
        'column 0 contains the heading for that row, column 1+ contains actual values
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
        grdRowMax = grdRowTimeTable
    End Enum

    ''' <summary>
    ''' Writes one data point per grid row from row 1. X goes in column 1 and Y group n in column n
    ''' + 1. For example, 3 points with 2 Y groups fill rows 1 to 3 and columns 1 to 3. The grid is
    ''' not resized here, so the caller must supply enough rows and columns, and ScaleTableIndex is
    ''' not range-checked.
    ''' </summary>
    Friend Sub FillScaleTableGrid(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef ScaleTableIndex As Integer)
        Dim row As Integer 'data point
        Dim col As Integer 'y column
        Dim temp As Double 'holds y value
        If EXE_Mode Then On Error Resume Next

        For row = 1 To mvarScaleTableData(ScaleTableIndex).NumDataPoints
            LocalGrid.TextMatrix(row, 1) = CommonStrings.ToSTR(mvarScaleTableData(ScaleTableIndex).XValue(row))
            For col = 1 To mvarScaleTableData(ScaleTableIndex).NumYGroups
                temp = mvarScaleTableData(ScaleTableIndex).YValue(row, col)
                ' Y values not above the threshold returned by GetSpecialOutputFlags(0, True) show
                ' as an empty cell instead of a number.
                If temp > Common_Mod.GetSpecialOutputFlags(0, True) Then
                    LocalGrid.TextMatrix(row, col + 1) = CommonStrings.ToSTR(mvarScaleTableData(ScaleTableIndex).YValue(row, col))
                Else
                    LocalGrid.TextMatrix(row, col + 1) = ""
                End If
            Next col
        Next row
    End Sub

    ''' <summary>
    ''' Linear search in slot order, so the first match wins, and 0 is returned when nothing
    ''' matches. A Nothing or empty file name matches on table name alone. Otherwise both the file
    ''' name and the table name must be equal.
    ''' </summary>
    Friend Function GetScaleTableIndex(ByRef TableDBFileName As String, ByRef TableName As String) As Integer
        Dim ScaleTableIndex As Integer
        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(TableDBFileName) Then
            For ScaleTableIndex = 1 To mvarNumberOfScaleTables
                If mvarScaleTableName(ScaleTableIndex) = TableName Then
                    GetScaleTableIndex = ScaleTableIndex
                    Exit Function
                End If
            Next ScaleTableIndex
        Else
            For ScaleTableIndex = 1 To mvarNumberOfScaleTables
                If mvarScaleTableDBFileName(ScaleTableIndex) = TableDBFileName Then
                    If mvarScaleTableName(ScaleTableIndex) = TableName Then
                        GetScaleTableIndex = ScaleTableIndex
                        Exit Function
                    End If
                End If
            Next ScaleTableIndex
        End If
    End Function

    ''' <summary>
    ''' Returns the first library slot whose stored file name equals DBFilename, or 0.
    ''' ReadDBGlobalMultipliers can add the same file twice, and only the first copy is ever found
    ''' here.
    ''' </summary>
    Friend Function GetGlobalMultiplierIndex(ByRef DBFilename As String) As Integer
        Dim DBIndex As Integer
        If EXE_Mode Then On Error Resume Next
        For DBIndex = 1 To mvarNumGlobalMultiplierDBs
            If mvarGlobalMultiplierDBFileName(DBIndex) = DBFilename Then
                GetGlobalMultiplierIndex = DBIndex
                Exit Function
            End If
        Next DBIndex
    End Function

    ''' <summary>
    ''' Kind must be 1 to 10 and DBIndex 1 to the library count. Otherwise the result is 0, not the
    ''' 1.0 default that ReadDBGlobalMultipliers stores for kinds missing from the file.
    ''' </summary>
    Friend Function GetGlobalMultiplierValue(ByRef MultType As globalmultEnum, ByRef DBIndex As Integer) As Single
        GetGlobalMultiplierValue = Nothing
        If MultType > 0 And MultType <= 10 Then
            If DBIndex > 0 And DBIndex <= mvarNumGlobalMultiplierDBs Then
                GetGlobalMultiplierValue = mvarGlobalMultiplier(MultType, DBIndex)
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the grid columns from cost items. An empty name shows every group, the literal "NA"
    ''' shows none, and any other name shows only the group FindCostGroupIndex finds. In all cases
    ''' only groups whose RefersToType equals CostRefersToType add columns, one per item, numbered
    ''' across groups.
    ''' </summary>
    Friend Sub LoadCostGrid(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef CostRefersToType As Integer, ByRef CostRefersToName As String)
        'Loads costs for requested object or all costs for requested object type in grid specified
        Dim GroupIndex As Integer
        Dim ItemIndex As Integer
        Dim startGroupIndex As Integer
        Dim endGroupIndex As Integer
        Dim AddAll As Boolean
        Dim ColLocIndex As Integer
        Dim ObjectCostType As String
        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(CostRefersToName) Then
            startGroupIndex = 1
            endGroupIndex = mvarNumberOfCostGroups
            AddAll = True
        ElseIf CostRefersToName = "NA" Then
            startGroupIndex = 1
            endGroupIndex = 0
            AddAll = False
        Else
            startGroupIndex = FindCostGroupIndex(CostRefersToName)
            endGroupIndex = startGroupIndex
            ' An unknown name leaves endGroupIndex at 0. Moving the start to 1 avoids a pass over
            ' index 0 and gives an empty range instead.
            If startGroupIndex = 0 Then startGroupIndex = 1
            AddAll = False
        End If

        ' The grid is cut back to the heading column before the new columns are added. Rows are
        ' not set here.
        LocalGrid.Cols = 1
        ColLocIndex = 0
        For GroupIndex = startGroupIndex To endGroupIndex
            With CostGroup(GroupIndex)
                If .RefersToType = CostRefersToType Then
                    ' The grid is widened by the whole group's item count before any cell is
                    ' written, so every TextMatrix call below targets an existing column.
                    LocalGrid.Cols = LocalGrid.Cols + .NumberOfCostItems
                    For ItemIndex = 1 To .NumberOfCostItems
                        With .CostItem(ItemIndex)
                            ' Columns run on from those of the previous matching group. Its ColData
                            ' below records group and cost ID, for example "g3-id10010111" for
                            ' group 3.
                            ColLocIndex = ColLocIndex + 1
                            LocalGrid.TextMatrix(0, ColLocIndex) = "Cost #" & CommonStrings.ToSTR(ColLocIndex)
                            LocalGrid.TextMatrix(grdRowEnum.grdRowDescription, ColLocIndex) = .Name
                            ' Keeps the display name of the cost type, which RecurringCostItem
                            ' uses below to decide whether the time table row applies.
                            ObjectCostType = GetObjectiveCostTypeNameFromID(.CostID, True)
                            LocalGrid.TextMatrix(grdRowEnum.grdRowCostType, ColLocIndex) = ObjectCostType
                            '--------------Material Name-------------------
                            If Not CommonStrings.EmptyString(.MaterialName) Then
                                LocalGrid.TextMatrix(grdRowEnum.grdRowCostMaterial, ColLocIndex) = .MaterialName
                            Else
                                LocalGrid.TextMatrix(grdRowEnum.grdRowCostMaterial, ColLocIndex) = "NA"
                            End If
                            '--------------Material Size-------------------
                            If Not CommonStrings.EmptyString(.MaterialSize) Then
                                LocalGrid.TextMatrix(grdRowEnum.grdRowCostMaterialSize, ColLocIndex) = .MaterialSize
                            Else
                                LocalGrid.TextMatrix(grdRowEnum.grdRowCostMaterialSize, ColLocIndex) = "NA"
                            End If
                            '--------------Material Type-------------------
                            If Not CommonStrings.EmptyString(.MaterialType) Then
                                LocalGrid.TextMatrix(grdRowEnum.grdRowCostMaterialType, ColLocIndex) = .MaterialType
                            Else
                                LocalGrid.TextMatrix(grdRowEnum.grdRowCostMaterialType, ColLocIndex) = "NA"
                            End If
                            '--------------Cost Table Usage--------------
                            LocalGrid.TextMatrix(grdRowEnum.grdRowCostTableUsage, ColLocIndex) = GetTableUsageText(.TableUsage)
                            If Not CommonStrings.EmptyString(.DependentUnits) Then
                                LocalGrid.TextMatrix(grdRowEnum.grdRowPerUnits, ColLocIndex) = .DependentUnits
                            Else
                                LocalGrid.TextMatrix(grdRowEnum.grdRowPerUnits, ColLocIndex) = "NA"
                            End If
                            If Not CommonStrings.EmptyString(.Dependent2Units) Then
                                LocalGrid.TextMatrix(grdRowEnum.grdRowPerUnits2, ColLocIndex) = .Dependent2Units
                            Else
                                LocalGrid.TextMatrix(grdRowEnum.grdRowPerUnits2, ColLocIndex) = "NA"
                            End If

                            'cost and per
                            Select Case .TableUsage
                                ' None and Multiplier usage show the per text and the cost value,
                                ' with "NA" for the multiplier. Cost usage puts CostValue in the
                                ' multiplier row and "NA" in the cost row. It shows per text only
                                ' when the ID's cost-per is costperTimeperItem.
                                Case tableUsageEnum.tableUsageNone
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowPer, ColLocIndex) = GetCostPerTextFromID(.CostID)
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowMultiplier, ColLocIndex) = "NA"
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowCost, ColLocIndex) = CommonStrings.ToSTR(.CostValue)
                                Case tableUsageEnum.tableUsageMultiplier
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowPer, ColLocIndex) = GetCostPerTextFromID(.CostID)
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowMultiplier, ColLocIndex) = "NA"
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowCost, ColLocIndex) = CommonStrings.ToSTR(.CostValue)
                                Case tableUsageEnum.tableUsageCost
                                    If GetCostPerFromID(.CostID) = costperEnum.costperTimeperItem Then
                                        LocalGrid.TextMatrix(grdRowEnum.grdRowPer, ColLocIndex) = GetCostPerTextFromID(.CostID)
                                    Else
                                        LocalGrid.TextMatrix(grdRowEnum.grdRowPer, ColLocIndex) = "NA"
                                    End If
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowMultiplier, ColLocIndex) = CommonStrings.ToSTR(.CostValue)
                                    LocalGrid.TextMatrix(grdRowEnum.grdRowCost, ColLocIndex) = "NA"
                            End Select
                            '------------------Size Scale Table---------------------
                            If .TableUsage = tableUsageEnum.tableUsageNone Then
                                'sizing table not applicable
                                LocalGrid.TextMatrix(grdRowEnum.grdRowSizeTable, ColLocIndex) = "NA"
                            ElseIf CommonStrings.EmptyString(.SizeScaleTable) Then
                                ' This row is reached only when TableUsage is not None. An empty
                                ' SizeScaleTable shows "(None)"; otherwise the table name is
                                ' shown.
                                LocalGrid.TextMatrix(grdRowEnum.grdRowSizeTable, ColLocIndex) = "(None)"
                            Else
                                LocalGrid.TextMatrix(grdRowEnum.grdRowSizeTable, ColLocIndex) = .SizeScaleTable

                            End If
                            '-----------------------Time Scale Table------------------------
                            If RecurringCostItem(ObjectCostType) = False Then
                                'only applicable to recurring costs
                                LocalGrid.TextMatrix(grdRowEnum.grdRowTimeTable, ColLocIndex) = "NA"
                            ElseIf CommonStrings.EmptyString(.TimeScaleTable) Then
                                'no scale table has been set
                                LocalGrid.TextMatrix(grdRowEnum.grdRowTimeTable, ColLocIndex) = "(None)"
                            Else
                                ' This row is reached only for recurring cost types with a
                                ' non-empty TimeScaleTable. Other cost types show "NA" and an
                                ' empty name shows "(None)".
                                LocalGrid.TextMatrix(grdRowEnum.grdRowTimeTable, ColLocIndex) = .TimeScaleTable
                            End If
                            '----------------------Set Col Info--------------------------------------
                            LocalGrid.ColData(ColLocIndex) = "g" & CommonStrings.ToSTR(GroupIndex) & "-id" & CommonStrings.ToSTR(.CostID)
                            ' Every item column gets the same fixed width and alignment.
                            LocalGrid.ColWidth(ColLocIndex) = 160
                            LocalGrid.ColAlignment(ColLocIndex) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                            LocalGrid.FixedAlignment(ColLocIndex) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        End With
                        
                    Next ItemIndex
                End If
            End With
        Next GroupIndex
    End Sub

    ''' <summary>
    ''' With 0 it writes every group and its item IDs to the debug output. With another value it
    ''' writes only that group, and the value is not range-checked.
    ''' </summary>
    Friend Sub PrintCostGroupDebug(Optional ByRef LocalCostGroup As Integer = 0)
        'Used for debugging
        Dim group1 As Integer
        Dim group2 As Integer
        Dim group As Integer
        Dim item As Integer
        If LocalCostGroup = 0 Then
            group1 = 1
            group2 = mvarNumberOfCostGroups
        Else
            group1 = LocalCostGroup
            group2 = LocalCostGroup
        End If
        For group = group1 To group2
            With mvarCostGroup(group)
                Debug.Print("CG = " & CommonStrings.ToSTR(group) & "  RefName: " & mvarCostGroup(group).RefersToName)
                For item = 1 To .NumberOfCostItems
                    Debug.Print("    Item #" & CommonStrings.ToSTR(item) & " Item ID=" & .CostItem(item).CostID)
                Next item
            End With
        Next group
    End Sub

    ''' <summary>
    ''' Reads the section named by GetDBSectionHeader(14) into the scale table arrays. Each line
    ''' holds name, type code, format code, data set, pump flag and valve flag, in the order
    ''' PrintAllScaleTables writes them. A missing heading or a missing "Number" line ends the
    ''' routine with nothing read. Each table is stored under CostDBFilename through
    ''' AddUpdateScaleTable.
    ''' </summary>
    Friend Sub ReadAllScaleTables(ByRef CostDBFilename As String, ByRef FileNum As Integer, ByRef IsEncryptFile As Boolean, Optional ByRef DBIndex As Integer = 0)
        '*************************************************************************
        '* Purpose: Reads in the (optional) scale tables for a library into the
        '*          scale table arrays (they are read in before objects
        '*
        Dim ScaleTableName As String
        Dim TableType As scaletableEnum
        Dim TableFormat As tableUsageEnum

        Dim IOVal As Integer
        Dim position As Integer
        Dim iocode As Integer
        Dim NumScaleTables As Integer
        Dim idx As Integer
        Dim SepMethod As Integer
		Dim LineIn As String
        Dim RawDataValues As RawDataSet
        Dim DescreteTypes(2) As Integer
        If EXE_Mode Then On Error Resume Next
        position = 1
        SepMethod = 0 'comma sep

        'Look for the header
        FindHeading(FileNum, DatabaseObj(1).GetDBSectionHeader(14, False), iocode, False, IsEncryptFile)
        If iocode <> 0 Then
            'Heading was not found - skip this section
            Exit Sub
        End If
        ReadNumberOfItems(FileNum, "Number", NumScaleTables, iocode, IsEncryptFile)
        If iocode <> 0 Then
            'didn't find the number line
            Exit Sub
        End If

        For idx = 1 To NumScaleTables
			' Encrypted libraries return each record through GetEncryptLine. Plain files are read
			' with LineInput.
			If IsEncryptFile Then
				LineIn = GetEncryptLine(FileNum, 1, iocode)
			Else
				LineIn = LineInput(FileNum)
			End If
            ' The Get helpers advance position along the line. It must restart at 1 for each
            ' record, or parsing would begin where the previous line ended.
            position = 1

            'TableName, TableType,TableFormat, XData,YData descreteflag
            GetStringData(LineIn, position, SepMethod, ScaleTableName, iocode, True)
            'Make sure string data starts with fluid letter
            ScaleTableName = AddFluidComma(ScaleTableName, True)
            GetIntegerData(LineIn, position, SepMethod, IOVal, iocode)
            TableType = IOVal
            GetIntegerData(LineIn, position, SepMethod, IOVal, iocode)
            ' A format code of 0 is read as 1 before it is stored.
            If IOVal = 0 Then IOVal = 1
            TableFormat = IOVal
            RawDataValues = New RawDataSet
            ' The data set parser consumes its part of the line from the current position and
            ' moves position on, so the two flags are read from where the data ends.
            RawDataValues.ParseDataSetData(LineIn, position, True)
            GetIntegerData(LineIn, position, SepMethod, IOVal, iocode)
            ' The flags are optional. A line that ends after the data set gives a nonzero iocode,
            ' and the flag is stored as 0.
            If iocode = 0 Then
                DescreteTypes(1) = IOVal
            Else
                DescreteTypes(1) = 0
            End If
            GetIntegerData(LineIn, position, SepMethod, IOVal, iocode)
            If iocode = 0 Then
                DescreteTypes(2) = IOVal
            Else
                DescreteTypes(2) = 0
            End If
            ' IOVal is reused to hold the returned slot. An existing table with the same file name
            ' and table name is replaced.
            IOVal = AddUpdateScaleTable(CostDBFilename, ScaleTableName, TableType, TableFormat, RawDataValues, DescreteTypes)
            RawDataValues = Nothing
        Next idx
        'Save completed in home DB
        If (DBIndex > 0) Then
            ' When a DBIndex is passed, field 14 of that database object is marked connected,
            ' using the InitTempFields, SetTempField, TransferTempFields sequence. A field already
            ' connected is left alone, and the default DBIndex of 0 skips this step.
            With DatabaseObj(DBIndex)
                If Not .IsDBFieldConnected(14) Then
                    .InitTempFields()
                    .SetTempField(14, DatabaseObject.dbFieldStatusEnum.dbFieldConnected)
                    .TransferTempFields()
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Deletes the group's items one at a time through RemoveCost with RemoveGroup False. The
    ''' emptied group stays in its slot, so the indices of later groups do not shift. Invalid
    ''' indices and Nothing slots return at once.
    ''' </summary>
    Friend Sub RemoveAllCostItemsFromGroup(ByRef GroupIndex As Integer)
        'Used to remove all costs from a group
        Dim ItemIndex As Integer
        If EXE_Mode Then On Error Resume Next
        If GroupIndex <= 0 Or GroupIndex > mvarNumberOfCostGroups Then Exit Sub
        If mvarCostGroup(GroupIndex) Is Nothing Then Exit Sub
        With mvarCostGroup(GroupIndex)
            ' The walk runs from last to first because each RemoveCost shrinks the group's item
            ' list. A forward walk would skip every second item.
            For ItemIndex = .NumberOfCostItems To 1 Step -1
                RemoveCost(GroupIndex, .CostItem(ItemIndex).CostID, False)
            Next ItemIndex
        End With
    End Sub

    ''' <summary>
    ''' Builds the list of 12 cost IDs: 3 pipe, 4 junction and 5 additional-loss. Each ID is
    ''' 10000000 plus a category base plus an offset. For example, 10000000 + 10000 + 100 + 11 =
    ''' 10010111, and 10000000 + 20000 + 500 + 1 = 10020501.
    ''' </summary>
    Private Sub SetupAvailableCosts()
        'Sets up a list of available costs depending on the type of flow problem
        Dim tempBase As Integer
        Dim tempControlBase As Integer
        Dim tempCost As Integer
        If EXE_Mode Then On Error Resume Next
        NumAvailableCosts = 0
        ' This resets the list. The first AddAvailableCost call then sets the upper bound to 1 and
        ' writes slot 1.
        ReDim AvailableCosts(1)
        tempControlBase = 10000000
        'First do pipe costs
        tempBase = 10000
        ' By DoesCostApplyTo's digit rule, IDs ending in 11, such as 10010111, apply to both
        ' junctions and pipes. IDs ending in 01, such as 10010301, apply to pipes only.
        tempCost = tempControlBase + tempBase + 100 + 11
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 300 + 1
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 400 + 1
        AddAvailableCost(tempCost)

        'Next do jct costs
        tempBase = 20000
        tempCost = tempControlBase + tempBase + 100 + 11
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 300 + 1
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 500 + 1
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 400 + 1
        AddAvailableCost(tempCost)

        'Do Addtional Pipe loss Costs
        tempBase = 30000
        ' The additional-loss IDs are 10030111, 10030211, 10030301, 10030901 and 10030801, added
        ' in that order.
        tempCost = tempControlBase + tempBase + 100 + 11
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 200 + 11
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 300 + 1
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 900 + 1
        AddAvailableCost(tempCost)
        tempCost = tempControlBase + tempBase + 800 + 1
        AddAvailableCost(tempCost)
    End Sub

    ''' <summary>
    ''' Zeroes the group, item and multiplier counts and fills the available cost list. The scale
    ''' table count starts at 0 only because Integer fields default to 0.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mvarNumberOfCostGroups = 0
        mvarNumberOfCostItems = 0
        mvarNumGlobalMultiplierDBs = 0
        SetupAvailableCosts()
    End Sub
    ''' <summary>
    ''' The constructor runs the initializer so the available cost list exists before any other
    ''' member is used.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Drops references from the last slot to the first, then releases the group, item and scale
    ''' table arrays. It runs from Finalize, so it happens at garbage collection time rather than
    ''' when the last reference is dropped.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Dim index As Integer

        If EXE_Mode Then On Error Resume Next
        For index = mvarNumberOfCostGroups To 1 Step -1
            mvarCostGroup(index) = Nothing
        Next index
        mvarCostGroup = Nothing

        For index = mvarNumberOfCostItems To 1 Step -1
            mvarCostItem(index) = Nothing
        Next index
        mvarCostItem = Nothing

        For index = mvarNumberOfScaleTables To 1 Step -1
            mvarScaleTableData(index) = Nothing
        Next index
        mvarScaleTableDBFileName = Nothing
        mvarScaleTableName = Nothing
        mvarScaleTableType = Nothing
        mvarScaleTableFormat = Nothing
    End Sub
    ''' <summary>
    ''' Finalize runs on the garbage collector's schedule, so the cleanup above cannot be relied on
    ''' to run at a set time.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Treats the index that the group reports for CostID as a position in the flat list. Later
    ''' flat entries move down one, the last slot is cleared and the count falls by one. For
    ''' example, with 5 items and a reported index of 2, items 3 to 5 move to slots 2 to 4 and the
    ''' count becomes 4. The group then drops the item, and the group is removed only if it is empty
    ''' and RemoveGroup is True.
    ''' </summary>
    Friend Sub RemoveCost(ByRef GroupIndex As Integer, ByRef CostID As Integer, ByRef RemoveGroup As Boolean)
        'Removes the specified cost from the group at the specified index
        'Also removes the cost item array entry and compensates the group indexed costitems on the fly
        'Optionally will remove the entire group if set to true
        Dim GroupItemIndex As Integer
        Dim idx As Integer

        If EXE_Mode Then On Error Resume Next
        If GroupIndex > 0 And GroupIndex <= mvarNumberOfCostGroups Then
            GroupItemIndex = mvarCostGroup(GroupIndex).GetCostItemIndexFromGroup(CostID)
            ' An index outside the flat list leaves that list untouched, but the group still
            ' removes the item below.
            If GroupItemIndex > 0 And GroupItemIndex <= mvarNumberOfCostItems Then
                For idx = GroupItemIndex To mvarNumberOfCostItems - 1
                    mvarCostItem(idx) = mvarCostItem(idx + 1)
                Next idx
                mvarCostItem(mvarNumberOfCostItems) = Nothing
                mvarNumberOfCostItems = mvarNumberOfCostItems - 1
                ' When the last item goes, the array keeps its previous size with the slot set to
                ' Nothing, because ReDim to 0 is skipped.
                If mvarNumberOfCostItems > 0 Then
                    ReDim Preserve mvarCostItem(mvarNumberOfCostItems)
                End If
            End If
            mvarCostGroup(GroupIndex).RemoveCostItem(CostID)
            If mvarCostGroup(GroupIndex).NumberOfCostItems = 0 And RemoveGroup = True Then
                ' Later groups move down one to close the gap, so every group index above
                ' GroupIndex falls by one.
                For idx = GroupIndex To mvarNumberOfCostGroups - 1
                    mvarCostGroup(idx) = mvarCostGroup(idx + 1)
                Next idx
                mvarCostGroup(mvarNumberOfCostGroups) = Nothing
                mvarNumberOfCostGroups = mvarNumberOfCostGroups - 1
                If mvarNumberOfCostGroups > 0 Then
                    ReDim Preserve mvarCostGroup(mvarNumberOfCostGroups)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a pipe cost. An existing group with the same reference name simply takes the item. A
    ''' new group is inserted in order of material index, then size index, then type index, as
    ''' looked up in MaterialsObj. The function returns -2 when a name field is unknown and does not
    ''' start with "ALL", -1 when the insertion finds a group with identical indices, and otherwise
    ''' the result of the group's AddCostItem.
    ''' </summary>
    Friend Function AddPipeMaterialCost(ByRef MaterialsObj() As PipeMaterial, ByRef NumMatsInObj As Integer _
            , ByRef NewCostFileName As String _
            , ByRef NewRefersToType As Integer _
            , ByRef NewRefersToName As String _
            , ByRef NewName As String _
            , ByRef NewCostID As Integer _
            , ByRef NewMaterial As String _
            , ByRef NewMaterialSize As String _
            , ByRef NewMaterialType As String _
            , ByRef NewIndependentUnits As String _
            , ByRef NewDependentUnits As String _
            , ByRef NewDependent2Units As String _
            , ByRef NewTableUsage As Integer _
            , ByRef NewCostValue As Single _
            , ByRef NewSizeTable As String _
            , ByRef NewTimeTable As String _
            ) As Integer
        'Adds a new Pipe Material Cost to the collection
        If EXE_Mode Then On Error Resume Next
        Dim itemidx As Integer
        Dim grpidx As Integer
        Dim item As Integer
        Dim matIndex As Integer
        Dim newIdx1 As Integer
        Dim newIdx2 As Integer
        Dim newIdx3 As Integer
        Dim CommonIdx1 As Integer
        Dim CommonIdx2 As Integer
        Dim CommonIdx3 As Integer
        Dim idxtemp As Integer
        Dim idxtemp3 As Integer
        Dim gt As String
        Dim forceloop As Boolean
        Dim TstRowtag As Integer
        Dim Temp As String

        AddPipeMaterialCost = 0
        grpidx = FindCostGroupIndex(NewRefersToName)
        newIdx1 = 0
        newIdx2 = 0
        newIdx3 = 0
        If grpidx = 0 Then
            'The RefersTo Group is not present, so adding is an easy task
            'Need to figure out the correct index for it
            gt = GetFieldFromReference(1, NewRefersToName, sepTypeEnum.SepTypeComma)
            newIdx1 = GetMatIndex(MaterialsObj, NumMatsInObj, gt)
            If newIdx1 = 0 Then
                ' An unknown material is accepted only if its first three characters, upper-cased,
                ' are "ALL". Otherwise the function returns -2 before any array changes.
                If CommonStrings.ToUpperAFT(gt.Substring(0, 3)) <> "ALL" Then
                    AddPipeMaterialCost = -2
                    Exit Function
                End If
            End If
            ' Size is checked only when the material is known, and type only when the size is
            ' known. A material of "ALL..." therefore leaves newIdx2 and newIdx3 at 0 and skips
            ' both checks.
            If newIdx1 > 0 Then
                gt = GetFieldFromReference(2, NewRefersToName, sepTypeEnum.SepTypeComma)
                newIdx2 = MaterialsObj(newIdx1).GetSizeIndex(gt)
                If newIdx2 = 0 Then
                    If CommonStrings.ToUpperAFT(gt.Substring(0, 3)) <> "ALL" Then
                        AddPipeMaterialCost = -2
                        Exit Function
                    End If
                End If
            End If
            If newIdx2 > 0 Then
                gt = GetFieldFromReference(3, NewRefersToName, sepTypeEnum.SepTypeComma)
                newIdx3 = MaterialsObj(newIdx1).PipeSize(newIdx2).GetTypeIndex(gt)
                If newIdx3 = 0 Then
                    If CommonStrings.ToUpperAFT(gt.Substring(0, 3)) <> "ALL" Then
                        AddPipeMaterialCost = -2
                        Exit Function
                    End If
                End If
            End If
            ' The group array grows before the search so the shift below has a free top slot. The
            ' duplicate exit shrinks it back.
            mvarNumberOfCostGroups = mvarNumberOfCostGroups + 1
            ReDim Preserve mvarCostGroup(mvarNumberOfCostGroups)
            If mvarNumberOfCostGroups = 1 Then
                'Is the first group, so add it to the first slot
                mvarCostGroup(mvarNumberOfCostGroups) = New CostGroup
                grpidx = mvarNumberOfCostGroups
            Else
                'have to look for the proper slot

                item = 1
                gt = GetFieldFromReference(item, NewRefersToName, sepTypeEnum.SepTypeComma)
                newIdx1 = GetMatIndex(MaterialsObj, NumMatsInObj, gt)
                matIndex = newIdx1
                ' A material not in MaterialsObj, which passed only as an "ALL" name, takes the
                ' last slot with no comparison.
                If newIdx1 = 0 Then
                    'The material is not defined in the material obj so it is inserted last
                    grpidx = mvarNumberOfCostGroups
                Else
                    'Perform an insert sort
                    grpidx = 1
                    
                    ' Walks existing groups from the last to the first. For example, with groups
                    ' whose material indices are 1 and 3 and a new index of 2: group 2 has 3,
                    ' which is larger, so grpidx becomes 2 and the walk goes on. Group 1 has 1,
                    ' which is smaller, so grpidx stays 2. The old group 2 moves to slot 3, giving
                    ' the order 1, 2, 3.
                    For idxtemp = mvarNumberOfCostGroups - 1 To 1 Step -1
                        forceloop = False
                        Do
                            gt = GetFieldFromReference(item, mvarCostGroup(idxtemp).RefersToName, sepTypeEnum.SepTypeComma)
                            ' Level 2 compares sizes only when the examined group's material
                            ' equals CommonIdx1, and level 3 compares types only when its size
                            ' equals CommonIdx2. A mismatch gives -1, which any new index of 0 or
                            ' more exceeds, so the new group goes right after that group.
                            If item = 1 Then
                                CommonIdx1 = GetMatIndex(MaterialsObj, NumMatsInObj, gt)
                                idxtemp3 = CommonIdx1
                            ElseIf item = 2 Then
                                Temp = GetFieldFromReference(item - 1, mvarCostGroup(idxtemp).RefersToName, sepTypeEnum.SepTypeComma)
                                If GetMatIndex(MaterialsObj, NumMatsInObj, Temp) <> CommonIdx1 Then
                                    idxtemp3 = -1
                                Else
                                    CommonIdx2 = MaterialsObj(CommonIdx1).GetSizeIndex(gt)
                                    idxtemp3 = CommonIdx2
                                End If
                            ElseIf item = 3 Then
                                Temp = GetFieldFromReference(item - 1, mvarCostGroup(idxtemp).RefersToName, sepTypeEnum.SepTypeComma)
                                If MaterialsObj(CommonIdx1).GetSizeIndex(Temp) <> CommonIdx2 Then
                                    idxtemp3 = -1
                                Else
                                    CommonIdx3 = MaterialsObj(CommonIdx1).PipeSize(CommonIdx2).GetTypeIndex(gt)
                                    idxtemp3 = CommonIdx3
                                End If
                            End If
                            ' Equal non-zero indices move the comparison to the next level against
                            ' the same group. item is not reset when the walk moves to the
                            ' previous group, so earlier groups are compared at the level already
                            ' reached.
                            If matIndex = idxtemp3 And matIndex > 0 Then
                                'The compare values are the same so need to increment to the next level of compare
                                If item = 1 Then
                                    item = item + 1
                                    matIndex = newIdx2
                                ElseIf item = 2 Then
                                    item = item + 1
                                    matIndex = newIdx3
                                Else
                                    ' All three levels equal means a group for this material, size
                                    ' and type already exists. The grown slot is removed and -1 is
                                    ' returned without adding an item.
                                    mvarNumberOfCostGroups = mvarNumberOfCostGroups - 1
                                    ReDim Preserve mvarCostGroup(mvarNumberOfCostGroups)
                                    AddPipeMaterialCost = -1
                                    Exit Function
                                End If
                            Else
                                ' A larger new index places the group just below the one being
                                ' examined, and the search ends.
                                If matIndex > idxtemp3 Then
                                    'The new index goes below the group index that is currently being examined
                                    grpidx = idxtemp + 1
                                    GoTo EndForLoops
                                ElseIf matIndex = 0 Then
                                    'The new index goes above the group index that is currently being examined
                                    grpidx = idxtemp
                                    ' A new index of 0 at this level, which comes from an "ALL"
                                    ' field, places the group above the one being examined.
                                    GoTo EndForLoops
                                End If
                                'The matindex is less than the current group, so keep looking
                                forceloop = True
                                ' A smaller new index records this slot as the candidate. If no
                                ' smaller group is found before the top, the new group lands here,
                                ' and after a full walk that is slot 1.
                                grpidx = idxtemp
                            End If
                            'this loop only repeats if the item being added matches the consideration group
                            '   so it will eventually have to terminate either by running out of items, or
                            '   reaching a value that is less than the one being considered
                        Loop Until forceloop = True
                    Next idxtemp
' The label is reached by a jump from either placement or by running through the whole walk. In
' each case grpidx holds the target slot.
EndForLoops:
                End If
                ' Shift all the elements up one to make room for the new one
                
                For TstRowtag = mvarNumberOfCostGroups - 1 To grpidx Step -1
                    ' Groups move up from the top down, so each one is copied before its slot is
                    ' overwritten. The top slot is the one just added by ReDim.
                    mvarCostGroup(TstRowtag + 1) = mvarCostGroup(TstRowtag)
                Next TstRowtag
                'Load the New data at the found group
                mvarCostGroup(grpidx) = Nothing
                ' The old reference at grpidx was already copied up one slot, so only the slot
                ' gets the new group.
                mvarCostGroup(grpidx) = New CostGroup
            End If
        Else
            itemidx = mvarCostGroup(grpidx).GetGroupCostItemIndex(NewCostID)
        End If
        ' The item is always appended to the end of the flat list, whatever slot its group took.
        ' Its Index is that flat position and its GroupIndex is the group's slot at this moment.
        mvarNumberOfCostItems = mvarNumberOfCostItems + 1
        ReDim Preserve mvarCostItem(mvarNumberOfCostItems)
        mvarCostItem(mvarNumberOfCostItems) = New CostItem
        With mvarCostItem(mvarNumberOfCostItems)

            .Index = mvarNumberOfCostItems
            .GroupIndex = grpidx

            .CostFileName = NewCostFileName
            ' The description comes from the connected library that matches the file name, and the
            ' database index is looked up from that description.
            .CostDBDesc = GetConnectedDBDesc(.CostFileName)
            .CostDBIndex = GetDBIndex(.CostDBDesc)

            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            .JctType = 0
            .Name = NewName
            .CostID = NewCostID
            .CostType = GetObjectiveCostTypeFromID(NewCostID)
            .CostPer = GetCostPerFromID(NewCostID)
            ' The junction and pipe flags come from the last two digits of the cost ID through
            ' DoesCostApplyTo.
            .UsedByJct = DoesCostApplyTo(NewCostID, 1)
            .UsedByPipe = DoesCostApplyTo(NewCostID, 2)
            .IndependentUnits = NewIndependentUnits
            .DependentUnits = NewDependentUnits
            .CostValue = NewCostValue
            .MaterialName = NewMaterial
            .MaterialSize = NewMaterialSize
            .MaterialType = NewMaterialType
            .TableUsage = NewTableUsage
            .Dependent2Units = NewDependent2Units

            .SizeScaleTable = NewSizeTable
            .TimeScaleTable = NewTimeTable
        End With

        ' Each add overwrites the group's file name, reference name and type with this item's
        ' values, so the group reflects the last item added.
        With mvarCostGroup(grpidx)
            .CostFileName = NewCostFileName
            .CostDBDesc = GetConnectedDBDesc(.CostFileName)

            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            .JctType = 0

            'Return the global index of the added item
            AddPipeMaterialCost = .AddCostItem(mvarCostItem(mvarNumberOfCostItems))
        End With
    End Function
    ''' <summary>
    ''' Grows the list by one slot and stores the ID there. Duplicates are not checked.
    ''' </summary>
    Private Sub AddAvailableCost(ByRef CostType As Integer)
        'Adds a cost type to the list of available costs
        If EXE_Mode Then On Error Resume Next
        NumAvailableCosts = NumAvailableCosts + 1
        ReDim Preserve AvailableCosts(NumAvailableCosts)
        AvailableCosts(NumAvailableCosts) = CostType
    End Sub
    ''' <summary>
    ''' Returns the first group, in slot order, whose RefersToName equals the given name exactly,
    ''' skipping Nothing slots, or 0 if none matches. For pipe lookups whose upper-cased type field
    ''' contains STD or XS, a group also matches if its material and size are equal after
    ''' upper-casing and MSTMatch accepts the two type fields.
    ''' </summary>
    Friend Function FindCostGroupIndex(ByRef CostRefersToName As String, Optional ByVal LocalObjType As objtypesEnum = objtypesEnum.objtypeBoth) As Integer
        Dim idx As Integer
        Dim PipeMat As String
        Dim PipeSize As String
        Dim PipeMatType As String
        Dim RedoPipeMat As String
        Dim PipeMatch2 As Boolean
        If EXE_Mode Then On Error Resume Next

        PipeMatch2 = False
        If LocalObjType = objtypesEnum.objtypePipe Then
            PipeMat = ToUpperAFT(GetFieldFromReference(1, CostRefersToName, sepTypeEnum.SepTypeComma))
            PipeSize = ToUpperAFT(GetFieldFromReference(2, CostRefersToName, sepTypeEnum.SepTypeComma))
            PipeMatType = ToUpperAFT(GetFieldFromReference(3, CostRefersToName, sepTypeEnum.SepTypeComma))
            ' Any type text containing STD or XS turns on the looser match. XXS also contains XS,
            ' so it qualifies through either test.
            If PipeMatType.IndexOf("STD") >= 0 Then PipeMatch2 = True
            If PipeMatType.IndexOf("XS") >= 0 Then PipeMatch2 = True
            If PipeMatType.IndexOf("XXS") >= 0 Then PipeMatch2 = True
        End If

        For idx = 1 To mvarNumberOfCostGroups
            If mvarCostGroup(idx) Is Nothing Then
                ' do nothing as the cost group index has been deleted (has no cost items)
            Else
                ' The exact test compares the raw strings, while the fallback compares upper-cased
                ' fields. An exact match in an earlier slot therefore wins over a looser match in
                ' any slot.
                If mvarCostGroup(idx).RefersToName = CostRefersToName Then
                    FindCostGroupIndex = idx
                    Exit Function
                ElseIf LocalObjType = objtypesEnum.objtypePipe And PipeMatch2 Then
                    RedoPipeMat = GetFieldFromReference(1, mvarCostGroup(idx).RefersToName, sepTypeEnum.SepTypeComma)
                    If ToUpperAFT(RedoPipeMat) = PipeMat Then
                        RedoPipeMat = GetFieldFromReference(2, mvarCostGroup(idx).RefersToName, sepTypeEnum.SepTypeComma)
                        If ToUpperAFT(RedoPipeMat) = PipeSize Then
                            ' the pipe material type is the 3rd item stored during the save-to-name process
                            RedoPipeMat = GetFieldFromReference(3, mvarCostGroup(idx).RefersToName, sepTypeEnum.SepTypeComma)
                            RedoPipeMat = ToUpperAFT(RedoPipeMat)
                            If MSTMatch(PipeMatType, RedoPipeMat) Then
                                FindCostGroupIndex = idx
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
        Next idx
        FindCostGroupIndex = 0
    End Function 'FindCostGroupIndex

    ''' <summary>
    ''' Rebuilds the list view's columns and rows. An empty name lists every group whose
    ''' RefersToType matches. For pipes (type 2) it adds Material, Size and Mat Type columns, and
    ''' for junctions (type 1) Jct Type and Jct Name. Name, Cost Type, Value and Per always follow.
    ''' A given name lists one group with only the common columns, and an unknown name lists
    ''' nothing. Each row's Tag holds the item's CostID as text.
    ''' </summary>
    Friend Sub LoadListView(ByRef LocalListView As System.Windows.Forms.ListView, ByRef CostRefersToType As Integer, ByRef CostRefersToName As String)
        'Loads object into the listview
        Dim GroupIndex As Integer
        Dim ItemIndex As Integer
        Dim startGroupIndex As Integer
        Dim endGroupIndex As Integer
        Dim AddAll As Boolean
        Dim temp As String
        If EXE_Mode Then On Error Resume Next
        LocalListView.Items.Clear()
        If String.IsNullOrEmpty(CostRefersToName) Then
            startGroupIndex = 1
            endGroupIndex = mvarNumberOfCostGroups
            AddAll = True
        Else
            startGroupIndex = FindCostGroupIndex(CostRefersToName)
            endGroupIndex = startGroupIndex
            ' When the name is not found, endGroupIndex stays 0, so the range 1 to 0 adds no rows.
            If startGroupIndex = 0 Then startGroupIndex = 1
            AddAll = False
        End If
        Dim thisItem As System.Windows.Forms.ListViewItem
        With LocalListView.Columns
            .Clear()
            If AddAll = True And CostRefersToType = 2 Then
                ' Columns are added with a key equal to their text. That lets the rows below find
                ' a column's position with Columns("Size").Index instead of a fixed number.
                .Add("Material", "Material")
                .Add("Size", "Size")
                .Add("Mat Type", "Mat Type")
            ElseIf AddAll = True And CostRefersToType = 1 Then
                .Add("Jct Type", "Jct Type")
                .Add("Jct Name", "Jct Name")
            End If

            .Add("Name", "Name")
            .Add("Cost Type", "Cost Type")
            .Add("Value", "Value")
            .Add("Per", "Per")
        End With
        For GroupIndex = startGroupIndex To endGroupIndex
            With CostGroup(GroupIndex)
                If .RefersToType = CostRefersToType Then
                    For ItemIndex = 1 To .NumberOfCostItems
                        If AddAll = True And CostRefersToType = 2 Then
                            temp = GetFieldFromReference(1, .RefersToName, sepTypeEnum.SepTypeComma)
                            ' In the all-pipes view the row's own text is the material, the first
                            ' comma field of the group's reference name.
                            thisItem = LocalListView.Items.Add(temp)
                            ' Sub-items are padded to the column count before any is set by index.
                            ' Otherwise assigning a later column would fall outside the sub-item
                            ' list.
                            PadSubItems(thisItem, LocalListView.Columns.Count)

                            thisItem.SubItems(LocalListView.Columns("Size").Index).Text = GetFieldFromReference(2, .RefersToName, sepTypeEnum.SepTypeComma)
                            thisItem.SubItems(LocalListView.Columns("Mat Type").Index).Text = GetFieldFromReference(3, .RefersToName, sepTypeEnum.SepTypeComma)
                            thisItem.SubItems(LocalListView.Columns("Name").Index).Text = .CostItem(ItemIndex).Name
                        ElseIf AddAll = True And CostRefersToType = 1 Then
                            temp = GetFieldFromReference(1, .RefersToName, sepTypeEnum.SepTypeComma)
                            thisItem = LocalListView.Items.Add(temp)
                            PadSubItems(thisItem, LocalListView.Columns.Count)
                            ' In the all-junctions view the row text is the first reference field
                            ' and Jct Name is the second.
                            thisItem.SubItems(LocalListView.Columns("Jct Name").Index).Text = GetFieldFromReference(2, .RefersToName, sepTypeEnum.SepTypeComma)
                            thisItem.SubItems(LocalListView.Columns("Name").Index).Text = .CostItem(ItemIndex).Name
                        Else
                            thisItem = LocalListView.Items.Add(.CostItem(ItemIndex).Name)
                            PadSubItems(thisItem, LocalListView.Columns.Count)
                        End If
                        temp = CommonStrings.ToSTR(.CostItem(ItemIndex).CostValue)
                        thisItem.SubItems(LocalListView.Columns("Cost Type").Index).Text = GetObjectiveCostTypeNameFromID(.CostItem(ItemIndex).CostID, False)
                        thisItem.SubItems(LocalListView.Columns("Value").Index).Text = temp
                        ' The Per column shows the item's dependent units, not the per text that
                        ' LoadCostGrid uses.
                        thisItem.SubItems(LocalListView.Columns("Per").Index).Text = .CostItem(ItemIndex).DependentUnits

                        thisItem.Tag = CommonStrings.ToSTR(.CostItem(ItemIndex).CostID)
                    Next ItemIndex
                End If
            End With 'CostGroup(GroupIndex)
        Next GroupIndex
    End Sub

    ''' <summary>
    ''' A ListViewItem's own text counts as its first sub-item. With the seven columns of the
    ''' all-pipes view, this adds six empty sub-items.
    ''' </summary>
    Private Sub PadSubItems(ByVal LocalItem As System.Windows.Forms.ListViewItem, ByVal NumColumns As Integer)
        Do While LocalItem.SubItems.Count < NumColumns
            LocalItem.SubItems.Add("")
        Loop
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first material whose Name equals MatName, or 0 if none
    ''' matches. The result is typed Object, and callers compare it with Integer indices.
    ''' </summary>
    Private Function GetMatIndex(ByRef MaterailsObj() As PipeMaterial, ByRef NumMatsInObj As Integer, ByRef MatName As String) As Object
        'Locate material index for comparison only - not used to store material index
        Dim matIndex As Integer
        If EXE_Mode Then On Error Resume Next
        GetMatIndex = 0
        For matIndex = 1 To NumMatsInObj
            If MatName = MaterailsObj(matIndex).Name Then GetMatIndex = matIndex : Exit For
        Next
    End Function

    ''' <summary>
    ''' Writes four sections in turn, one per RefersToType: 1, 2, 5 and 8 under section headers 11,
    ''' 12, 13 and 15, the same headers the Read routines look for. Each section is a blank line,
    ''' the header, "Number= " with the total items, then each group's items. A section with no
    ''' items is left out. Only items held by groups are written.
    ''' </summary>
    Friend Sub PrintAllCosts(ByRef FileNum As Integer)
        'Prints all costs that have been entered to the selected file
        Dim GroupIndex As Integer
        Dim idx As Integer
        If EXE_Mode Then On Error Resume Next
        Dim conItems As Integer
        conItems = 0
        ' Counting runs first because the Number line comes before the records. For example, two
        ' type 1 groups with 3 and 1 items write "Number= 4".
        For idx = 1 To mvarNumberOfCostGroups
            If mvarCostGroup(idx).RefersToType = 1 Then
                conItems += mvarCostGroup(idx).NumberOfCostItems
            End If
        Next idx
        If conItems > 0 Then
            PrintLine(FileNum, "")
            PrintLine(FileNum, DatabaseObj(1).GetDBSectionHeader(11, False))
            PrintLine(FileNum, "Number= " & CommonStrings.ToSTR(conItems))
            For GroupIndex = 1 To mvarNumberOfCostGroups
                If mvarCostGroup(GroupIndex).RefersToType = 1 Then
                    mvarCostGroup(GroupIndex).PrintGroupCostItems(FileNum)
                End If
            Next GroupIndex
        End If

        conItems = 0
        For idx = 1 To mvarNumberOfCostGroups
            If mvarCostGroup(idx).RefersToType = 2 Then
                conItems += mvarCostGroup(idx).NumberOfCostItems
            End If
        Next idx
        If conItems > 0 Then
            PrintLine(FileNum, "")
            PrintLine(FileNum, DatabaseObj(1).GetDBSectionHeader(12, False))
            PrintLine(FileNum, "Number= " & CommonStrings.ToSTR(conItems))
            For GroupIndex = 1 To mvarNumberOfCostGroups
                If mvarCostGroup(GroupIndex).RefersToType = 2 Then
                    mvarCostGroup(GroupIndex).PrintGroupCostItems(FileNum)
                End If
            Next GroupIndex
        End If

        conItems = 0
        For idx = 1 To mvarNumberOfCostGroups
            If mvarCostGroup(idx).RefersToType = 5 Then
                conItems += mvarCostGroup(idx).NumberOfCostItems
            End If
        Next idx
        If conItems > 0 Then
            PrintLine(FileNum, "")
            PrintLine(FileNum, DatabaseObj(1).GetDBSectionHeader(13, False))
            PrintLine(FileNum, "Number= " & CommonStrings.ToSTR(conItems))
            For GroupIndex = 1 To mvarNumberOfCostGroups
                If mvarCostGroup(GroupIndex).RefersToType = 5 Then
                    mvarCostGroup(GroupIndex).PrintGroupCostItems(FileNum)
                End If
            Next GroupIndex
        End If

        conItems = 0
        For idx = 1 To mvarNumberOfCostGroups
            If mvarCostGroup(idx).RefersToType = 8 Then
                conItems += mvarCostGroup(idx).NumberOfCostItems
            End If
        Next idx
        If conItems > 0 Then
            PrintLine(FileNum, "")
            PrintLine(FileNum, DatabaseObj(1).GetDBSectionHeader(15, False))
            PrintLine(FileNum, "Number= " & CommonStrings.ToSTR(conItems))

            For GroupIndex = 1 To mvarNumberOfCostGroups
                If mvarCostGroup(GroupIndex).RefersToType = 8 Then
                    mvarCostGroup(GroupIndex).PrintGroupCostItems(FileNum)
                End If
            Next GroupIndex
        End If
    End Sub

    ''' <summary>
    ''' Writes every stored table, whatever library it came from, under header 14. Each line holds
    ''' the name without the fluid comma, type code, format code, data set, pump flag and valve
    ''' flag, the field order ReadAllScaleTables parses. Nothing is written when there are no
    ''' tables.
    ''' </summary>
    Friend Sub PrintAllScaleTables(ByRef FileNum As Integer)
        Dim temp As String
        Dim TableIndex As Integer
        If EXE_Mode Then On Error Resume Next
        If mvarNumberOfScaleTables > 0 Then
            PrintLine(FileNum, "")
            PrintLine(FileNum, DatabaseObj(1).GetDBSectionHeader(14, False))
            PrintLine(FileNum, "Number= " & CommonStrings.ToSTR(mvarNumberOfScaleTables))
            For TableIndex = 1 To mvarNumberOfScaleTables
                temp = CommonStrings.RemoveFluidComma(mvarScaleTableName(TableIndex), "", True)
                temp = temp & "," & CommonStrings.ToSTR(CInt(mvarScaleTableType(TableIndex)))
                temp = temp & "," & CommonStrings.ToSTR(CInt(mvarScaleTableFormat(TableIndex)))
                ' The True argument matches the True passed to ParseDataSetData when the tables
                ' are read back.
                temp = temp & "," & mvarScaleTableData(TableIndex).BuildDataSetData(True)
                temp = temp & "," & CommonStrings.ToSTR(mvarPumpPowerScaleTableDescrete(TableIndex))
                temp = temp & "," & CommonStrings.ToSTR(mvarValveCVScaleTableDescrete(TableIndex))
                PrintLine(FileNum, temp)
            Next TableIndex
        End If
    End Sub

    ''' <summary>
    ''' Reads the pipe cost section named by header 12. DBType 3 means encrypted lines. DBType 2 and
    ''' 3 records go through AddPipeMaterialCost with RefersToType 2. DBType 4 records become
    ''' knowledge-base items appended straight to the flat list. A missing heading or Number line
    ''' leaves the collection unchanged.
    ''' </summary>
    Friend Sub ReadAllPipeMaterialCosts(ByRef MaterailsObj() As PipeMaterial, ByRef NumMatsInObj As Integer, ByRef CostDBFilename As String, ByRef FileNum As Integer, ByRef ConvertCostsToInternalUnits As Boolean, ByRef DBType As Integer)
        '*************************************************************************
        '* Purpose: Reads in the single cost continuous pipe costs for a library into the
        '*           cost collection
        '*
        Dim CostUnitMultiplier As Single
        Dim ConvUnits As String
        Dim linetemp As String
        Dim IOVal As Integer
        Dim Rowtag As Integer
        Dim position As Integer
        Dim iocode As Integer
        Dim CostArraySize As Integer
        Dim NumQualifiers As Integer
        Dim CostType As Integer
        Dim Tempstr As String
        Dim PipeMName As String
        Dim PipeMSize As String
        Dim PipeMType As String
        Dim NewRefersToName As String
        Dim NewName As String
        Dim newCostID As Integer
        Dim NewIndependentUnits As String
        Dim NewDependentUnits As String
        Dim NewTableUsage As Integer
        Dim NewCostValue As Single
        Dim NewSizeTable As String
        Dim NewTimeTable As String
        Dim NewDependent2Units As String
        Dim TempCostItem As CostItem
        Dim jdx As Integer
        Dim jdx2 As Integer
        Dim CostPoint As Single
        Dim UseKbaseCost As Boolean
        Dim SepMethod As Integer
        Dim IsEncryptFile As Boolean
        Dim LoadGrpIdx As Integer
        Dim IsTheStandardItem As Boolean
        Dim LineIn As String
        Dim MessageText As System.Text.StringBuilder
        If EXE_Mode Then On Error Resume Next

        position = 1
        SepMethod = 0

        Select Case DBType
            Case 3
                IsEncryptFile = True
            Case Else
                IsEncryptFile = False
        End Select

        ' The [GENERAL] section sets the cost multiplier. Conversion happens only when the caller
        ' asks for it, the heading is found, the cost type is 10 and the monetary unit is known.
        ' Every other path keeps the multiplier at 1.
        If ConvertCostsToInternalUnits Then
            'Should be the same for all
            Tempstr = "[GENERAL]"
            LoadHeadingData(FileNum, Tempstr, IOVal, False, IsEncryptFile)
            If IOVal = 0 Then 'If did not find do not convert
                CostUnitMultiplier = 1.0#
            Else
                GetInputLine("CostType", iocode, linetemp, ConvUnits)
                ' When GetInputLine reports iocode 0 the cost type is taken as 10. Otherwise the
                ' text on the line is parsed.
                If iocode = 0 Then
                    CostType = 10

                Else
                    CostType = CInteger(linetemp, False)
                End If
                If CostType <> 10 Then 'just use the default values there is nothing set in the db file
                    CostUnitMultiplier = 1.0#
                Else
                    GetInputLine("MonetaryUnits", iocode, linetemp, ConvUnits)
                    ' A monetary unit outside unit family 20 shows a warning naming the library
                    ' and the unit. The costs then load unconverted with a multiplier of 1.
                    If Not IsUnitsInFamily(20, linetemp) Then
                        MessageText = New System.Text.StringBuilder
                        With MessageText

                            .AppendLine("Error opening the following cost library:")
                            .AppendLine()
                            .AppendLine(CostDBFilename)
                            .AppendLine()
                            .Append("The monetary unit of ").Append(linetemp).AppendLine(" was not found in your unit library.")
                        End With
                        Common_Mod.ShowMessage(MessageText, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing)
                        CostUnitMultiplier = 1.0#
                    Else
                        ' Each file cost is later multiplied by this value. For example, with a
                        ' multiplier of 0.5 a stored 250 becomes 125.
                        CostUnitMultiplier = Convert_To_USDollars(linetemp)
                    End If
                End If
            End If
        Else
            'Don't convert costs
            CostUnitMultiplier = 1.0#
        End If
        'Look for the pipe material cost header
        FindHeading(FileNum, DatabaseObj(1).GetDBSectionHeader(12, False), iocode, False, IsEncryptFile)
        If iocode <> 0 Then
            'Heading was not found - skip this section
            Exit Sub
        End If
        ReadNumberOfItems(FileNum, "Number", CostArraySize, iocode, IsEncryptFile)
        If iocode <> 0 Then
            'didn't find the number line
            Exit Sub
        End If
        For jdx = 1 To CostArraySize
            If IsEncryptFile Then
                LineIn = GetEncryptLine(FileNum, 1, iocode)
            Else
                LineIn = LineInput(FileNum)
            End If
            position = 1
            ' A DBType 2 or 3 line holds a leading count, material, size, type, name, cost ID,
            ' independent units, dependent units, second dependent units, table usage code, cost,
            ' size table and time table, in that order.
            Select Case DBType
                Case 2, 3
                    'The leading count isn't used to keep track of the group
                    GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                    GetStringData(LineIn, position, SepMethod, PipeMName, iocode, True)
                    GetStringData(LineIn, position, SepMethod, PipeMSize, iocode, True)
                    GetStringData(LineIn, position, SepMethod, PipeMType, iocode, True)

                    GetStringData(LineIn, position, SepMethod, NewName, iocode, True)
                    NewName = AddFluidComma(NewName, True)

                    GetIntegerData(LineIn, position, SepMethod, newCostID, iocode)

                    GetStringData(LineIn, position, SepMethod, NewIndependentUnits, iocode, True)
                    GetStringData(LineIn, position, SepMethod, NewDependentUnits, iocode, True)
                    GetStringData(LineIn, position, SepMethod, NewDependent2Units, iocode, True)
                    GetIntegerData(LineIn, position, SepMethod, NewTableUsage, iocode)
                    GetSingleData(LineIn, position, SepMethod, CostPoint, iocode)
                    ' Only the single cost point is scaled. Scale tables and multiplier-type costs
                    ' are stored as read.
                    CostPoint = CostPoint * CostUnitMultiplier

                    GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                    NewSizeTable = AddFluidComma(Tempstr, True)
                    GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                    NewTimeTable = AddFluidComma(Tempstr, True)
                    ' The parts are joined with ", " so FindCostGroupIndex and AddPipeMaterialCost
                    ' can split the name back into three comma fields.
                    NewRefersToName = PipeMName & ", " & PipeMSize & ", " & PipeMType
                    ' A result of -2 or -1 means this line added nothing, and the loop continues
                    ' with the next record.
                    LoadGrpIdx = AddPipeMaterialCost(MaterailsObj, NumMatsInObj, CostDBFilename, 2, NewRefersToName, NewName, newCostID, PipeMName, PipeMSize, PipeMType, NewIndependentUnits, NewDependentUnits, NewDependent2Units, NewTableUsage, CostPoint, NewSizeTable, NewTimeTable)

                ' A DBType 4 line holds a leading integer, refers-to type, another integer, object
                ' tag and cost ID, then three strings joined with "," and no space. A qualifier
                ' count and that many (code, value, text) triples follow, then either a data set
                ' or a single value.
                Case 4
                    TempCostItem = New CostItem
                    With TempCostItem
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        .RefersToType = Rowtag
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        .ObjTag = Rowtag
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        .CostID = Rowtag
                        GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                        .RefersToName = Tempstr
                        GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                        .RefersToName = .RefersToName & "," & Tempstr
                        ' A second string of exactly "SingleItem" means the record ends in one
                        ' numeric cost. Any other text means it ends in a knowledge-base data set.
                        If Tempstr = "SingleItem" Then
                            IsTheStandardItem = False
                        Else
                            IsTheStandardItem = True
                        End If
                        GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                        .RefersToName = .RefersToName & "," & Tempstr
                        .ClearAllQualifiers()
                        GetIntegerData(LineIn, position, SepMethod, NumQualifiers, iocode)
                        For jdx2 = 1 To NumQualifiers
                            GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                            GetSingleData(LineIn, position, SepMethod, NewCostValue, iocode)
                            GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                            .AddQualifier(CType(Rowtag, CostItem.kbaseQaulifierEnum), NewCostValue, Tempstr)
                        Next jdx2
                        If IsTheStandardItem Then
                            UseKbaseCost = True
                        Else
                            UseKbaseCost = False
                        End If
                        ' Table records parse their data into KBaseCost, store -9999 as the cost
                        ' value and take tableUsageCost. ConvertKBaseToScaleTables later turns
                        ' these into scale tables.
                        If UseKbaseCost Then
                            .KBaseCost.ParseDataSetData(LineIn, position, True)
                            .CostValue = -9999
                            .TableUsage = tableUsageEnum.tableUsageCost
                        Else
                            GetSingleData(LineIn, position, SepMethod, NewCostValue, iocode)
                            .CostValue = NewCostValue
                            .TableUsage = tableUsageEnum.tableUsageNone
                        End If
                    End With

                    ' The item goes only into the flat list with no group. Group-based views and
                    ' PrintAllCosts therefore do not show it, while TableIsUsed, RenameScaleTable
                    ' and ConvertKBaseToScaleTables, which walk the flat list, do reach it.
                    mvarNumberOfCostItems = mvarNumberOfCostItems + 1
                    ReDim Preserve mvarCostItem(mvarNumberOfCostItems)
                    mvarCostItem(mvarNumberOfCostItems) = TempCostItem
                    TempCostItem = Nothing
                    With mvarCostItem(mvarNumberOfCostItems)
                        .IsKBaseCost = True
                        .Index = mvarNumberOfCostItems

                        .CostFileName = CostDBFilename
                        .CostDBDesc = GetConnectedDBDesc(.CostFileName)
                        .CostDBIndex = GetDBIndex(.CostDBDesc)


                        .JctType = 0
                        .CostType = GetObjectiveCostTypeFromID(.CostID)
                        .CostPer = GetCostPerFromID(.CostID)
                        .UsedByJct = DoesCostApplyTo(.CostID, 1)
                        .UsedByPipe = DoesCostApplyTo(.CostID, 2)
                        ' The units come from the parsed data set's X units and first Y units. For
                        ' a SingleItem record no data set was parsed here.
                        .IndependentUnits = .KBaseCost.XUnits
                        .DependentUnits = .KBaseCost.YUnits(1)

                    End With
            End Select
        Next jdx
    End Sub

    ''' <summary>
    ''' Reads the junction cost section named by header 11, in the same two layouts as the pipe
    ''' reader. DBType 2 and 3 records go through AddJctCost with RefersToType 1. DBType 4 records
    ''' go straight into the flat list as knowledge-base items.
    ''' </summary>
    Friend Sub ReadAllJctCosts(ByRef TempCustomJct() As CustomJct, ByRef NumTempCustomJct As Integer, ByRef CostDBFilename As String, ByRef FileNum As Integer, ByRef ConvertCostsToInternalUnits As Boolean, ByRef DBType As Integer)
        '*************************************************************************
        '* Purpose: Reads in the single cost junction costs for a library into the
        '*           cost collection
        '*
        Dim CostUnitMultiplier As Single
        Dim ConvUnits As String
        Dim linetemp As String
        Dim IOVal As Integer
        Dim Rowtag As Integer
        Dim position As Integer
        Dim iocode As Integer
        Dim CostArraySize As Integer
        Dim NumQualifiers As Integer
        Dim CostType As Integer
        Dim Tempstr As String
        Dim TempLoc As Integer
        Dim NewRefersToName As String
        Dim NewName As String
        Dim newCostID As Integer
        Dim NewMaterial As String
        Dim NewMaterialSize As String
        Dim NewMaterialType As String
        Dim NewIndependentUnits As String
        Dim NewDependentUnits As String
        Dim NewTableUsage As Integer
        Dim NewCostValue As Single
        Dim NewSizeTable As String
        Dim NewTimeTable As String
        Dim NewDependent2Units As String
        Dim TempCostItem As CostItem
        Dim jdx As Integer
        Dim jdx2 As Integer
        Dim CostPoint As Single
        Dim UseKbaseCost As Boolean
        Dim SepMethod As Integer
        Dim IsEncryptFile As Boolean
        Dim IsTheStandardItem As Boolean
        Dim LineIn As String
        If EXE_Mode Then On Error Resume Next
        position = 1
        SepMethod = 0

        Select Case DBType
            Case 3
                IsEncryptFile = True
            Case Else
                IsEncryptFile = False
        End Select

        If ConvertCostsToInternalUnits Then
            'Should be the same for all
            Tempstr = "[GENERAL]"
            LoadHeadingData(FileNum, Tempstr, IOVal, False, IsEncryptFile)
            If IOVal = 0 Then 'If did not find do not convert
                CostUnitMultiplier = 1.0#
            Else
                GetInputLine("CostType", iocode, linetemp, ConvUnits)
                If iocode = 0 Then
                    CostType = 10

                Else
                    CostType = CInteger(linetemp, False)
                End If
                If CostType <> 10 Then 'just use the default values there is nothing set in the db file
                    CostUnitMultiplier = 1.0#
                Else
                    GetInputLine("MonetaryUnits", iocode, linetemp, ConvUnits)
                    ' Unlike the pipe reader, the monetary unit is not checked against the unit
                    ' family before conversion.
                    CostUnitMultiplier = Convert_To_USDollars(linetemp)
                End If
            End If
        Else
            CostUnitMultiplier = 1.0#
        End If
        'Look for the junction cost header
        FindHeading(FileNum, DatabaseObj(1).GetDBSectionHeader(11, False), iocode, False, IsEncryptFile)
        If iocode <> 0 Then
            'Heading was not found - skip this section
            Exit Sub
        End If
        ReadNumberOfItems(FileNum, "Number", CostArraySize, iocode, IsEncryptFile)
        If iocode <> 0 Then
            'didn't find the number line
            Exit Sub
        End If
        For jdx = 1 To CostArraySize
            If IsEncryptFile Then
                LineIn = GetEncryptLine(FileNum, 1, iocode)
            Else
                LineIn = LineInput(FileNum)
            End If
            position = 1
            Select Case DBType
                Case 2, 3
                    'The leading count isn't used to keep track of the group
                    GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                    GetStringData(LineIn, position, SepMethod, NewRefersToName, iocode, True)
                    GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                    ' The reference name is the first two strings joined with ", ". AddJctCost
                    ' reads the first field to look up the junction type.
                    NewRefersToName = NewRefersToName & ", " & Tempstr

                    ' Material, size and type follow the name pair and are kept as separate item
                    ' fields, not in the reference name.
                    GetStringData(LineIn, position, SepMethod, NewMaterial, iocode, True)
                    GetStringData(LineIn, position, SepMethod, NewMaterialSize, iocode, True)
                    GetStringData(LineIn, position, SepMethod, NewMaterialType, iocode, True)

                    GetStringData(LineIn, position, SepMethod, NewName, iocode, True)
                    NewName = AddFluidComma(NewName, True)

                    GetIntegerData(LineIn, position, SepMethod, newCostID, iocode)

                    GetStringData(LineIn, position, SepMethod, NewIndependentUnits, iocode, True)
                    GetStringData(LineIn, position, SepMethod, NewDependentUnits, iocode, True)
                    GetStringData(LineIn, position, SepMethod, NewDependent2Units, iocode, True)
                    GetIntegerData(LineIn, position, SepMethod, NewTableUsage, iocode)

                    GetSingleData(LineIn, position, SepMethod, CostPoint, iocode)
                    CostPoint = CostPoint * CostUnitMultiplier

                    GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                    NewSizeTable = AddFluidComma(Tempstr, True)
                    GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                    NewTimeTable = AddFluidComma(Tempstr, True)

                    TempLoc = AddJctCost(CostDBFilename, 1, NewRefersToName, NewName, newCostID, NewMaterial, NewMaterialSize, NewMaterialType, NewIndependentUnits, NewDependentUnits, NewDependent2Units, NewTableUsage, CostPoint, NewSizeTable, NewTimeTable)

                Case 4
                    TempCostItem = New CostItem
                    With TempCostItem
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        .RefersToType = Rowtag
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        ' The extra junction type field is present only when the refers-to type is
                        ' 1. Other records go straight on to the object tag.
                        If .RefersToType = 1 Then
                            GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                            .JctType = Rowtag
                        End If
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        .ObjTag = Rowtag
                        GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                        .CostID = Rowtag
                        GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                        .RefersToName = Tempstr
                        GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                        .RefersToName = .RefersToName & "," & Tempstr
                        If Tempstr = "SingleItem" Then
                            IsTheStandardItem = False
                        Else
                            IsTheStandardItem = True
                        End If
                        GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                        .RefersToName = .RefersToName & "," & Tempstr
                        .ClearAllQualifiers()
                        GetIntegerData(LineIn, position, SepMethod, NumQualifiers, iocode)
                        For jdx2 = 1 To NumQualifiers
                            GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
                            GetSingleData(LineIn, position, SepMethod, NewCostValue, iocode)
                            GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
                            .AddQualifier(CType(Rowtag, CostItem.kbaseQaulifierEnum), NewCostValue, Tempstr)
                        Next jdx2
                        If IsTheStandardItem Then
                            UseKbaseCost = True
                        Else
                            UseKbaseCost = False
                        End If
                        If UseKbaseCost Then
                            .KBaseCost.ParseDataSetData(LineIn, position, True)
                            .CostValue = -9999
                            .TableUsage = tableUsageEnum.tableUsageCost
                        Else
                            GetSingleData(LineIn, position, SepMethod, NewCostValue, iocode)
                            .CostValue = NewCostValue
                            .TableUsage = tableUsageEnum.tableUsageNone
                        End If
                    End With
                    mvarNumberOfCostItems = mvarNumberOfCostItems + 1
                    ReDim Preserve mvarCostItem(mvarNumberOfCostItems)
                    mvarCostItem(mvarNumberOfCostItems) = TempCostItem
                    TempCostItem = Nothing
                    With mvarCostItem(mvarNumberOfCostItems)
                        .IsKBaseCost = True
                        .Index = mvarNumberOfCostItems

                        .CostFileName = CostDBFilename
                        .CostDBDesc = GetConnectedDBDesc(.CostFileName)
                        .CostDBIndex = GetDBIndex(.CostDBDesc)

                        .CostType = GetObjectiveCostTypeFromID(.CostID)
                        .CostPer = GetCostPerFromID(.CostID)
                        .UsedByJct = DoesCostApplyTo(.CostID, 1)
                        .UsedByPipe = DoesCostApplyTo(.CostID, 2)
                        .IndependentUnits = .KBaseCost.XUnits
                        .DependentUnits = .KBaseCost.YUnits(1)
                    End With
            End Select
        Next jdx
    End Sub

    ''' <summary>
    ''' Reads the additional-loss section named by header 13. Every record has one layout and goes
    ''' through AddAddLossCost with RefersToType 5. The caller decides whether lines are encrypted.
    ''' </summary>
    Friend Sub ReadAllAddLossCosts(ByRef CostDBFilename As String, ByRef FileNum As Integer, ByRef ConvertCostsToInternalUnits As Boolean, ByRef IsEncryptFile As Boolean)
        '*************************************************************************
        '* Purpose: Reads in the single cost additional loss costs for a library into the
        '*           cost collection
        '*
        Dim CostUnitMultiplier As Single
        Dim ConvUnits As String
        Dim linetemp As String
        Dim IOVal As Integer
        Dim Rowtag As Integer
        Dim position As Integer
        Dim iocode As Integer
        Dim CostArraySize As Integer
        Dim CostType As Integer
        Dim CostPoint As Single
        Dim Tempstr As String
        Dim TempLoc As Integer
        Dim NewRefersToName As String
        Dim NewName As String
        Dim newCostID As Integer
        Dim NewMaterial As String
        Dim NewMaterialSize As String
        Dim NewMaterialType As String
        Dim NewIndependentUnits As String
        Dim NewDependentUnits As String
        Dim NewTableUsage As Integer
        Dim NewSizeTable As String
        Dim NewTimeTable As String
        Dim NewDependent2Units As String
        Dim jdx As Integer
        Dim SepMethod As Integer
        Dim LineIn As String
        If EXE_Mode Then On Error Resume Next
        position = 1
        SepMethod = 0

        If ConvertCostsToInternalUnits Then
            'Should be the same for all
            Tempstr = "[GENERAL]"
            LoadHeadingData(FileNum, Tempstr, IOVal, False, IsEncryptFile)
            If IOVal = 0 Then 'If did not find do not convert
                CostUnitMultiplier = 1.0#
            Else
                GetInputLine("CostType", iocode, linetemp, ConvUnits)
                If iocode = 0 Then
                    CostType = 10

                Else
                    CostType = CInteger(linetemp, False)
                End If
                If CostType <> 10 Then 'just use the default values there is nothing set in the db file
                    CostUnitMultiplier = 1.0#
                Else
                    GetInputLine("MonetaryUnits", iocode, linetemp, ConvUnits)
                    CostUnitMultiplier = Convert_To_USDollars(linetemp)
                End If
            End If
        Else
            CostUnitMultiplier = 1.0#
        End If
        'Look for the additional loss cost header
        FindHeading(FileNum, DatabaseObj(1).GetDBSectionHeader(13, False), iocode, False, IsEncryptFile)
        If iocode <> 0 Then
            'Heading was not found - skip this section
            Exit Sub
        End If
        ReadNumberOfItems(FileNum, "Number", CostArraySize, iocode, IsEncryptFile)
        If iocode <> 0 Then
            'didn't find the number line
            Exit Sub
        End If
        For jdx = 1 To CostArraySize
            If IsEncryptFile Then
                LineIn = GetEncryptLine(FileNum, 1, iocode)
            Else
                LineIn = LineInput(FileNum)
            End If
            position = 1
            ' The leading count is read and discarded. The reference name is a single string here,
            ' not joined from several fields.
            GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)

            GetStringData(LineIn, position, SepMethod, NewRefersToName, iocode, True)

            GetStringData(LineIn, position, SepMethod, NewMaterial, iocode, True)
            GetStringData(LineIn, position, SepMethod, NewMaterialSize, iocode, True)
            GetStringData(LineIn, position, SepMethod, NewMaterialType, iocode, True)

            GetStringData(LineIn, position, SepMethod, NewName, iocode, True)
            NewName = AddFluidComma(NewName, True)

            GetIntegerData(LineIn, position, SepMethod, newCostID, iocode)
            GetStringData(LineIn, position, SepMethod, NewIndependentUnits, iocode, True)
            GetStringData(LineIn, position, SepMethod, NewDependentUnits, iocode, True)
            GetStringData(LineIn, position, SepMethod, NewDependent2Units, iocode, True)
            GetIntegerData(LineIn, position, SepMethod, NewTableUsage, iocode)

            GetSingleData(LineIn, position, SepMethod, CostPoint, iocode)
            ' The same scaling as the other readers: cost times the multiplier from the [GENERAL]
            ' section, or times 1.
            CostPoint = CostPoint * CostUnitMultiplier

            GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
            NewSizeTable = AddFluidComma(Tempstr, True)
            GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
            NewTimeTable = AddFluidComma(Tempstr, True)
            TempLoc = AddAddLossCost(CostDBFilename, 5, NewRefersToName, NewName, newCostID, NewMaterial, NewMaterialSize, NewMaterialType, NewIndependentUnits, NewDependentUnits, NewDependent2Units, NewTableUsage, CostPoint, NewSizeTable, NewTimeTable)
        Next jdx
    End Sub

    ''' <summary>
    ''' Adds one library slot of ten multipliers. With a file number it first loads the [GENERAL]
    ''' heading from that file. With 0 it relies on GetNumLinesRead for heading data already loaded.
    ''' A count of 0 returns without adding a slot. Every kind starts at 1.0 and is replaced only
    ''' when its key is found.
    ''' </summary>
    Friend Sub ReadDBGlobalMultipliers(ByRef CostDBFilename As String, Optional ByRef FileNum As Integer = 0)
        Dim Tempstr As String
        Dim MultIdx As Integer
        Dim IOVal As Integer
        Dim LineTag As Integer
        Dim LineIn As String
        Dim LineRest As String
		If EXE_Mode Then On Error Resume Next

		LineTag = 0
		If FileNum > 0 Then
			Tempstr = "[GENERAL]"
			' The last argument is False, so this load does not use the encrypted line reader.
			LoadHeadingData(FileNum, Tempstr, IOVal, False, False)
		Else
			IOVal = GetNumLinesRead()
		End If
		If IOVal = 0 Then 'heading was not found
			Exit Sub
		End If
        mvarNumGlobalMultiplierDBs = mvarNumGlobalMultiplierDBs + 1
        ReDim Preserve mvarGlobalMultiplierDBFileName(mvarNumGlobalMultiplierDBs)
        mvarGlobalMultiplierDBFileName(mvarNumGlobalMultiplierDBs) = CostDBFilename
        ' Only the last dimension can change under ReDim Preserve, which is why the library index
        ' is the second subscript and the kind bound stays fixed at 10.
        ReDim Preserve mvarGlobalMultiplier(10, mvarNumGlobalMultiplierDBs)
        For MultIdx = 1 To 10
            mvarGlobalMultiplier(MultIdx, mvarNumGlobalMultiplierDBs) = 1.0#
            Tempstr = GetGlobalMultiplierHeader(MultIdx, False)
            ' Kind 7 has no key from GetGlobalMultiplierHeader, so it is looked up with Nothing. A
            ' LineTag above 0 means the key was found, and LineIn holds the value text.
            GetInputLine(Tempstr, LineTag, LineIn, LineRest)
            If LineTag > 0 Then
                mvarGlobalMultiplier(MultIdx, mvarNumGlobalMultiplierDBs) = CSingle(LineIn, False, False)
            End If
        Next MultIdx
    End Sub


    ''' <summary>
    ''' Finds the group by exact or pipe-style name match, or appends a new group at the end with no
    ''' ordering. It then appends an item to the flat list and hands it to the group, returning the
    ''' group's AddCostItem result.
    ''' </summary>
    Friend Function AddJctCost(ByRef NewCostFileName As String, ByRef NewRefersToType As Integer, ByRef NewRefersToName As String, ByRef NewName As String _
            , ByRef NewCostID As Integer, ByRef NewMaterial As String, ByRef NewMaterialSize As String, ByRef NewMaterialType As String _
            , ByRef NewIndependentUnits As String, ByRef NewDependentUnits As String, ByRef NewDependent2Units As String _
            , ByRef NewTableUsage As Integer, ByRef NewCostValue As Single, ByRef NewSizeTable As String, ByRef NewTimeTable As String) As Integer
        '********************************************************************************
        '* Purpose:  Adds a junction cost to the collection
        '*
        '*
        '* Assumes: Does NOT do range checking - this is done in validation
        '*
        '* Outputs: Returns the INDEX of the newly added item
        '*
        '********************************************************************************
        Dim GroupIndex As Integer
        Dim ItemIndex As Integer
        Dim jctIdx As Integer
        AddJctCost = 0
        If EXE_Mode Then On Error Resume Next
        GroupIndex = FindCostGroupIndex(NewRefersToName)
        If GroupIndex = 0 Then
            mvarNumberOfCostGroups = mvarNumberOfCostGroups + 1
            ReDim Preserve mvarCostGroup(mvarNumberOfCostGroups)
            mvarCostGroup(mvarNumberOfCostGroups) = New CostGroup
            GroupIndex = mvarNumberOfCostGroups
        Else
            ItemIndex = mvarCostGroup(GroupIndex).GetGroupCostItemIndex(NewCostID)
        End If
        ' The first comma field of the reference name gives the junction type number, which is
        ' stored on both the item and the group. ConvertKBaseToScaleTables checks this value for
        ' 17.
        jctIdx = GetJctTypeFromName(CStr(GetFieldFromReference(1, NewRefersToName, sepTypeEnum.SepTypeComma)))
        mvarNumberOfCostItems = mvarNumberOfCostItems + 1
        ReDim Preserve mvarCostItem(mvarNumberOfCostItems)
        mvarCostItem(mvarNumberOfCostItems) = New CostItem
        With mvarCostItem(mvarNumberOfCostItems)

            .Index = mvarNumberOfCostItems
            'have to modify the group index here if the infrastructure is not already present
            .GroupIndex = GroupIndex

            .CostFileName = NewCostFileName
            .CostDBDesc = GetConnectedDBDesc(.CostFileName)
            .CostDBIndex = GetDBIndex(.CostDBDesc)

            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            .JctType = jctIdx
            .Name = NewName
            .CostID = NewCostID
            .CostType = GetObjectiveCostTypeFromID(NewCostID)
            .CostPer = GetCostPerFromID(NewCostID)
            .UsedByJct = DoesCostApplyTo(NewCostID, 1)
            .UsedByPipe = DoesCostApplyTo(NewCostID, 2)
            .IndependentUnits = NewIndependentUnits
            .DependentUnits = NewDependentUnits
            .CostValue = NewCostValue
            .MaterialName = NewMaterial
            .MaterialSize = NewMaterialSize
            .MaterialType = NewMaterialType
            .TableUsage = NewTableUsage
            .Dependent2Units = NewDependent2Units

            .SizeScaleTable = NewSizeTable
            .TimeScaleTable = NewTimeTable
        End With

        ' As with pipes, the group's file name, reference name and junction type are overwritten
        ' by the latest item.
        With mvarCostGroup(GroupIndex)
            .CostFileName = NewCostFileName
            .CostDBDesc = GetConnectedDBDesc(.CostFileName)

            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            .JctType = jctIdx
            'Return the global index of the added item
            AddJctCost = .AddCostItem(mvarCostItem(mvarNumberOfCostItems))

        End With
    End Function

    ''' <summary>
    ''' Builds an additional-loss item in the same way as AddJctCost. The junction type is always 0,
    ''' and both the junction and pipe use flags are set False whatever the cost ID's digits say.
    ''' </summary>
    Friend Function AddAddLossCost(ByRef NewCostFileName As String, ByRef NewRefersToType As Integer, ByRef NewRefersToName As String, ByRef NewName As String _
            , ByRef NewCostID As Integer, ByRef NewMaterial As String, ByRef NewMaterialSize As String, ByRef NewMaterialType As String _
            , ByRef NewIndependentUnits As String, ByRef NewDependentUnits As String, ByRef NewDependent2Units As String _
            , ByRef NewTableUsage As Integer, ByRef NewCostValue As Single, ByRef NewSizeTable As String, ByRef NewTimeTable As String) As Integer
        '********************************************************************************
        '* Purpose:  Adds a add loss cost to the collection
        '*
        '*
        '* Assumes: Does NOT do range checking - this is done in validation
        '*
        '* Outputs: Returns the INDEX of the newly added item
        '*
        '********************************************************************************
        Dim GroupIndex As Integer
        Dim ItemIndex As Integer
        AddAddLossCost = 0
        If EXE_Mode Then On Error Resume Next
        GroupIndex = FindCostGroupIndex(NewRefersToName)
        If GroupIndex = 0 Then
            mvarNumberOfCostGroups = mvarNumberOfCostGroups + 1
            ReDim Preserve mvarCostGroup(mvarNumberOfCostGroups)
            mvarCostGroup(mvarNumberOfCostGroups) = New CostGroup
            GroupIndex = mvarNumberOfCostGroups
        Else
            ItemIndex = mvarCostGroup(GroupIndex).GetGroupCostItemIndex(NewCostID)
        End If
        mvarNumberOfCostItems = mvarNumberOfCostItems + 1
        ReDim Preserve mvarCostItem(mvarNumberOfCostItems)
        mvarCostItem(mvarNumberOfCostItems) = New CostItem
        With mvarCostItem(mvarNumberOfCostItems)

            .Index = mvarNumberOfCostItems
            'have to modify the group index here if the infrastructure is not already present
            .GroupIndex = GroupIndex

            .CostFileName = NewCostFileName
            .CostDBDesc = GetConnectedDBDesc(.CostFileName)
            .CostDBIndex = GetDBIndex(.CostDBDesc)

            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            .JctType = 0
            .Name = NewName
            .CostID = NewCostID
            .CostType = GetObjectiveCostTypeFromID(NewCostID)
            .CostPer = GetCostPerFromID(NewCostID)
            ' These are fixed rather than taken from DoesCostApplyTo, so additional-loss items
            ' never count as junction or pipe costs.
            .UsedByJct = False
            .UsedByPipe = False
            .DependentUnits = NewDependentUnits
            .IndependentUnits = NewIndependentUnits
            .CostValue = NewCostValue

            .SizeScaleTable = NewSizeTable
            .TimeScaleTable = NewTimeTable
            .MaterialName = NewMaterial
            .MaterialSize = NewMaterialSize
            .MaterialType = NewMaterialType
            .TableUsage = NewTableUsage
            .Dependent2Units = NewDependent2Units
        End With

        With mvarCostGroup(GroupIndex)
            .CostFileName = NewCostFileName
            .CostDBDesc = GetConnectedDBDesc(.CostFileName)

            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            .JctType = 0
            'Return the global index of the added item
            AddAddLossCost = .AddCostItem(mvarCostItem(mvarNumberOfCostItems))

        End With
    End Function


    ''' <summary>
    ''' Looks at the last two characters of the cost ID's decimal text. ObjType 1 is True when the
    ''' tens digit is "1", ObjType 2 when the units digit is "1", and any other ObjType gives False.
    ''' For example, 10030211 ends in "11" and applies to both, and 10020501 ends in "01" and
    ''' applies to pipes only. The Boolean is returned typed as Object.
    ''' </summary>
    Private Function DoesCostApplyTo(ByRef LocalCostID As Integer, ByRef ObjType As Integer) As Object
        Dim LocalStringCode As String
        If EXE_Mode Then On Error Resume Next
        LocalStringCode = CommonStrings.ToSTR(LocalCostID).Substring(CommonStrings.ToSTR(LocalCostID).Length - 2)
        DoesCostApplyTo = False
        If ObjType = 1 Then
            If LocalStringCode.Substring(0, 1) = "1" Then
                DoesCostApplyTo = True
            End If
        ElseIf ObjType = 2 Then
            If LocalStringCode.Substring(LocalStringCode.Length - 1) = "1" Then
                DoesCostApplyTo = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the combo with "(None)" first, then every table of the given type whose format
    ''' equals TableFormat or is None, in slot order. It then tries to reselect the text that was
    ''' showing before the rebuild.
    ''' </summary>
    Friend Sub FillScaleTables(ByRef Combo1 As RENVEVIAComboBox, ByRef TableType As scaletableEnum, ByRef TableFormat As tableUsageEnum)
        'Fills the scale tables for the designated Table type and format
        Dim idx As Integer
        Dim OldListIndex As String
        Dim IsSuccess As Boolean
        If EXE_Mode Then On Error Resume Next
        With Combo1
            OldListIndex = ""
            ' The old text is kept only if an entry was selected and its text was not empty.
            ' Otherwise the combo ends on "(None)".
            If .SelectedIndex >= 0 Then
                If Not EmptyString(.Text) Then
                    OldListIndex = .Text
                End If
            End If

            .BindStart()
            .BindEnd()
            .RENVEVIAListAdd("(None)", -1)
            For idx = 1 To mvarNumberOfScaleTables
                If mvarScaleTableType(idx) = TableType Then
                    If mvarScaleTableFormat(idx) = TableFormat Or mvarScaleTableFormat(idx) = tableUsageEnum.tableUsageNone Then
                        .RENVEVIAListAdd(mvarScaleTableName(idx), -1)
                    End If
                End If
            Next idx
            ' "(None)" is selected first. Change_ComboBox_ListIndex then looks for the old text,
            ' and its success flag is not acted on.
            .SelectedIndex = 0
            If Not String.IsNullOrEmpty(OldListIndex) Then
                IsSuccess = Change_ComboBox_ListIndex(Combo1, OldListIndex, False, False, False)

            End If
        End With
    End Sub

    ''' <summary>
    ''' Finds the table by name alone through an empty file name, so the first same-named table from
    ''' any library is renamed. Every flat-list item whose size or time table equals the old name
    ''' then takes the new name, whichever library it came from. An unknown old name changes
    ''' nothing.
    ''' </summary>
    Friend Sub RenameScaleTable(ByRef TableDBFileName As String, ByRef OldScaleTableName As String, ByRef NewScaleTableName As String)
        Dim ListIndex As Integer
        Dim idx As Integer
        If EXE_Mode Then On Error Resume Next
        ListIndex = GetScaleTableIndex("", OldScaleTableName)
        If ListIndex > 0 Then
            mvarScaleTableName(ListIndex) = NewScaleTableName
            'Also need to rename it in all the cost items
            For idx = 1 To mvarNumberOfCostItems
                With mvarCostItem(idx)
                    If .SizeScaleTable = OldScaleTableName Then
                        .SizeScaleTable = NewScaleTableName
                    End If
                    If .TimeScaleTable = OldScaleTableName Then
                        .TimeScaleTable = NewScaleTableName
                    End If
                End With
            Next idx
        End If
    End Sub

    ''' <summary>
    ''' Text for each usage format. A value with no Case returns Nothing.
    ''' </summary>
    Friend Function TableFormatText(ByRef TableFormat As tableUsageEnum) As String
        'returns the text assoc. with a table format
        Select Case TableFormat
            Case tableUsageEnum.tableUsageNone
                TableFormatText = "None"
            Case tableUsageEnum.tableUsageMultiplier
                TableFormatText = "Multiplier"
            Case tableUsageEnum.tableUsageCost
                TableFormatText = "Cost"
        End Select
    End Function

    ''' <summary>
    ''' Steps through the enum's numeric values from None to Cost and returns the first whose text
    ''' equals InString, or -1. For example, "Multiplier" gives tableUsageMultiplier and "Costs"
    ''' gives -1.
    ''' </summary>
    Friend Function TableFormatIndexFromText(ByRef InString As String) As tableUsageEnum
        Dim temp As tableUsageEnum
        TableFormatIndexFromText = -1
        For temp = tableUsageEnum.tableUsageNone To tableUsageEnum.tableUsageCost
            If TableFormatText(temp) = InString Then
                TableFormatIndexFromText = temp
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Same approach over Size to Cv. For example, "Diameter" gives scaletableSize and "Cv Valve"
    ''' gives scaletableCv. Any value in that numeric range with no Case has Nothing for its text
    ''' and never matches.
    ''' </summary>
    Friend Function TableTypeIndexFromText(ByRef InString As String) As scaletableEnum
        Dim temp As scaletableEnum
        TableTypeIndexFromText = -1
        For temp = scaletableEnum.scaletableSize To scaletableEnum.scaletableCv
            If TableTypeText(temp) = InString Then
                TableTypeIndexFromText = temp
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' These strings are what TableTypeIndexFromText matches against, so changing one changes which
    ''' input text is accepted.
    ''' </summary>
    Friend Function TableTypeText(ByRef TableType As scaletableEnum) As String
        'returns the text associated with the table
        'Note that this must correspond to the enumerated constants
        'in modeldefinitions
        Select Case TableType
            Case scaletableEnum.scaletableSize
                TableTypeText = "Diameter"
            Case scaletableEnum.scaletableTime
                TableTypeText = "Time"
            Case scaletableEnum.scaletablePower
                TableTypeText = "Power"
            Case scaletableEnum.scaletableCv
                TableTypeText = "Cv Valve"
        End Select
    End Function

    ''' <summary>
    ''' Finds the table by name alone, moves the last table into the freed slot and shrinks every
    ''' array by one. Order is not kept. For example, deleting slot 2 of 5 moves table 5 into slot 2
    ''' and leaves 4 tables. Cost items still naming the deleted table are not changed.
    ''' </summary>
    Friend Sub DeleteScaleTable(ByRef TableDBFileName As String, ByRef ScaleTableName As String)
        Dim ScaleTableIndex As Integer
        If EXE_Mode Then On Error Resume Next
        ScaleTableIndex = GetScaleTableIndex("", ScaleTableName)
        If ScaleTableIndex > 0 Then
            'found the table
            mvarScaleTableDBFileName(ScaleTableIndex) = mvarScaleTableDBFileName(mvarNumberOfScaleTables)
            mvarScaleTableName(ScaleTableIndex) = mvarScaleTableName(mvarNumberOfScaleTables)
            mvarScaleTableType(ScaleTableIndex) = mvarScaleTableType(mvarNumberOfScaleTables)
            mvarScaleTableFormat(ScaleTableIndex) = mvarScaleTableFormat(mvarNumberOfScaleTables)
            ' The data set is filled through CopyMeFrom into the object already in the slot rather
            ' than by swapping references. Deleting the last slot copies that table onto itself
            ' before the shrink.
            mvarScaleTableData(ScaleTableIndex).CopyMeFrom(mvarScaleTableData(mvarNumberOfScaleTables))
            mvarPumpPowerScaleTableDescrete(ScaleTableIndex) = mvarPumpPowerScaleTableDescrete(mvarNumberOfScaleTables)
            mvarValveCVScaleTableDescrete(ScaleTableIndex) = mvarValveCVScaleTableDescrete(mvarNumberOfScaleTables)
            mvarNumberOfScaleTables = mvarNumberOfScaleTables - 1
            ReDim Preserve mvarScaleTableDBFileName(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableName(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableType(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableFormat(mvarNumberOfScaleTables)
            ReDim Preserve mvarScaleTableData(mvarNumberOfScaleTables)
            ReDim Preserve mvarPumpPowerScaleTableDescrete(mvarNumberOfScaleTables)
            ReDim Preserve mvarValveCVScaleTableDescrete(mvarNumberOfScaleTables)
        End If
    End Sub
    ''' <summary>
    ''' Adds an energy cost with the same find-or-append group rule as AddJctCost. The item is
    ''' tagged DataVersion 1 with the given format type, has its material fields set to "None", and
    ''' keeps start and stop times, whose units go into Dependent2Units.
    ''' </summary>
    Friend Function AddEnergyCost(ByRef NewCostFileName As String, ByRef NewRefersToType As Integer, ByRef NewFormatType As Integer, _
            ByRef NewRefersToName As String, ByRef NewName As String, _
            ByRef NewCostID As Integer, _
            ByRef NewIndependentUnits As String, ByRef NewDependentUnits As String, ByRef StartStopTimeUnits As String, ByRef NewTableUsage As Integer, ByRef NewCostValue As Single, _
            ByRef NewStartTime As Single, ByRef NewStopTime As Single, ByRef NewSizeTable As String, ByRef NewTimeTable As String) As Integer
        '********************************************************************************
        '* Purpose:  Adds an energy cost to the collection
        '*
        '*
        '* Assumes: Does NOT do range checking - this is done in validation
        '*
        '* Outputs: Returns the INDEX of the newly added item
        '********************************************************************************
        Dim GroupIndex As Integer
        Dim ItemIndex As Integer
        AddEnergyCost = 0
        If EXE_Mode Then On Error Resume Next
        GroupIndex = FindCostGroupIndex(NewRefersToName)
        If GroupIndex = 0 Then
            mvarNumberOfCostGroups = mvarNumberOfCostGroups + 1
            ReDim Preserve mvarCostGroup(mvarNumberOfCostGroups)
            mvarCostGroup(mvarNumberOfCostGroups) = New CostGroup
            GroupIndex = mvarNumberOfCostGroups
        Else
            ItemIndex = mvarCostGroup(GroupIndex).GetGroupCostItemIndex(NewCostID)
        End If
        mvarNumberOfCostItems = mvarNumberOfCostItems + 1
        ReDim Preserve mvarCostItem(mvarNumberOfCostItems)
        mvarCostItem(mvarNumberOfCostItems) = New CostItem
        With mvarCostItem(mvarNumberOfCostItems)
            .DataVersion = 1
            .FormatType = NewFormatType
            .Index = mvarNumberOfCostItems
            .GroupIndex = GroupIndex

            .CostFileName = NewCostFileName
            ' The description is the reference name itself, not the connected library description
            ' the other Add routines use, and the database index is looked up from it.
            .CostDBDesc = NewRefersToName
            .CostDBIndex = GetDBIndex(.CostDBDesc)

            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            .Name = NewName
            .CostID = NewCostID
            .CostType = GetObjectiveCostTypeFromID(NewCostID)
            .CostPer = GetCostPerFromID(NewCostID)
            .UsedByJct = DoesCostApplyTo(NewCostID, 1)
            .UsedByPipe = DoesCostApplyTo(NewCostID, 2)
            .IndependentUnits = NewIndependentUnits
            .DependentUnits = NewDependentUnits
            .Dependent2Units = StartStopTimeUnits
            .CostValue = NewCostValue
            .MaterialName = "None"
            .MaterialSize = "None"
            .MaterialType = "None"
            .TableUsage = NewTableUsage
            .SizeScaleTable = NewSizeTable
            .TimeScaleTable = NewTimeTable
            .StartTime = NewStartTime
            .StopTime = NewStopTime

        End With

        With mvarCostGroup(GroupIndex)
            .CostFileName = NewCostFileName
            .CostDBDesc = NewRefersToName
            .RefersToType = NewRefersToType
            .RefersToName = NewRefersToName
            'Return the global index of the added item
            AddEnergyCost = .AddCostItem(mvarCostItem(mvarNumberOfCostItems))

        End With
    End Function

    ''' <summary>
    ''' Reads the energy section named by header 15 and passes every record to AddEnergyCost with
    ''' RefersToType 8. Unlike the other readers, the cost type line is parsed without checking
    ''' iocode before deciding on conversion.
    ''' </summary>
    Friend Sub ReadAllEnergyCosts(ByRef CostDBFilename As String, ByRef FileNum As Integer, ByRef ConvertCostsToInternalUnits As Boolean, ByRef IsEncryptFile As Boolean)
        '*************************************************************************
        '* Purpose: Reads in the energy costs for a library into the
        '*           cost collection
        '*
        Dim CostUnitMultiplier As Single
        Dim ConvUnits As String
        Dim linetemp As String
        Dim IOVal As Integer
        Dim Rowtag As Integer
        Dim position As Integer
        Dim iocode As Integer
        Dim CostArraySize As Integer
        Dim CostType As Integer
        Dim CostPoint As Single
        Dim Tempstr As String
        Dim TempLoc As Integer
        Dim ObjFormatType As Integer
        Dim NewRefersToName As String
        Dim NewName As String
        Dim newCostID As Integer
        Dim NewIndependentUnits As String
        Dim NewDependentUnits As String
        Dim NewTableUsage As Integer
        Dim NewSizeTable As String
        Dim NewTimeTable As String
        Dim StartStopTimeUnits As String
        Dim StartTime As Single
        Dim StopTime As Single
        Dim jdx As Integer
        Dim SepMethod As Integer
        Dim LineIn As String
        If EXE_Mode Then On Error Resume Next
        position = 1
        SepMethod = 0
        If ConvertCostsToInternalUnits Then
            'Should be the same for all
            Tempstr = "[GENERAL]"
            LoadHeadingData(FileNum, Tempstr, IOVal, False, IsEncryptFile)
            If IOVal = 0 Then 'If did not find do not convert
                CostUnitMultiplier = 1.0#
            Else
                GetInputLine("CostType", iocode, linetemp, ConvUnits)
                CostType = CInteger(linetemp, False)
                If CostType <> 10 Then 'just use the default values there is nothing set in the db file
                    CostUnitMultiplier = 1.0#
                Else
                    GetInputLine("MonetaryUnits", iocode, linetemp, ConvUnits)
                    CostUnitMultiplier = Convert_To_USDollars(linetemp)
                End If
            End If
        Else
            CostUnitMultiplier = 1.0#
        End If
        'Look for the energy cost header
        FindHeading(FileNum, DatabaseObj(1).GetDBSectionHeader(15, False), iocode, False, IsEncryptFile)
        If iocode <> 0 Then
            'Heading was not found - skip this section
            Exit Sub
        End If
        ReadNumberOfItems(FileNum, "Number", CostArraySize, iocode, IsEncryptFile)
        If iocode <> 0 Then
            'didn't find the number line
            Exit Sub
        End If
        For jdx = 1 To CostArraySize
            If IsEncryptFile Then
                LineIn = GetEncryptLine(FileNum, 1, iocode)
            Else
                LineIn = LineInput(FileNum)
            End If
            position = 1
            ' A line holds a leading count, reference name, an integer, format type, name, cost
            ' ID, independent units, dependent units, start/stop time units, table usage, cost,
            ' size table, time table, start time and stop time.
            GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)

            GetStringData(LineIn, position, SepMethod, NewRefersToName, iocode, True)
            ' This integer is read only to move position past it, and Rowtag is overwritten.
            GetIntegerData(LineIn, position, SepMethod, Rowtag, iocode)
            GetIntegerData(LineIn, position, SepMethod, ObjFormatType, iocode)

            GetStringData(LineIn, position, SepMethod, NewName, iocode, True)
            NewName = AddFluidComma(NewName, True)

            GetIntegerData(LineIn, position, SepMethod, newCostID, iocode)
            GetStringData(LineIn, position, SepMethod, NewIndependentUnits, iocode, True)
            GetStringData(LineIn, position, SepMethod, NewDependentUnits, iocode, True)
            GetStringData(LineIn, position, SepMethod, StartStopTimeUnits, iocode, True)
            GetIntegerData(LineIn, position, SepMethod, NewTableUsage, iocode)

            GetSingleData(LineIn, position, SepMethod, CostPoint, iocode)
            CostPoint = CostPoint * CostUnitMultiplier
            GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
            NewSizeTable = AddFluidComma(Tempstr, True)
            GetStringData(LineIn, position, SepMethod, Tempstr, iocode, True)
            NewTimeTable = AddFluidComma(Tempstr, True)
            ' Start and stop times come last and are stored as read, without the cost multiplier.
            GetSingleData(LineIn, position, SepMethod, StartTime, iocode)
            GetSingleData(LineIn, position, SepMethod, StopTime, iocode)
            TempLoc = AddEnergyCost(CostDBFilename, 8, ObjFormatType, NewRefersToName, NewName, newCostID, NewIndependentUnits, NewDependentUnits, StartStopTimeUnits, NewTableUsage, CostPoint, StartTime, StopTime, NewSizeTable, NewTimeTable)
        Next jdx
    End Sub

End Class
