''' <summary>
''' Holds one category of fitting-loss items as a 1-based list of positions into the parent
''' manager's item collection, and groups those positions by each item's type and subtype name for
''' display. SetTypeInfo turns the flat list into a type table, a per-type subtype table and one
''' DynamicArray of positions per type/subtype pair. The combo, grid, tree, favorites and
''' array-building routines then walk that grouping in type, subtype, item order. FillLossCombo,
''' BuildLossItemArrays, FillLossGrid and FillLossTree rebuild the grouping only when no types are
''' recorded, so AddItem and DeleteItem leave it unchanged until SetTypeInfo runs again, either
''' directly or through ShiftLossItemIndexes. SetCategoryParentMrg has to be called before any
''' routine that looks items up, because every item is read through the parent manager.
''' </summary>
Friend Class FittingLossCategory
    ''' <summary>
    ''' Manager that owns the loss items. Every index stored in this class is a position in its
    ''' AddLossItem collection, and all item lookups go through it.
    ''' </summary>
    Private mvarParentMgr As CAddLossMgr

    Friend CategoryName As String
    Friend CategoryType As FittingLossItem.addlossCatEnum
    Private mvarCount As Integer
    ''' <summary>
    ''' 1-based list of this category's item positions in the parent manager. Slot 0 is unused, and
    ''' mvarCount gives the number of slots in use.
    ''' </summary>
    Private mvarLossItemIndex() As Integer
    Private mvarNumTypes As Integer
    ''' <summary>
    ''' Distinct type names, 1-based, in the order each first appears among the items. SetTypeInfo
    ''' fills it.
    ''' </summary>
    Private mvarTypeName() As String
    ''' <summary>
    ''' Number of distinct subtypes found for each type, indexed by type number.
    ''' </summary>
    Private mvarNumSubTypes() As Integer
    ''' <summary>
    ''' Current size of the second dimension of the two subtype tables. It grows whenever a type
    ''' gains more subtypes than any type before it.
    ''' </summary>
    Private mavrSubTypeArraySize As Integer
    ''' <summary>
    ''' Subtype name for each (type, subtype) pair. An empty name means the items have no subtype,
    ''' and the views show them directly under their type.
    ''' </summary>
    Private mvarSubTypeName(,) As String
    ''' <summary>
    ''' Maps each (type, subtype) pair to the number of its DynamicArray in mvarLossIndex.
    ''' </summary>
    Private mvarSubTypeDynArrayNum(,) As Integer
    Private mvarNumLossArrays As Integer
    ''' <summary>
    ''' One DynamicArray per type/subtype pair, 1-based. Each holds the manager positions of that
    ''' pair's items in list order.
    ''' </summary>
    Private mvarLossIndex() As DynamicArray

    ''' <summary>
    ''' Fills the combo with every grouped item, in type, subtype, item order. Each entry's data is
    ''' the item's position in the manager, not its ID.
    ''' </summary>
    Friend Sub FillLossCombo(ByRef LocalCombo As RENVEVIAComboBox, Optional ByRef ShowSourceLetter As Boolean = True)
        Dim i, j, k, ArrayNum, LossIndex As Integer
        Dim DisplayName As String
        Dim LocalItem As FittingLossItem

        ' When EXE_Mode is set, a runtime error skips to the next statement instead of ending the
        ' routine.
        If EXE_Mode Then On Error Resume Next

        ' Builds the grouping on first use. With no items the type count stays zero, so the empty
        ' grouping is simply rebuilt on each call.
        If mvarNumTypes = 0 Then
            SetTypeInfo()
        End If

        With LocalCombo
            .BindStart()
            For i = 1 To mvarNumTypes
                For j = 1 To mvarNumSubTypes(i)
                    ArrayNum = mvarSubTypeDynArrayNum(i, j)
                    For k = 1 To mvarLossIndex(ArrayNum).NumElements
                        LossIndex = mvarLossIndex(ArrayNum).Element(k)
                        LocalItem = mvarParentMgr.AddLossItem(LossIndex)
                        DisplayName = LocalItem.GetDisplayName(2, ShowSourceLetter)
                        .RENVEVIAListAdd(DisplayName, LossIndex)
                    Next k
                Next j
            Next i

            .BindEnd()

        End With
    End Sub

    ''' <summary>
    ''' Does the same walk as FillLossCombo, but writes into the caller's arrays. Texts and item IDs
    ''' go into slots 1 to NumItems, and slot 0 is unused.
    ''' </summary>
    Friend Sub BuildLossItemArrays(ByRef LossTextArray() As String, ByRef LossIDArray() As Integer, ByRef NumItems As Integer, _
                        Optional ByRef ShowSourceLetter As Boolean = True)
        Dim i, j, k, ArrayNum, LossIndex As Integer
        Dim DisplayName As String
        Dim LocalItem As FittingLossItem

        If EXE_Mode Then On Error Resume Next

        If mvarNumTypes = 0 Then
            SetTypeInfo()
        End If

        ' The arrays are sized by mvarCount, which gives room for every item as long as the
        ' grouping covers the whole list.
        ReDim LossTextArray(mvarCount)
        ReDim LossIDArray(mvarCount)
        NumItems = 0

        For i = 1 To mvarNumTypes
            For j = 1 To mvarNumSubTypes(i)
                ArrayNum = mvarSubTypeDynArrayNum(i, j)
                For k = 1 To mvarLossIndex(ArrayNum).NumElements
                    LossIndex = mvarLossIndex(ArrayNum).Element(k)
                    LocalItem = mvarParentMgr.AddLossItem(LossIndex)
                    DisplayName = LocalItem.GetDisplayName(2, ShowSourceLetter)
                    NumItems = NumItems + 1
                    LossTextArray(NumItems) = DisplayName
                    ' The ID array holds the item's ID, whereas FillLossCombo stores the manager
                    ' position as item data.
                    LossIDArray(NumItems) = mvarParentMgr.AddLossItem(LossIndex).ID
                Next k
            Next j
        Next i

    End Sub

    ''' <summary>
    ''' Appends a manager position to the list. The type grouping is not touched, so the new item
    ''' appears in the grouped views only after SetTypeInfo runs again.
    ''' </summary>
    Friend Sub AddItem(ByRef LossIndex As Integer)

        If EXE_Mode Then On Error Resume Next

        mvarCount = mvarCount + 1
        ReDim Preserve mvarLossItemIndex(mvarCount)
        mvarLossItemIndex(mvarCount) = LossIndex
    End Sub


    ''' <summary>
    ''' Default property. ListIndex is a 1-based position in this category's list, and the result is
    ''' the manager's item at the stored position. When ListIndex is outside 1 to count, the result
    ''' is Nothing.
    ''' </summary>
    Default Friend ReadOnly Property AddLossItem(ByVal ListIndex As Integer) As FittingLossItem
        Get
            Dim LossIndex As Integer

            If EXE_Mode Then On Error Resume Next

            '''mvarCount = 0 if no loss items in category

            If ListIndex > 0 And ListIndex <= mvarCount Then
                LossIndex = mvarLossItemIndex(ListIndex)
                AddLossItem = mvarParentMgr.AddLossItem(LossIndex)
            End If

        End Get
    End Property

    Friend ReadOnly Property count() As Integer
        Get
            count = mvarCount
        End Get
    End Property

    Friend ReadOnly Property NumTypes() As Integer
        Get
            NumTypes = mvarNumTypes
        End Get
    End Property

    Friend ReadOnly Property TypeName(ByVal Index As Integer) As String
        Get
            If Index > 0 And Index <= mvarNumTypes Then
                TypeName = mvarTypeName(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sets the parent manager that every lookup in this class goes through.
    ''' </summary>
    Friend Sub SetCategoryParentMrg(ByRef LocalMgr As CAddLossMgr)

        If EXE_Mode Then On Error Resume Next

        mvarParentMgr = Nothing
        mvarParentMgr = LocalMgr
    End Sub

    ''' <summary>
    ''' Resets the grouping built by SetTypeInfo and keeps the item list itself.
    ''' </summary>
    Private Sub ClearInfo()
        Dim k As Integer

        If EXE_Mode Then On Error Resume Next

        mvarNumTypes = 0
        mvarTypeName = Nothing
        mvarNumSubTypes = Nothing
        mvarSubTypeName = Nothing
        mvarSubTypeDynArrayNum = Nothing
        ' Releases each DynamicArray before dropping the array that holds them.
        For k = 1 To mvarNumLossArrays
            mvarLossIndex(k) = Nothing
        Next k
        mvarLossIndex = Nothing

        mvarNumLossArrays = 0

    End Sub

    ''' <summary>
    ''' Removes the entry equal to LossIndex by copying each later entry down one slot and then
    ''' shrinking the array. Example: with list 5, 8, 9 and LossIndex 8, slot 2 matches, slot 3's 9
    ''' moves into slot 2, count becomes 2 and the list reads 5, 9.
    ''' </summary>
    Friend Sub DeleteItem(ByRef LossIndex As Integer)
        Dim i As Integer
        Dim Deleting As Boolean
        If EXE_Mode Then On Error Resume Next

        Deleting = False
        For i = 1 To mvarCount
            If mvarLossItemIndex(i) = LossIndex Then
                Deleting = True
            ElseIf Deleting Then
                mvarLossItemIndex(i - 1) = mvarLossItemIndex(i)
            End If
        Next i
        mvarCount = mvarCount - 1

        ' Keeping count + 1 slots preserves the unused slot 0.
        ReDim Preserve mvarLossItemIndex(mvarCount)
    End Sub

    ''' <summary>
    ''' Fills the combo with geometry options, using each geometry's enum number as the item data.
    ''' With ShowAll, every value from None up to 9 is listed. Otherwise the list holds None (data
    ''' 0) plus only the geometries that suit this category.
    ''' </summary>
    Friend Sub FillGeometryComboForCategory(ByRef LocalCombo As RENVEVIAComboBox, Optional ByRef ShowAll As Boolean = False)
        Dim LocalGeometry As FittingLossItem.addlossGeometryEnum

        If EXE_Mode Then On Error Resume Next

        With LocalCombo
            .BindStart()
            If ShowAll Then
                For LocalGeometry = FittingLossItem.addlossGeometryEnum.addlossGeometryNone To 9
                    .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(LocalGeometry), LocalGeometry)
                Next LocalGeometry
            Else
                'Fill combo according to category.
                .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryNone), 0)

                ' Categories not matched here, such as flange, get only the None entry.
                Select Case CategoryType
                    Case FittingLossItem.addlossCatEnum.addlossCatElbow
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryAngle), 1)
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryPipeSize), 9)
                    Case FittingLossItem.addlossCatEnum.addlossCatValve
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryAngle), 1)
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryPctOpen), 2)
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryL_D), 4)
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryPipeSize), 9)
                    Case FittingLossItem.addlossCatEnum.addlossCatChkValve
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryAngle), 1)
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryPipeSize), 9)
                    Case FittingLossItem.addlossCatEnum.addlossCatOrifice
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryAreaRatio), 3)
                    Case FittingLossItem.addlossCatEnum.addlossCatEntExit
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryR_D), 5)
                    Case FittingLossItem.addlossCatEnum.addlossCatOther
                        .RENVEVIAListAdd(mvarParentMgr.GetGeometryTextFromNumber(FittingLossItem.addlossGeometryEnum.addlossGeometryAreaRatio), 3)
                End Select
            End If

            .BindEnd()

            'Make selection.
            If .RENVEVIAList.Count > 0 Then .SelectedItem = .RENVEVIAList(0)
        End With

    End Sub

    ''' <summary>
    ''' Reports whether any grouped item is marked as a favorite and stops at the first one found.
    ''' It walks the grouping without rebuilding it, so it returns False if SetTypeInfo has not run.
    ''' </summary>
    Friend Function IsAFavoriteSelected() As Boolean
        Dim i, j, k, ArrayNum, LossIndex As Integer

        If EXE_Mode Then On Error Resume Next

        For i = 1 To mvarNumTypes
            For j = 1 To mvarNumSubTypes(i)
                ArrayNum = mvarSubTypeDynArrayNum(i, j)
                For k = 1 To mvarLossIndex(ArrayNum).NumElements
                    LossIndex = mvarLossIndex(ArrayNum).Element(k)
                    If mvarParentMgr.AddLossItem(LossIndex).IsFavorite Then
                        Return True
                    End If
                Next k
            Next j
        Next i

        Return False

    End Function

    ''' <summary>
    ''' Fills an outline grid with level 1 rows for types, level 2 rows for named subtypes and level
    ''' 3 rows for items. RowData tags each row as "t&lt;type&gt;", "t&lt;type&gt;s&lt;subtype&gt;"
    ''' or "i&lt;manager position&gt;", so handlers can tell the row kinds apart. Column 0 cell data
    ''' holds a source letter, and type and subtype rows use the letter for the not-used source.
    ''' </summary>
    Friend Sub FillLossGrid(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        Dim i, j, k, ArrayNum, LossIndex As Integer
        Dim DisplayName As String
        Dim GridCols As Integer
        Dim LocalItem As FittingLossItem

        If EXE_Mode Then On Error Resume Next

        If mvarNumTypes = 0 Then
            SetTypeInfo()
        End If

        'number of columns to display
        GridCols = 3
        With LocalGrid
            'clear current contents
            .OutlineCol = 0
            ' Leaving one row for the header clears every data row. Cols = GridCols + 1 gives
            ' columns 0 to 3: type, quantity, total K and favorite.
            .Rows = 1
            .Cols = GridCols + 1

            'add titles
            .TextMatrix(0, 0) = "Type"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, 0, 0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .TextMatrix(0, 1) = "Quantity"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, 0, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            ' Flange categories hide the Total K column.
            If CategoryType = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                .ColHidden(2) = True
            Else
                .TextMatrix(0, 2) = "Total K"
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, 0, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            End If
            .TextMatrix(0, 3) = "Favorite"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, 0, 3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter


            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple

            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse

            For i = 1 To mvarNumTypes
                ArrayNum = mvarSubTypeDynArrayNum(i, 1)
                LossIndex = mvarLossIndex(ArrayNum).Element(1)

                .AddItem("")
                .TextMatrix(.Rows - 1, 0) = mvarTypeName(i)
                .RowData(.Rows - 1) = "t" & ToSTR(i)
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.Yellow
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, .Rows - 1, 0) = True
                .IsSubtotal(.Rows - 1) = True
                .RowOutlineLevel(.Rows - 1) = 1
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, .Rows - 1, 0) = mvarParentMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceNotUsed)

                For j = 1 To mvarNumSubTypes(i)
                    DisplayName = mvarSubTypeName(i, j)
                    ' Subtype rows are added only for named subtypes, so items with an empty
                    ' subtype sit right after their type row.
                    If EmptyString(DisplayName) = False Then
                        .AddItem("")
                        .TextMatrix(.Rows - 1, 0) = DisplayName
                        .RowData(.Rows - 1) = "t" & ToSTR(i) & "s" & ToSTR(j)
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = SystemColors.ButtonFace
                        .IsSubtotal(.Rows - 1) = True
                        .RowOutlineLevel(.Rows - 1) = 2
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, .Rows - 1, 0) = mvarParentMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceNotUsed)
                    End If

                    ArrayNum = mvarSubTypeDynArrayNum(i, j)
                    For k = 1 To mvarLossIndex(ArrayNum).NumElements
                        LossIndex = mvarLossIndex(ArrayNum).Element(k)
                        LocalItem = mvarParentMgr.AddLossItem(LossIndex)
                        DisplayName = LocalItem.GetDisplayName(3, True)

                        .AddItem("")
                        .TextMatrix(.Rows - 1, 0) = DisplayName
                        .RowData(.Rows - 1) = "i" & ToSTR(LossIndex)
                        .IsSubtotal(.Rows - 1) = True
                        .RowOutlineLevel(.Rows - 1) = 3
                        ' The favorite column is a check box that reflects the item's IsFavorite
                        ' flag.
                        If mvarParentMgr.AddLossItem(LossIndex).IsFavorite Then
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 3) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                        Else
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 3) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                        End If
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, .Rows - 1, 0) = mvarParentMgr.GetSourceLetterFromNumber(mvarParentMgr.AddLossItem(LossIndex).Source)
                        ' Item rows get a grey background in column 0 and column 2.
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, 0) = Color.LightGray
                        If .Cols > 2 Then
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Rows - 1, 2, .Rows - 1, 2) = Color.LightGray
                        End If

                    Next k
                Next j
            Next i

            ' Sizes columns 0 through GridCols - 2, which is 0 to 1.
            .AutoSize(0, GridCols - 2)

        End With


    End Sub

    ''' <summary>
    ''' Lists the named subtypes of type LocalType, each with its subtype number as data. With
    ''' AddNoneText, a "None" entry with data 0 comes first, and the first entry is selected. This
    ''' routine does not build the grouping, so LocalType must lie between 1 and NumTypes of a
    ''' grouping that already exists.
    ''' </summary>
    Friend Function FillLossSubTypeCombo(ByRef LocalCombo As RENVEVIAComboBox, ByRef LocalType As Integer, ByRef AddNoneText As Boolean)
        Dim i As Integer
        Dim DisplayName As String

        If EXE_Mode Then On Error Resume Next

        With LocalCombo
            .BindStart()
            If AddNoneText Then .RENVEVIAListAdd("None", 0)

            For i = 1 To mvarNumSubTypes(LocalType)
                DisplayName = mvarSubTypeName(LocalType, i)
                If EmptyString(DisplayName) = False Then .RENVEVIAListAdd(DisplayName, i)
            Next i

            .BindEnd()

            'Make selection.
            If .RENVEVIAList.Count > 0 Then .SelectedItem = .RENVEVIAList(0)
        End With

    End Function

    ''' <summary>
    ''' Adds the category as a root node keyed "C&lt;category&gt;", then type nodes "…T&lt;n&gt;",
    ''' named subtype nodes "…S&lt;m&gt;" and item nodes "…I&lt;manager position&gt;", each under
    ''' its parent key. Example: category 2, type 1, subtype 3 and position 17 give the key
    ''' C2T1S3I17.
    ''' </summary>
    Friend Sub FillLossTree(ByRef LocalTree As System.Windows.Forms.TreeView)
        Dim NodeKey, TypeKey, SubTypeKey, ItemKey As String
        Dim ItemNode As System.Windows.Forms.TreeNode
        Dim TypeNode As System.Windows.Forms.TreeNode
        Dim SubTypeNode As System.Windows.Forms.TreeNode
        Dim LocalItem As FittingLossItem
        Dim TypeNum, SubTypeNum, ItemNum As Integer
        Dim LocalSubType As String
        Dim ArrayNum, LossIndex As Integer

        If EXE_Mode Then On Error Resume Next

        ' An empty category adds no node at all, not even the category node.
        If mvarCount = 0 Then Exit Sub

        If mvarNumTypes = 0 Then
            SetTypeInfo()
        End If

        With LocalTree
            'Add category node.
            NodeKey = "C" & ToSTR(CategoryType)
            ItemNode = .Nodes.Add(NodeKey, CategoryName)
            'Add type node.
            For TypeNum = 1 To mvarNumTypes
                TypeKey = NodeKey & "T" & ToSTR(TypeNum)
                TypeNode = AddNodeToTreeView(LocalTree, NodeKey, TypeKey, mvarTypeName(TypeNum), -1, Nothing)
                For SubTypeNum = 1 To mvarNumSubTypes(TypeNum)
                    LocalSubType = mvarSubTypeName(TypeNum, SubTypeNum)
                    If EmptyString(LocalSubType) = False Then
                        SubTypeKey = TypeKey & "S" & ToSTR(SubTypeNum)
                        SubTypeNode = AddNodeToTreeView(LocalTree, TypeKey, SubTypeKey, LocalSubType, -1, Nothing)
                    Else
                        SubTypeKey = TypeKey   '' sub type = type, used in case of only one sub type
                    End If

                    'Add items.
                    ArrayNum = mvarSubTypeDynArrayNum(TypeNum, SubTypeNum)
                    For ItemNum = 1 To mvarLossIndex(ArrayNum).NumElements
                        LossIndex = mvarLossIndex(ArrayNum).Element(ItemNum)
                        ItemKey = SubTypeKey & "I" & ToSTR(LossIndex)
                        ItemNode = AddNodeToTreeView(LocalTree, SubTypeKey, ItemKey, mvarParentMgr.AddLossItem(LossIndex).GetDisplayName(3, True), -1, Nothing)
                    Next ItemNum
                Next SubTypeNum
            Next TypeNum
        End With

    End Sub

    ''' <summary>
    ''' Lists each type name with its type number as data, after an optional "All Types" entry with
    ''' data 0. It reads the grouping without building it.
    ''' </summary>
    Friend Sub FillLossTypeCombo(ByRef LocalCombo As RENVEVIAComboBox, ByRef AddAllText As Boolean)
        Dim i As Integer

        With LocalCombo
            .BindStart()
            If AddAllText Then .RENVEVIAListAdd("All Types", 0)

            For i = 1 To mvarNumTypes
                .RENVEVIAListAdd(mvarTypeName(i), i)
            Next i

            'add a generic name if there are no items
            If .RENVEVIAList.Count = 0 Then .RENVEVIAListAdd("User Type", 0)

            .BindEnd()
        End With
    End Sub

    ''' <summary>
    ''' Returns 0 when ListIndex is outside 1 to count.
    ''' </summary>
    Friend Function LossItemIndex(ByRef ListIndex As Integer) As Integer

        'returns the subscripted position in the overall array contained
        '   in the manager class

        If ListIndex > 0 And ListIndex <= mvarCount Then
            LossItemIndex = mvarLossItemIndex(ListIndex)
        End If

    End Function

    Friend Sub SetTypeInfo()
        'Build all arrays needed for combos and tree views.
        'This routine will be called from the various "Fill" routines
        '   for combos, trees, etc. if the info is not up to date.
        Dim LocalType As String
        Dim LocalSubType As String
        Dim TypeNum As Integer
        Dim SubTypeNum As Integer
        Dim i As Integer
        Dim ItemNum As Integer

        If EXE_Mode Then On Error Resume Next

        'Clear old info in arrays.
        ClearInfo()

        'Count the number of types.
        For ItemNum = 1 To mvarCount
            ' First pass: collects the distinct type names in order of first appearance, matching
            ' names by plain string equality.
            LocalType = mvarParentMgr.AddLossItem(mvarLossItemIndex(ItemNum)).AddLossType
            TypeNum = 0
            For i = 1 To mvarNumTypes
                If LocalType = mvarTypeName(i) Then
                    TypeNum = i
                    Exit For
                End If
            Next i

            'Type name not currently in array
            If TypeNum = 0 Then
                mvarNumTypes = mvarNumTypes + 1
                ReDim Preserve mvarTypeName(mvarNumTypes)
                mvarTypeName(mvarNumTypes) = LocalType
            End If
        Next ItemNum

        'Count the number of subtypes in each type.
        ReDim mvarNumSubTypes(mvarNumTypes)
        ' Second pass. Example: items typed A/x, B/y, A/z, A/x give types A and B. Type A gets
        ' subtypes x (array 1) and z (array 3), type B gets y (array 2), and array 1 holds the
        ' positions of the first and fourth items.
        mavrSubTypeArraySize = 1
        ReDim mvarSubTypeName(mvarNumTypes, mavrSubTypeArraySize)
        ReDim mvarSubTypeDynArrayNum(mvarNumTypes, mavrSubTypeArraySize)
        mvarNumLossArrays = 0
        For ItemNum = 1 To mvarCount
            LocalType = mvarParentMgr.AddLossItem(mvarLossItemIndex(ItemNum)).AddLossType
            TypeNum = 0
            For i = 1 To mvarNumTypes
                If LocalType = mvarTypeName(i) Then
                    TypeNum = i
                    Exit For
                End If
            Next i
            ' The type is found here because the first pass recorded the type of each item.
            If TypeNum > 0 Then
                'Check the name of each subtype.
                LocalSubType = mvarParentMgr.AddLossItem(mvarLossItemIndex(ItemNum)).AddLossSubType
                SubTypeNum = 0
                For i = 1 To mvarNumSubTypes(TypeNum)
                    If LocalSubType = mvarSubTypeName(TypeNum, i) Then
                        SubTypeNum = i
                        Exit For
                    End If
                Next i
                If SubTypeNum = 0 Then
                    'New subtype.  Save name and increment counter.
                    mvarNumSubTypes(TypeNum) = mvarNumSubTypes(TypeNum) + 1
                    SubTypeNum = mvarNumSubTypes(TypeNum)
                    If SubTypeNum > mavrSubTypeArraySize Then
                        mavrSubTypeArraySize = SubTypeNum
                        ' ReDim Preserve can change only the last dimension, which is why the type
                        ' count is fixed as the first dimension before this loop.
                        ReDim Preserve mvarSubTypeName(mvarNumTypes, mavrSubTypeArraySize)
                        ReDim Preserve mvarSubTypeDynArrayNum(mvarNumTypes, mavrSubTypeArraySize)
                    End If
                    mvarSubTypeName(TypeNum, SubTypeNum) = LocalSubType
                    'Increment number of dynamic arrays to hold loss indexes.
                    mvarNumLossArrays = mvarNumLossArrays + 1
                    ReDim Preserve mvarLossIndex(mvarNumLossArrays)
                    mvarLossIndex(mvarNumLossArrays) = New DynamicArray
                    mvarSubTypeDynArrayNum(TypeNum, SubTypeNum) = mvarNumLossArrays
                End If
                'Add loss index to dynamic array.
                mvarLossIndex(mvarSubTypeDynArrayNum(TypeNum, SubTypeNum)).AddElement(mvarLossItemIndex(ItemNum), -1)
            End If
        Next ItemNum

    End Sub

    Friend Sub ShiftLossItemIndexes(ByRef LossIndex As Integer)
        'Recalculates loss item indexes and rebuilds type arrays after
        '   a loss item has been deleted from the LossItems collection in the manager class
        Dim ItemNum As Integer

        If EXE_Mode Then On Error Resume Next

        'Decrement loss index if it comes after the index of the one deleted.
        For ItemNum = 1 To mvarCount
            ' Example: after the manager removes position 4, stored positions 2, 5 and 7 become 2,
            ' 4 and 6. An entry equal to 4 is left as it is, so removing it from this category is
            ' a separate DeleteItem call.
            If mvarLossItemIndex(ItemNum) > LossIndex Then
                mvarLossItemIndex(ItemNum) = mvarLossItemIndex(ItemNum) - 1
            End If
        Next ItemNum

        'Rebuild type arrays
        SetTypeInfo()

    End Sub

    ''' <summary>
    ''' Builds "count,id,id…" from the IDs of favorite items in grouped order. Example: favorites
    ''' with IDs 12 and 30 give "2,12,30", and no favorites give "0". It reads the grouping without
    ''' rebuilding it.
    ''' </summary>
    Friend Function BuildFavoriteString() As String
        Dim i, j, k, ArrayNum, LossIndex As Integer
        Dim NumFavorites As Integer
        Dim ReturnString As String

        If EXE_Mode Then On Error Resume Next

        For i = 1 To mvarNumTypes
            For j = 1 To mvarNumSubTypes(i)
                ArrayNum = mvarSubTypeDynArrayNum(i, j)
                For k = 1 To mvarLossIndex(ArrayNum).NumElements
                    LossIndex = mvarLossIndex(ArrayNum).Element(k)
                    If mvarParentMgr.AddLossItem(LossIndex).IsFavorite Then
                        NumFavorites = NumFavorites + 1
                        ReturnString = ReturnString & "," & mvarParentMgr.AddLossItem(LossIndex).ID.ToString()
                    End If
                Next k
            Next j
        Next i

        ' The count is prefixed only after the loop, once it is known.
        ReturnString = NumFavorites.ToString() & ReturnString

        Return ReturnString

    End Function

    ''' <summary>
    ''' Reads the format that BuildFavoriteString writes: a count, then that many IDs, each read by
    ''' GetIntegerData as it advances DataPosition. Each ID found in the manager marks its item as a
    ''' favorite. IDs with no matching item are skipped, and items not listed keep their current
    ''' flag. This routine sets no EXE_Mode error handler.
    ''' </summary>
    Friend Sub ParseFavoriteString(ByVal DataString As String)
        Dim NumFavorites As Integer
        Dim DataPosition As Integer = 1
        Dim Separator As Integer = 0
        Dim BlankTextAllowed As Integer
        Dim i As Integer
        Dim LocalID As Integer
        Dim LocalLossIndex As Integer

        GetIntegerData(DataString, DataPosition, Separator, NumFavorites, BlankTextAllowed)
        For i = 1 To NumFavorites
            GetIntegerData(DataString, DataPosition, Separator, LocalID, BlankTextAllowed)
            LocalLossIndex = mvarParentMgr.GetAddLossIndex(LocalID)
            ' A result of 0 or less means the manager has no item with that ID.
            If LocalLossIndex > 0 Then
                mvarParentMgr.AddLossItem(LocalLossIndex).IsFavorite = True

            End If
        Next i
    End Sub

    ''' <summary>
    ''' Drops the grouping and the reference to the parent manager.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()

        ClearInfo()
        mvarParentMgr = Nothing

    End Sub
End Class
