' Builds the sizing-summary form's icon lists, drives expand and collapse of the diagram tree,
' sends F1 to the help button, and finds which optimized junctions and pipes are linked to a given
' cost database. The category stored on ComponentData.DatabaseObj(DBIndex) chooses how a link is
' confirmed. Categories 2 and 3 look up a text key in a cost database. Category 5 accepts any
' element that reports the database as used. Category 4 looks for a base cost item of that
' database whose ObjTag maps back to the element. The junction check and the junction tree loader
' share the same filters, so a database that passes the check yields at least one node when
' loaded; the check stops at its first hit, while the loader adds one node to TVW_CostDBs under
' SectionKey for each matching junction.
Imports System.Windows.Forms
Imports System.Xml.Serialization

Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraSpreadsheet.Model

Partial Friend Class SizingSummary_Form
    Inherits System.Windows.Forms.Form
    ' Database categories as stored in DatabaseObject.DBCategory; the numbers follow the tests in
    ' CostSummary_Form (2, 3 item tables, 4 base cost table, 5 linked without per-item entries).
    Private Enum DatabaseCategoryEnum
        CostDBCtgryJctCostByItemTable = 2
        CostDBCtgryJctCostByItemGrid = 3
        CostDBCtgryJctCostByGlobalTable = 4
        CostDBCtgryJctRules = 5
        ''' <summary>
        ''' The pipe members reuse the numbers 2 to 4, so each is equal to the junction member with
        ''' the same number, and the pipe routine's Select Case matches the same stored category
        ''' values as the junction routines.
        ''' </summary>
        CostDBCtgryPipeCostByItemTable = 2
        CostDBCtgryPipeCostByItemGrid = 3
        CostDBCtgryPipeCostByGlobalTable = 4
    End Enum

#Region " Variables "

#End Region

#Region " Setup Routines "

    ''' <summary>
    ''' Sets up the four image lists the summary views draw from; images are addressed by their
    ''' position, so inserting an entry shifts the index of every image after it.
    ''' </summary>
    Private Sub SetOptSummaryImages()

        CostDBIcons.ColorDepth = ColorDepth.Depth32Bit
        RangeSetIcons.ColorDepth = ColorDepth.Depth32Bit
        LinkingIcons.ColorDepth = ColorDepth.Depth32Bit
        ConstraintSetIcons.ColorDepth = ColorDepth.Depth32Bit

        ' Pixels of pure white in the bitmaps added below are drawn as transparent.
        CostDBIcons.TransparentColor = Color.White
        RangeSetIcons.TransparentColor = Color.White
        LinkingIcons.TransparentColor = Color.White
        ConstraintSetIcons.TransparentColor = Color.White

        ' Resulting layout: indexes 0 to 4 are the definition images, 5 to 9 the sizing-option
        ' images, and 10 the canceled-sizing image.
        With CostDBIcons
            ' Each list is filled only while it is empty, so calling this routine again neither
            ' duplicates images nor moves their indexes.
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_CostItem) ' Definitions
                .Images.Add(My.Resources.COSTDB_PipeCost)
                .Images.Add(My.Resources.COSTDB_JctCost)
                .Images.Add(My.Resources.COSTDB_AddLossCost)
                .Images.Add(My.Resources.COSTDB_FlangeCost)
                .Images.Add(My.Resources.COSTDB_PipeRangeSet) ' Sizing Options
                .Images.Add(My.Resources.COSTDB_Pipe)
                .Images.Add(My.Resources.COSTDB_AddLoss)
                .Images.Add(My.Resources.COSTDB_Junction)
                .Images.Add(My.Resources.OptSumry_EnergyCost)
                .Images.Add(My.Resources.aft16_cancel) ' Canceled Sizing
            End If
        End With

        ' Indexes 0 to 2 are range-set, pipe range-set and pipe images, and 3 is the canceled
        ' image.
        With RangeSetIcons
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_RangeSets)
                .Images.Add(My.Resources.COSTDB_PipeRangeSet)
                .Images.Add(My.Resources.COSTDB_Pipe)
                .Images.Add(My.Resources.aft16_cancel) ' Canceled Sizing
            End If
        End With

        With LinkingIcons
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_Pipe)
                .Images.Add(My.Resources.COSTDB_LinkBasis)
                .Images.Add(My.Resources.COSTDB_LinkError)
                .Images.Add(My.Resources.COSTDB_LinkedPipe)
                .Images.Add(My.Resources.COSTDB_DependentDesign)
                ' Index 5 repeats the link-error image already at index 2, so either index shows
                ' the same icon.
                .Images.Add(My.Resources.COSTDB_LinkError)
            End If
        End With

        ' Indexes 0 to 4 are constraint-set images and 5 to 8 the pipe, pump, control valve and
        ' junction element images.
        With ConstraintSetIcons
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_PipeConstraints)
                .Images.Add(My.Resources.COSTDB_PumpConstraints)
                .Images.Add(My.Resources.COSTDB_CVConstraints)
                .Images.Add(My.Resources.COSTDB_JctConstraints)
                .Images.Add(My.Resources.TabIcon_Constraints)
                .Images.Add(My.Resources.COSTDB_Pipe)
                .Images.Add(My.Resources.COSTDB_Pump)
                .Images.Add(My.Resources.COSTDB_ControlValve)
                .Images.Add(My.Resources.COSTDB_Junction)
            End If
        End With

    End Sub

#End Region

#Region " Tree Controls "

    ''' <summary>
    ''' Each tree routine uses the same order: clear the diagram document, change the expansion
    ''' state, then call Layout to place the nodes again; this one passes False to collapse every
    ''' node at the requested detail level.
    ''' </summary>
    Private Sub CollapseTree(ByVal ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)
        DiagramTree1.Doc.Clear()
        DiagramTree1.ExpandCollapseNodesAll(False, ExpandorCollapseDetail)
        DiagramTree1.Doc.Layout()
    End Sub

    Private Sub ExpandNode(ByVal ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)
        DiagramTree1.Doc.Clear()
        ' Only a DiagramTreeNode can be expanded here; if the first selected item is anything
        ' else, the document is still cleared and laid out again, but no expansion is changed.
        If TypeOf DiagramTree1.Selection.First Is DiagramTreeNode Then DiagramTree1.ExpandSingleNode(DiagramTree1.Selection.First, ExpandorCollapseDetail)
        DiagramTree1.Doc.Layout()
    End Sub

    ''' <summary>
    ''' Same order as CollapseTree, but passes True so every node is expanded.
    ''' </summary>
    Private Sub ExpandTree(ByVal ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)
        DiagramTree1.Doc.Clear()
        DiagramTree1.ExpandCollapseNodesAll(True, ExpandorCollapseDetail)
        DiagramTree1.Doc.Layout()
    End Sub

#End Region

#Region " Events "

    Private Sub OptSummaryForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 shifts the modifier flags from the high word of KeyData down
        ' to small numbers; for example, Ctrl (&H20000) plus Shift (&H10000) gives 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Modifiers must equal Control alone, so Ctrl+Shift+K does not match this branch.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then 'Block Edit
        ElseIf KeyCode = Keys.F1 Then
            ' Calls the help button's Click handler directly, passing the button as sender, so F1
            ' behaves the same as clicking Help.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub

#End Region

#Region " DataBase Links "

    ''' <summary>
    ''' Returns True as soon as one optimized junction is found linked to
    ''' ComponentData.DatabaseObj(DBIndex) under that database's category rules, and False
    ''' otherwise; LoadJctCostsDBLinks repeats the same tests to build the tree nodes.
    ''' </summary>
    Private Function CheckJctCostsDBLinks(ByRef DBIndex As Integer, ByRef FieldNum As Integer) As Boolean

        ' When EXE_Mode is set, runtime errors are not thrown to the caller; execution resumes at
        ' the statement after the one that failed.
        If EXE_Mode Then On Error Resume Next
        Dim CostOK As Boolean
        Dim TempNode As TreeNode
        ' Junctions are matched to the database by this description text, which is the value
        ' passed to IsCostDBUsed and to every DoesCostForObjectExist lookup.
        Dim DBName As String = ComponentData.DatabaseObj(DBIndex).Description

        Dim JctIndx As Integer

        Dim KeyString As String
        Dim i As Integer
        Dim CostItemIndex As Integer
        With ComponentData.DatabaseObj(DBIndex)
            Select Case .DBCategory
                ' Item table or grid: a linked junction counts only if the cost database holds an
                ' entry keyed by its type text and custom name; type text T and name N give the
                ' key "T, N".
                Case DatabaseCategoryEnum.CostDBCtgryJctCostByItemTable, DatabaseCategoryEnum.CostDBCtgryJctCostByItemGrid
                    ' j walks positions 1 to MaxJctIndex of JctIndexes, and JctIndx is the
                    ' junction's actual index into JctObj.
                    For j As Integer = 1 To MaxJctIndex
                        JctIndx = JctIndexes(j)
                        With JctObj(JctIndx)
                            ' Junctions with an optimization level below 2 are never counted as
                            ' linked.
                            If .JctOptimizationLevel >= 2 Then
                                'look for cost data linking
                                If .IsCostDBUsed(DBName) Then
                                    KeyString = ComponentData.JunctionTypeText(.JctType) & ", " & .CustomName
                                    If ComponentData.JctCostDatabase.DoesCostForObjectExist(KeyString, ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                        Return True
                                    End If
                                    ' Reached only when the plain key fails: for a pump with more
                                    ' than one configuration and PumpType 0, a space and the text
                                    ' of the current configuration are appended, and the lookup is
                                    ' tried again, so "T, N" becomes "T, N <config text>".
                                    If .JctType = JunctionTypeEnum.PUMP Then
                                        If .JPump.NumConfigs > 1 And .JPump.PumpType = 0 Then
                                            KeyString &= " " & CommonStrings.BuildPumpConfigReferToText(.JPump.PumpConfig(.JPump.CurrentConfig))
                                            If ComponentData.JctCostDatabase.DoesCostForObjectExist(KeyString, ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                                Return True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End With
                    Next

                ' Rules category: no per-item data is needed, so the first optimized junction that
                ' reports this database as used is enough; IsCostDBUsed receives True here and
                ' False in the base-cost-table branch.
                Case DatabaseCategoryEnum.CostDBCtgryJctRules
                    For j As Integer = 1 To MaxJctIndex
                        JctIndx = JctIndexes(j)
                        With JctObj(JctIndx)
                            If .JctOptimizationLevel >= 2 Then
                                'look for cost data linking
                                If .IsCostDBUsed(DBName, True) Then
                                    ' Assigning the function name and then exiting returns True,
                                    ' the same as Return True.
                                    CheckJctCostsDBLinks = True
                                    Exit Function
                                End If
                            End If
                        End With
                    Next

                ' Base cost table: every cost item in the junction cost database is scanned; an
                ' item counts only if it is a base cost, belongs to this DBIndex, and its ObjTag
                ' maps back to this junction through JctIndexFromTag. For example, if junction 7
                ' is linked and one such item's tag gives 7, the result is True.
                Case DatabaseCategoryEnum.CostDBCtgryJctCostByGlobalTable
                    For j As Integer = 1 To MaxJctIndex
                        JctIndx = JctIndexes(j)
                        With JctObj(JctIndx)
                            If .JctOptimizationLevel >= 2 Then
                                'look for cost data linking
                                If .IsCostDBUsed(DBName, False) Then
                                    With ComponentData.JctCostDatabase
                                        For i = 1 To .NumberOfCostItems
                                            If Not (.CostItem(i).IsKBaseCost And .CostItem(i).CostDBIndex = DBIndex) Then Continue For
                                            CostItemIndex = JctIndexFromTag(.CostItem(i).ObjTag)
                                            If Not (JctIndx = CostItemIndex) Then Continue For
                                            'found
                                            CheckJctCostsDBLinks = True
                                            Exit Function
                                        Next
                                    End With
                                End If
                            End If
                        End With
                    Next
            End Select
        End With

        ' Reached when no junction qualifies, or when the category is none of 2, 3, 4 or 5.
        Return False

    End Function

    ''' <summary>
    ''' Adds one child node under SectionKey in TVW_CostDBs for each optimized junction that
    ''' CheckJctCostsDBLinks's tests accept. Node keys are SectionKey, then "-j", then the junction
    ''' index, so each junction has its own key within the section. Only the item table or grid
    ''' branch marks junctions that lack data.
    ''' </summary>
    Private Sub LoadJctCostsDBLinks(ByRef DBIndex As Integer, ByRef FieldNum As Integer, ByRef SectionKey As String)

        If EXE_Mode Then On Error Resume Next

        Dim TempNode As TreeNode
        Dim DBName As String = ComponentData.DatabaseObj(DBIndex).Description

        Dim Key As String
        Dim JctIndx As Integer
        Dim KeyString As String
        Dim TwoTreeNode As Boolean
        Dim i As Integer
        Dim CostItemIndex As Integer
        Dim TagNode As DiagramTreeNode

        With ComponentData.DatabaseObj(DBIndex)
            Select Case .DBCategory

                Case DatabaseCategoryEnum.CostDBCtgryJctCostByItemTable, DatabaseCategoryEnum.CostDBCtgryJctCostByItemGrid
                    'Add cost items for junctions in optimization
                    For j As Integer = 1 To MaxJctIndex
                        JctIndx = JctIndexes(j)
                        With JctObj(JctIndx)
                            If .JctOptimizationLevel >= 2 Then
                                'look for cost data linking
                                If .IsCostDBUsed(DBName) Then
                                    ' The key depends only on the junction index, so a junction
                                    ' appears at most once per section.
                                    Key = SectionKey & "-j" & CommonStrings.ToSTR(JctIndx)
                                    ' Reset for every junction so that data found for one junction
                                    ' is not carried over to the next.
                                    TwoTreeNode = False
                                    KeyString = ComponentData.JunctionTypeText(.JctType) & ", " & .CustomName
                                    ' Same two-step lookup as the check: the plain key first, then
                                    ' the pump-configuration key. A hit gives a plain label with
                                    ' image 8; a miss gives image 10 and a "**no data**" suffix.
                                    If ComponentData.JctCostDatabase.DoesCostForObjectExist(KeyString, ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                        'kbase item exists for junction
                                        TwoTreeNode = True
                                    Else
                                        If .JctType = JunctionTypeEnum.PUMP Then
                                            If .JPump.NumConfigs > 1 And .JPump.PumpType = 0 Then
                                                KeyString &= " " & CommonStrings.BuildPumpConfigReferToText(.JPump.PumpConfig(.JPump.CurrentConfig))
                                                If ComponentData.JctCostDatabase.DoesCostForObjectExist(KeyString, ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                                    'kbase item exists for junction
                                                    TwoTreeNode = True
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' The tag type follows the junction type: pump, control valve,
                                    ' or general junction for every other type, each built with
                                    ' the junction index and True.
                                    Select Case .JctType
                                        Case JunctionTypeEnum.PUMP : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, JctIndx, True)
                                        Case JunctionTypeEnum.CONTROL_VALVE : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, JctIndx, True)
                                        Case Else : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction, JctIndx, True)
                                    End Select

                                    If TwoTreeNode Then
                                        TempNode = CommonControls.AddNodeToTreeView(TVW_CostDBs, SectionKey, Key, .NumberAndName(True, 1, False), 8, Nothing)
                                    Else
                                        TempNode = CommonControls.AddNodeToTreeView(TVW_CostDBs, SectionKey, Key, .NumberAndName(True, 1, False) & "  **no data**", 10, Nothing)
                                    End If
                                    ' The DiagramTreeNode is stored on the tree node's Tag, so the
                                    ' node carries its element type and junction index.
                                    TempNode.Tag = TagNode
                                End If
                            End If
                        End With
                    Next

                ' Rules category: every linked optimized junction gets a plain node with image 8,
                ' with no data lookup.
                Case DatabaseCategoryEnum.CostDBCtgryJctRules
                    For j As Integer = 1 To MaxJctIndex
                        JctIndx = JctIndexes(j)
                        With JctObj(JctIndx)
                            If .JctOptimizationLevel >= 2 Then
                                'look for cost data linking
                                If .IsCostDBUsed(DBName, True) Then
                                    Key = SectionKey & "-j" & CommonStrings.ToSTR(JctIndx)
                                    Select Case .JctType
                                        Case JunctionTypeEnum.PUMP : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, JctIndx, True)
                                        Case JunctionTypeEnum.CONTROL_VALVE : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, JctIndx, True)
                                        Case Else : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction, JctIndx, True)
                                    End Select
                                    TempNode = CommonControls.AddNodeToTreeView(TVW_CostDBs, SectionKey, Key, .NumberAndName(True, 1, False), 8, Nothing)
                                    TempNode.Tag = TagNode
                                End If
                            End If
                        End With
                    Next

                ' Base cost table: a node is added only when a base cost item of this database
                ' maps back to the junction, so linked junctions without such an item are left out
                ' of the tree.
                Case DatabaseCategoryEnum.CostDBCtgryJctCostByGlobalTable
                    For j As Integer = 1 To MaxJctIndex
                        JctIndx = JctIndexes(j)
                        With JctObj(JctIndx)
                            If .JctOptimizationLevel >= 2 Then
                                'look for cost data linking
                                If .IsCostDBUsed(DBName, False) Then
                                    With ComponentData.JctCostDatabase
                                        For i = 1 To .NumberOfCostItems
                                            If Not (.CostItem(i).IsKBaseCost And .CostItem(i).CostDBIndex = DBIndex) Then Continue For
                                            CostItemIndex = JctIndexFromTag(.CostItem(i).ObjTag)
                                            If Not (JctIndx = CostItemIndex) Then Continue For
                                            Key = SectionKey & "-j" & CommonStrings.ToSTR(JctIndx)

                                            ' JctObj(JctIndx) is named in full because, inside the
                                            ' inner With block, a leading dot refers to the
                                            ' junction cost database.
                                            Select Case JctObj(JctIndx).JctType
                                                Case JunctionTypeEnum.PUMP : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, JctIndx, True)
                                                Case JunctionTypeEnum.CONTROL_VALVE : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, JctIndx, True)
                                                Case Else : TagNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction, JctIndx, True)
                                            End Select
                                            TempNode = CommonControls.AddNodeToTreeView(TVW_CostDBs, SectionKey, Key, JctObj(JctIndx).NumberAndName(True, 1, False), 8, Nothing)
                                            TempNode.Tag = TagNode
                                            ' Stops at the first matching cost item, so a junction
                                            ' gets one node even when several items map to it.
                                            Exit For
                                        Next
                                    End With
                                End If
                            End If
                        End With
                    Next

            End Select

        End With

        TempNode = Nothing

    End Sub

    ''' <summary>
    ''' Reports whether any pipe is linked to ComponentData.DatabaseObj(DBIndex) with cost data.
    ''' FieldNum selects what is checked: 12 checks pipe costs and 13 checks add-loss costs; any
    ''' other value finds nothing. The function returns True at the first hit and False otherwise.
    ''' </summary>
    Private Function CheckPipeTypeCostsDBLinks(ByRef DBIndex As Integer, ByRef FieldNum As Integer) As Boolean

        If EXE_Mode Then On Error Resume Next
        Dim CostOK As Boolean
        Dim TempNode As TreeNode
        Dim DBName As String = ComponentData.DatabaseObj(DBIndex).Description

        Dim SizeText As String
        Dim KeyString As String, Key As String, AddLossKey As String
        Dim i As Integer, j As Integer, u As Integer, k As Integer
        Dim PipeIndx As Integer
        Dim AddLossID As Integer, AddLossIndex As Integer, AddLossName As String
        Dim CostItemIndex As Integer

        With ComponentData.DatabaseObj(DBIndex)
            Select Case .DBCategory
                Case DatabaseCategoryEnum.CostDBCtgryPipeCostByItemTable, DatabaseCategoryEnum.CostDBCtgryPipeCostByItemGrid
                    ' Item table or grid, first pass: for each project size range whose range set
                    ' uses this database, check the discrete or dependent pipes assigned to that
                    ' range by name.
                    For i = 1 To NumberOfProjectPipeSizeRanges
                        If IsRangeSetCostDBUsed(i, DBName) Then
                            For j = 1 To MaxPipeIndex
                                PipeIndx = PipeIndexes(j)
                                With PipeObj(PipeIndx)
                                    If .PipeSizeRangeName = PipeSizeRange(i).Name And .IsPipeDiscreteOrDependent Then
                                        Key = KeyString & "-p" & CommonStrings.ToSTR(PipeIndx)
                                        ' The pipe cost lookup key is material, size and material
                                        ' type joined by ", ", searched as a pipe object.
                                        SizeText = .Material & ", " & .Size & ", " & .MaterialType
                                        Select Case FieldNum
                                            Case 12
                                                If ComponentData.PipeCostDatabase.DoesCostForObjectExist(SizeText, ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypePipe) Then
                                                    'kbase item exists for pipe
                                                    Return True
                                                End If

                                            Case 13
                                                ' Field 13 walks the pipe's additional losses, skips
                                                ' entries whose value is 0, and looks up each
                                                ' remaining loss by the text of its LossID rather
                                                ' than by its display name.
                                                For u = 1 To PipeObj(PipeIndx).AddLossObj.NumAddLosses
                                                    If PipeObj(PipeIndx).AddLossObj(u) <> 0 Then
                                                        AddLossID = PipeObj(PipeIndx).AddLossObj.LossID(u)
                                                        AddLossIndex = PipeObj(PipeIndx).AddLossObj.LossIndex(u)
                                                        AddLossName = ComponentData.AddLossMgr.AddLossItem(AddLossIndex).GetDisplayName(2, False)
                                                        AddLossKey = Key & "-ali" & CommonStrings.ToSTR(AddLossID)
                                                        'see if element data-based cost data for this item
                                                        If ComponentData.AddLossCostDatabase.DoesCostForObjectExist(CommonStrings.ToSTR(AddLossID), ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                                            'kbase item exists for addloss
                                                            Return True
                                                        End If
                                                    End If
                                                Next

                                        End Select
                                    End If
                                End With
                            Next
                        End If
                    Next
                    'get discrete items (those tagged optimizeflag = 2)
                    For j = 1 To MaxPipeIndex
                        ' Second pass: pipes with OptimizeFlag 2 are checked on their own database
                        ' link, whether or not a range set uses the database.
                        PipeIndx = PipeIndexes(j)
                        With PipeObj(PipeIndx)
                            If (.OptimizeFlag = 2) Then
                                If .IsCostDBUsed(DBName) Then
                                    SizeText = .Material & ", " & .Size & ", " & .MaterialType
                                    Select Case FieldNum
                                        Case 12
                                            If ComponentData.PipeCostDatabase.DoesCostForObjectExist(SizeText, ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypePipe) Then
                                                'kbase item exists for pipe
                                                Return True
                                            End If

                                        Case 13
                                            For u = 1 To PipeObj(PipeIndx).AddLossObj.NumAddLosses
                                                If PipeObj(PipeIndx).AddLossObj(u) <> 0 Then
                                                    AddLossID = PipeObj(PipeIndx).AddLossObj.LossID(u)
                                                    AddLossIndex = PipeObj(PipeIndx).AddLossObj.LossIndex(u)
                                                    AddLossName = ComponentData.AddLossMgr.AddLossItem(AddLossIndex).GetDisplayName(2, False)
                                                    AddLossKey = Key & "-ali" & CommonStrings.ToSTR(AddLossID)
                                                    'see if element data-based cost data for this item
                                                    If ComponentData.AddLossCostDatabase.DoesCostForObjectExist(CommonStrings.ToSTR(AddLossID), ComponentData.DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                                        'kbase item exists for addloss
                                                        Return True
                                                    End If
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                        End With
                    Next

                ' Base cost table category; a database of category 5 matches none of these cases
                ' and so returns False.
                Case DatabaseCategoryEnum.CostDBCtgryPipeCostByGlobalTable
                    'Element Cost Curves One Global Table
                    For j = 1 To MaxPipeIndex
                        PipeIndx = PipeIndexes(j)
                        With PipeObj(PipeIndx)
                            If .OptimizeFlag > 2 Then
                                i = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                                If i > 0 Then
                                    SizeText = "Common Size Group: " & .PipeSizeRangeName
                                End If
                            ElseIf .OptimizeFlag = 2 Then
                                SizeText = .Material & ", " & .Size & ", " & .MaterialType
                            End If
                            ' Any pipe that reports this database as used is checked, whatever its
                            ' OptimizeFlag; the match needs a base cost item of this DBIndex whose
                            ' ObjTag maps to this pipe.
                            If .IsCostDBUsed(DBName) Then
                                Key = "None"
                                Select Case FieldNum
                                    Case 12
                                        With ComponentData.PipeCostDatabase
                                            For k = 1 To .NumberOfCostItems
                                                If Not (.CostItem(k).IsKBaseCost And .CostItem(k).CostDBIndex = DBIndex) Then Continue For
                                                CostItemIndex = PipeIndexFromTag(.CostItem(k).ObjTag)
                                                If Not (PipeIndx = CostItemIndex) Then Continue For
                                                'found
                                                Return True
                                            Next
                                        End With
                                    Case 13
                                        With ComponentData.AddLossCostDatabase
                                            For k = 1 To .NumberOfCostItems
                                                If Not (.CostItem(k).IsKBaseCost And .CostItem(k).CostDBIndex = DBIndex) Then Continue For
                                                ' Add-loss cost items are also matched against the
                                                ' pipe index through PipeIndexFromTag.
                                                CostItemIndex = PipeIndexFromTag(.CostItem(k).ObjTag)
                                                If Not (PipeIndx = CostItemIndex) Then Continue For
                                                'found
                                                Return True
                                            Next
                                        End With
                                End Select
                            End If
                        End With
                    Next

            End Select
        End With

        ' Reached when no pipe qualifies, when FieldNum is neither 12 nor 13, or when the category
        ' is not 2, 3 or 4.
        Return False

    End Function


#End Region

End Class
