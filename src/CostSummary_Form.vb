' Builds a summary of a model's design requirement sets, common size groups, pipe links and cost
' database usage, each shown in its own tree view on a tab, and lets the user expand, collapse,
' copy or save the tree on the selected tab as text. On load the form fills its icon lists, sorts
' pipes and junctions by their numbers into parallel tag and index arrays, and then builds each
' tree from those arrays so that components are listed in number order. Nodes are linked by string
' keys, so a parent key must exist before its children are added; this fixes the order of steps
' inside every fill routine. Copy and file export first flatten the selected tree into the hidden
' list LST_Summary and then read its entries. When automated sizing is not used anywhere, only the
' cost database tab is shown and filled.
#Region "Imports statements"

Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports System.Windows.Forms

#End Region

''' <summary>
''' The form holds only the sorted tag and index arrays and four image lists. Each tree is rebuilt
''' from PipeObj, JctObj, DatabaseObj and the constraint stores whenever its Show routine runs, so
''' the form keeps no cached copy of model data.
''' </summary>
Friend Class CostSummary_Form
    Inherits System.Windows.Forms.Form

#Region "Fields"

    ''' <summary>
    ''' The values double as image indexes into ConstraintSetIcons. SetOptSummaryImages adds nine
    ''' images in this same order, so inserting or moving a member shifts the icon of every member
    ''' after it.
    ''' </summary>
    Private Enum constraintEnum
        constraintPipes
        constraintPumps
        constraintCVs
        constraintJcts
        ConstraintSet
        constraintSpecificPipe
        constraintSpecificPump
        constraintSpecificCV
        constraintSpecificJct
    End Enum

    ''' <summary>
    ''' The values are image indexes into LinkingIcons, in the order SetOptSummaryImages adds them.
    ''' linkNone and LinkErr are given the same error picture, so on screen those two states are
    ''' told apart only by their node text.
    ''' </summary>
    Private Enum linkEnum
        linkPipes
        linkBasis
        linkNone
        linkRegular
        linkDependent
        LinkErr
    End Enum

    ''' <summary>
    ''' The values are image indexes into RangeSetIcons. rangeSetNotValid is used only for the extra
    ''' node that gathers pipes whose group name does not resolve to a group number.
    ''' </summary>
    Private Enum rangeSetEnum
        rangeSetSet
        rangeSetPipes
        rangeSetSpecificPipe
        rangeSetNotValid
    End Enum

    ''' <summary>
    ''' The values are image indexes into CostDBIcons and must keep the order of the eleven
    ''' Images.Add calls. costdbimageNoData is paired with a "**no data**" text suffix wherever a
    ''' cost row lookup fails.
    ''' </summary>
    Private Enum costdbimageEnum
        costdbimageCostDatabase
        costdbimagePipeCost
        costdbimageJunctionCost
        costdbimageFittingLossCost
        costdbimageFlangeCost
        costdbimagePipeRangeSet
        costdbimagePipe
        costdbimageFittingLoss
        costdbimageJunction
        costdbimageEnergyCost
        costdbimageNoData
    End Enum

    ''' <summary>
    ''' Holds pipe numbers after SortPipesAndJunctions has run. ReDim leaves position 0 in place,
    ''' but every loop in this form reads from position 1 up.
    ''' </summary>
    Private PipeTags() As Integer
    ''' <summary>
    ''' For each sorted position, holds the PipeObj index of that pipe. PipeIndexes(k) and
    ''' PipeTags(k) describe the same pipe because the sort moves both arrays together; the tree
    ''' builders walk pipes through this array.
    ''' </summary>
    Private PipeIndexes() As Integer
    ''' <summary>
    ''' Holds junction numbers in sorted position, filled the same way as PipeTags.
    ''' </summary>
    Private JctTags() As Integer
    ''' <summary>
    ''' For each sorted position, holds the JctObj index, so JctObj(JctIndexes(k)) is the k-th
    ''' junction in sorted order.
    ''' </summary>
    Private JctIndexes() As Integer
    ''' <summary>
    ''' The image lists are created with the form and filled only once, by SetOptSummaryImages. Each
    ''' tree view is given one of these lists just before its nodes are added.
    ''' </summary>
    Private CostDBIcons As New ImageList
    Private RangeSetIcons As New ImageList
    Private LinkingIcons As New ImageList
    Private ConstraintSetIcons As New ImageList
#End Region

#Region "Methods - Private"

    ''' <summary>
    ''' Fills the four image lists in the exact order of their enums, because every node added on
    ''' this form passes an enum value as its image index. The Count = 0 test turns a second call
    ''' into a no-op instead of appending duplicates that would push later images onto higher
    ''' indexes. The load handler calls this before any Show routine assigns a list to a tree.
    ''' </summary>
    Private Sub SetOptSummaryImages()

        With CostDBIcons
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_CostItem) 'costdbimageCostDatabase
                .Images.Add(My.Resources.COSTDB_PipeCost) 'costdbimagePipeCost
                .Images.Add(My.Resources.COSTDB_JctCost) 'costdbimageJunctionCost
                .Images.Add(My.Resources.COSTDB_AddLossCost) 'costdbimageFittingLossCost
                .Images.Add(My.Resources.COSTDB_FlangeCost) 'costdbimageFlangeCost
                .Images.Add(My.Resources.COSTDB_PipeRangeSet) 'costdbimagePipeRangeSet
                .Images.Add(My.Resources.COSTDB_Pipe) 'costdbimagePipe
                .Images.Add(My.Resources.COSTDB_AddLoss) 'costdbimageFittingLoss
                .Images.Add(My.Resources.COSTDB_Junction) 'costdbimageJunction
                .Images.Add(My.Resources.OptSumry_EnergyCost) 'costdbimageEnergyCost
                .Images.Add(My.Resources.aft16_cancel) 'costdbimageNoData
            End If
        End With

        With RangeSetIcons
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_RangeSets) 'rangeSetSet
                .Images.Add(My.Resources.COSTDB_PipeRangeSet) 'rangeSetPipes
                .Images.Add(My.Resources.COSTDB_Pipe) 'rangeSetSpecificPipe
                .Images.Add(My.Resources.aft16_cancel) 'rangeSetNotValid
            End If
        End With

        With LinkingIcons
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_Pipe) 'linkPipes
                .Images.Add(My.Resources.COSTDB_LinkBasis) 'linkBasis
                .Images.Add(My.Resources.COSTDB_LinkError) 'linkNone
                .Images.Add(My.Resources.COSTDB_LinkedPipe) 'linkRegular
                .Images.Add(My.Resources.COSTDB_DependentDesign) 'linkDependent
                .Images.Add(My.Resources.COSTDB_LinkError) 'LinkErr
            End If
        End With

        ' The order follows constraintEnum: four section icons, then the set icon, then one icon
        ' each for a specific pipe, pump, control valve and junction.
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

    ''' <summary>
    ''' Collapses every node of the tree on the selected tab. Tab positions 0 to 3 map to the
    ''' constraint, size group, link and cost database trees. FillList is called with the same
    ''' mapping from BTN_Copy and BTN_File.
    ''' </summary>
    Private Sub BTN_CollapseTree_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_CollapseTree.Click
        Dim TreeView As TreeView

        ' When EXE_Mode is set, a runtime error in the rest of the handler is skipped rather than
        ' raised. Most routines on this form open with the same line.
        If EXE_Mode Then On Error Resume Next

        Select Case SSTab.SelectedIndex
            Case 0
                TreeView = TVW_Constraints
            Case 1
                TreeView = TVW_RangeSets
            Case 2
                TreeView = TVW_Links
            Case 3
                TreeView = TVW_CostDBs
        End Select

        ExpandEntireTree(False, TreeView)
        TreeView = Nothing
    End Sub

    ''' <summary>
    ''' Uses the same tab-to-tree mapping, but calls ExpandTreeView instead of ExpandEntireTree.
    ''' Focus then returns to the tree so that keyboard navigation continues there.
    ''' </summary>
    Private Sub BTN_ExpandNode_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ExpandNode.Click
        Dim TreeView As TreeView

        If EXE_Mode Then On Error Resume Next

        Select Case SSTab.SelectedIndex
            Case 0
                TreeView = TVW_Constraints
            Case 1
                TreeView = TVW_RangeSets
            Case 2
                TreeView = TVW_Links
            Case 3
                TreeView = TVW_CostDBs
        End Select

        ExpandTreeView(True, TreeView)
        With TreeView
            ' Focus is requested only when the tree is both enabled and visible, since a hidden or
            ' disabled control cannot take focus.
            If .Enabled And .Visible Then .Focus()
        End With
        TreeView = Nothing
    End Sub

    ''' <summary>
    ''' Expands every node of the selected tab's tree and then moves focus to it under the same
    ''' enabled and visible test.
    ''' </summary>
    Private Sub BTN_ExpandTree_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ExpandTree.Click
        Dim TreeView As TreeView

        If EXE_Mode Then On Error Resume Next

        Select Case SSTab.SelectedIndex
            Case 0
                TreeView = TVW_Constraints
            Case 1
                TreeView = TVW_RangeSets
            Case 2
                TreeView = TVW_Links
            Case 3
                TreeView = TVW_CostDBs
        End Select

        ExpandEntireTree(True, TreeView)
        With TreeView
            If .Enabled And .Visible Then .Focus()
        End With
        TreeView = Nothing
    End Sub

    ''' <summary>
    ''' Sends F1 to the Help button's handler, so the help topic opened follows the same automated
    ''' sizing test.
    ''' </summary>
    Private Sub OptSummaryForm_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier flags of KeyData into the low bits. For
        ' example, Shift+F1 gives 1, Ctrl+K gives 2 and Alt gives 4.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If

    End Sub

    ''' <summary>
    ''' Adds one child node, under the section node SectionKey, for each junction that draws costs
    ''' from database DBIndex. ShowDatabase creates that section node just before this call.
    ''' Junctions are visited in sorted order through JctIndexes, and only those whose
    ''' JctOptimizationLevel is not below 2 are considered. How a junction qualifies depends on the
    ''' database category: 2 and 3 check for a matching cost row and flag misses, 5 lists every
    ''' junction using the database without a row check, and 4 looks for a base cost item tied to
    ''' the junction.
    ''' </summary>
    Private Sub LoadJctCostsDBLinks(ByRef DBIndex As Integer, ByRef FieldNum As Integer, ByRef SectionKey As String)
        Dim Num As Integer
        Dim kndx As Integer
        Dim JctNum As Integer
        Dim LocDatabaseDescrip As String
        Dim LocJunctionCostItemName As String
        Dim NewSectionKey As String
        Dim JctDBIndex As Boolean
        Dim nodTmp As TreeNode

        If EXE_Mode Then On Error Resume Next

        ' The description is read once because IsCostDBUsed matches databases by description and
        ' not by index.
        LocDatabaseDescrip = DatabaseObj(DBIndex).Description

        Select Case DatabaseObj(DBIndex).DBCategory
            Case 2, 3
                For Num = 1 To MaxJctIndex
                    ' JctNum is a JctObj index, not a junction number, so node keys carry the
                    ' index. For example, section key d2-jc and index 5 give the key d2-jc-j5.
                    JctNum = JctIndexes(Num)
                    With JctObj(JctNum)
                        If Not .JctOptimizationLevel < 2 Then
                            If .IsCostDBUsed(LocDatabaseDescrip, False) Then
                                NewSectionKey = SectionKey & "-j" & ToSTR(JctNum)
                                JctDBIndex = False

                                ' The cost row name is the junction type text and the custom name
                                ' joined by a comma and a space. DoesCostForObjectExist is asked
                                ' about this name.
                                LocJunctionCostItemName = JunctionTypeText(.JctType) & ", " & .CustomName

                                If JctCostDatabase.DoesCostForObjectExist(LocJunctionCostItemName, DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                    JctDBIndex = True
                                ' This fallback applies only to junction type 17. When JPump has
                                ' more than one configuration and PumpType is 0, the text of the
                                ' current configuration is appended to the name and the lookup is
                                ' tried again, so a row stored for one configuration still counts.
                                ElseIf .JctType = 17 Then
                                    If .JPump.NumConfigs > 1 And .JPump.PumpType = 0 Then
                                        LocJunctionCostItemName = LocJunctionCostItemName & " " & BuildPumpConfigReferToText(.JPump.PumpConfig(.JPump.CurrentConfig))

                                        If JctCostDatabase.DoesCostForObjectExist(LocJunctionCostItemName, DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                            JctDBIndex = True
                                        End If
                                    End If
                                End If

                                ' JctDBIndex records whether either lookup found a row. A miss
                                ' still lists the junction, but with the no-data icon and a "**no
                                ' data**" suffix, so the gap shows in the tree and in copied or
                                ' saved text.
                                If JctDBIndex Then
                                    nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewSectionKey, .NumberAndName(True, 1, False), costdbimageEnum.costdbimageJunction, Nothing)
                                Else
                                    nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewSectionKey, .NumberAndName(True, 1, False) & "  **no data**", costdbimageEnum.costdbimageNoData, Nothing)
                                End If
                            End If
                        End If
                        'warning: not all possible inclusions of junction costs are included in this summary list.
                        '       tanks are missing one or more of their operational costs
                        '       none of the fine tuning costs can be determined
                    End With
                Next Num
            ' Category 5 passes True to IsCostDBUsed and makes no cost row check, so every
            ' junction it reports gets the plain junction icon.
            Case 5
                For Num = 1 To MaxJctIndex
                    JctNum = JctIndexes(Num)
                    With JctObj(JctNum)
                        If Not .JctOptimizationLevel < 2 Then
                            If .IsCostDBUsed(LocDatabaseDescrip, True) Then
                                NewSectionKey = SectionKey & "-j" & ToSTR(JctNum)
                                nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewSectionKey, .NumberAndName(True, 1, False), costdbimageEnum.costdbimageJunction, Nothing)
                            End If
                        End If
                    End With
                Next Num
            ' Category 4 scans JctCostDatabase for base cost items that belong to this database.
            ' The junction is added once, on the first item whose ObjTag resolves to this
            ' junction's index.
            Case 4
                For Num = 1 To MaxJctIndex
                    JctNum = JctIndexes(Num)
                    With JctObj(JctNum)
                        If Not .JctOptimizationLevel < 2 Then
                            If .IsCostDBUsed(LocDatabaseDescrip, False) Then
                                ' Inside this inner With, a leading dot refers to JctCostDatabase.
                                ' That is why the node text names JctObj(JctNum) explicitly
                                ' instead of using .NumberAndName.
                                With JctCostDatabase
                                    For kndx = 1 To .NumberOfCostItems
                                        If .CostItem(kndx).IsKBaseCost And .CostItem(kndx).CostDBIndex = DBIndex Then
                                            If JctNum = JctIndexFromTag(.CostItem(kndx).ObjTag) Then
                                                NewSectionKey = SectionKey & "-j" & ToSTR(JctNum)
                                                nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewSectionKey, JctObj(JctNum).NumberAndName(True, 1, False), costdbimageEnum.costdbimageJunction, Nothing)
                                                ' Ending the scan at the first match gives a
                                                ' junction with several base cost items a single
                                                ' node, so its key is not added twice.
                                                Exit For
                                            End If
                                        End If
                                    Next kndx
                                End With
                            End If
                        End If
                    End With
                Next Num
        End Select

        nodTmp = Nothing
    End Sub

    ''' <summary>
    ''' Fills the pipe cost section (FieldNum 12) or the fitting and loss cost section (FieldNum 13)
    ''' for database DBIndex. For categories 2 and 3 there are two passes: first, pipes whose group
    ''' name matches a common size group used by this database are listed under a group node; then
    ''' pipes with OptimizeFlag 2 that use the database are listed directly under the section.
    ''' Category 4 instead lists each pipe tied to a base cost item of this database. Pipes are
    ''' visited in sorted order through PipeIndexes.
    ''' </summary>
    Private Sub LoadPipeTypeCostsDBLinks(ByRef DBIndex As Integer, ByRef FieldNum As Integer, ByRef SectionKey As String)
        Dim Num As Integer
        Dim kndx As Integer
        Dim CostNum As Integer
        Dim PipeNum As Integer
        Dim NewSectionKey As String
        Dim NewItemKey As String
        Dim FittingLossKey As String
        Dim FittingLossName As String
        Dim LocDatabaseDescrip As String
        Dim LocCostItemName As String
        Dim FittingLossNum As Integer
        Dim ALNdx As Integer
        Dim RangeNum As Integer
        Dim nodTmp As TreeNode

        If EXE_Mode Then On Error Resume Next

        LocDatabaseDescrip = DatabaseObj(DBIndex).Description

        Select Case DatabaseObj(DBIndex).DBCategory
            Case 2, 3
                ' Only groups that IsRangeSetCostDBUsed reports for this database get a node. The
                ' group key adds -rs and the group number, so section d1-pc with group 2 gives
                ' d1-pc-rs2.
                For RangeNum = 1 To NumberOfProjectPipeSizeRanges
                    If IsRangeSetCostDBUsed(RangeNum, LocDatabaseDescrip) Then
                        NewSectionKey = SectionKey & "-rs" & ToSTR(RangeNum)
                        nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewSectionKey, "Common Size Group: " & PipeSizeRange(RangeNum).Name, costdbimageEnum.costdbimagePipeRangeSet, Nothing)

                        For Num = 1 To MaxPipeIndex
                            PipeNum = PipeIndexes(Num)
                            With PipeObj(PipeNum)
                                ' Group membership is decided by matching the group name, and the
                                ' pipe must also pass IsPipeDiscreteOrDependent. The pipe key adds
                                ' -p and the PipeObj index, for example d1-pc-rs2-p7.
                                If .PipeSizeRangeName = PipeSizeRange(RangeNum).Name And .IsPipeDiscreteOrDependent Then
                                    NewItemKey = NewSectionKey & "-p" & ToSTR(PipeNum)
                                    ' Pipe cost rows are named by material, size and material
                                    ' type, joined by a comma and a space.
                                    LocCostItemName = .Material & ", " & .Size & ", " & .MaterialType

                                    'use the value of FieldNum here to identify which DB routines to use
                                    Select Case FieldNum
                                        Case 12
                                            'Does this pipe have a pipe cost from this database?
                                            If PipeCostDatabase.DoesCostForObjectExist(LocCostItemName, DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypePipe) Then
                                                nodTmp = AddNodeToTreeView(TVW_CostDBs, NewSectionKey, NewItemKey, .NumberAndName(True, 1, False), costdbimageEnum.costdbimagePipe, Nothing)
                                            Else
                                                nodTmp = AddNodeToTreeView(TVW_CostDBs, NewSectionKey, NewItemKey, .NumberAndName(True, 1, False) & "  **no data**", costdbimageEnum.costdbimageNoData, Nothing)
                                            End If
                                        ' Each fitting or loss entry with a non-zero value gets
                                        ' its own node, keyed by the pipe key plus -ali and the
                                        ' LossID. Pipe 7 with loss ID 4 in group 2 gives
                                        ' d1-alc-rs2-p7-ali4. These nodes hang from the group
                                        ' node, because no node is added for the pipe itself under
                                        ' field 13.
                                        Case 13
                                            For kndx = 1 To PipeObj(PipeNum).AddLossObj.NumAddLosses
                                                If Not PipeObj(PipeNum).AddLossObj(kndx) = 0 Then
                                                    FittingLossNum = PipeObj(PipeNum).AddLossObj.LossID(kndx)
                                                    ALNdx = PipeObj(PipeNum).AddLossObj.LossIndex(kndx)

                                                    ' The display name comes from AddLossMgr through
                                                    ' LossIndex, while the cost row lookup below uses
                                                    ' the LossID as text. Both values are read from the
                                                    ' same entry kndx.
                                                    FittingLossName = AddLossMgr.AddLossItem(ALNdx).GetDisplayName(2, False)

                                                    FittingLossKey = NewItemKey & "-ali" & ToSTR(FittingLossNum)
                                                    'Does this pipe have a pipe cost for this AddLoss from this database?
                                                    If ComponentData.AddLossCostDatabase.DoesCostForObjectExist(ToSTR(FittingLossNum), DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                                        nodTmp = AddNodeToTreeView(TVW_CostDBs, NewSectionKey, FittingLossKey, .NumberAndName(True, 1, False) & " - " & FittingLossName, costdbimageEnum.costdbimageFittingLoss, Nothing)
                                                    Else
                                                        nodTmp = AddNodeToTreeView(TVW_CostDBs, NewSectionKey, FittingLossKey, .NumberAndName(True, 1, False) & " - " & FittingLossName & "  **no data**", costdbimageEnum.costdbimageNoData, Nothing)
                                                    End If
                                                End If
                                            Next kndx
                                    End Select
                                End If
                            End With
                        Next Num
                    End If
                Next RangeNum

                ' This second pass for categories 2 and 3 lists pipes with OptimizeFlag 2 that use
                ' this database directly under the section, with keys such as d1-pc-p7. These keys
                ' contain no -rs part, so they cannot match keys made in the group pass.
                For Num = 1 To MaxPipeIndex
                    PipeNum = PipeIndexes(Num)
                    With PipeObj(PipeNum)
                        If .OptimizeFlag = 2 Then
                            If .IsCostDBUsed(LocDatabaseDescrip) Then
                                NewItemKey = SectionKey & "-p" & ToSTR(PipeNum)
                                LocCostItemName = .Material & ", " & .Size & ", " & .MaterialType

                                'use the value of FieldNum here to identify which DB routines to use
                                Select Case FieldNum
                                    Case 12
                                        'Does this pipe have a pipe cost from this database?
                                        If PipeCostDatabase.DoesCostForObjectExist(LocCostItemName, DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypePipe) Then
                                            nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewItemKey, .NumberAndName(True, 1, False), costdbimageEnum.costdbimagePipe, Nothing)
                                        Else
                                            nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewItemKey, .NumberAndName(True, 1, False) & "  **no data**", costdbimageEnum.costdbimageNoData, Nothing)
                                        End If
                                    Case 13
                                        For kndx = 1 To PipeObj(PipeNum).AddLossObj.NumAddLosses
                                            If Not PipeObj(PipeNum).AddLossObj(kndx) = 0 Then
                                                FittingLossNum = PipeObj(PipeNum).AddLossObj.LossID(kndx)
                                                ALNdx = PipeObj(PipeNum).AddLossObj.LossIndex(kndx)

                                                FittingLossName = AddLossMgr.AddLossItem(ALNdx).GetDisplayName(2, False)

                                                FittingLossKey = NewItemKey & "-ali" & ToSTR(FittingLossNum)

                                                'Does this pipe have a pipe cost for this AddLoss from this database?
                                                If ComponentData.AddLossCostDatabase.DoesCostForObjectExist(ToSTR(FittingLossNum), DatabaseObj(DBIndex).Description, ComponentData.objtypesEnum.objtypeBoth) Then
                                                    nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, FittingLossKey, .NumberAndName(True, 1, False) & " - " & FittingLossName, costdbimageEnum.costdbimageFittingLoss, Nothing)
                                                Else
                                                    nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, FittingLossKey, .NumberAndName(True, 1, False) & " - " & FittingLossName & "  **no data**", costdbimageEnum.costdbimageNoData, Nothing)
                                                End If
                                            End If
                                        Next kndx
                                End Select

                            End If
                        End If
                    End With
                Next Num
            ' For category 4, a label is built first. It is the group name when OptimizeFlag is
            ' above 2 and the group resolves to a number above 0, the material text when
            ' OptimizeFlag is 2, and otherwise the empty string it starts as.
            Case 4
                For Num = 1 To MaxPipeIndex
                    PipeNum = PipeIndexes(Num)

                    With PipeObj(PipeNum)
                        LocCostItemName = ""
                        If .OptimizeFlag > 2 Then
                            RangeNum = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                            If RangeNum > 0 Then
                                LocCostItemName = "Common Size Group: " & .PipeSizeRangeName
                            End If
                        ElseIf .OptimizeFlag = 2 Then
                            LocCostItemName = .Material & ", " & .Size & ", " & .MaterialType
                        End If

                        If .IsCostDBUsed(LocDatabaseDescrip) Then
                            ' "None" marks that no matching base cost item has been found yet. It
                            ' is replaced only when the scan below finds an item for this pipe.
                            NewItemKey = "None"

                            Select Case FieldNum
                                Case 12
                                    ' Field 12 scans the pipe cost items and field 13 the fitting
                                    ' and loss cost items. In either case, the first base item of
                                    ' this database whose ObjTag resolves to this pipe's index
                                    ' sets the key and ends the scan.
                                    With PipeCostDatabase
                                        For CostNum = 1 To .NumberOfCostItems
                                            If .CostItem(CostNum).IsKBaseCost And .CostItem(CostNum).CostDBIndex = DBIndex Then
                                                If PipeNum = PipeIndexFromTag(.CostItem(CostNum).ObjTag) Then
                                                    NewItemKey = SectionKey & "-p" & ToSTR(PipeNum)
                                                    Exit For
                                                End If
                                            End If
                                        Next CostNum
                                    End With
                                Case 13
                                    With AddLossCostDatabase
                                        For CostNum = 1 To .NumberOfCostItems
                                            If .CostItem(CostNum).IsKBaseCost And .CostItem(CostNum).CostDBIndex = DBIndex Then
                                                If PipeNum = PipeIndexFromTag(.CostItem(CostNum).ObjTag) Then
                                                    NewItemKey = SectionKey & "-p" & ToSTR(PipeNum)
                                                    Exit For
                                                End If
                                            End If
                                        Next CostNum
                                    End With
                            End Select

                            ' Only pipes with a matching base item are listed. The label follows "
                            ' - ", so a pipe whose label stayed empty shows its number and name
                            ' followed by a bare " - ".
                            If NewItemKey <> "None" Then
                                nodTmp = AddNodeToTreeView(TVW_CostDBs, SectionKey, NewItemKey, .NumberAndName(True, 1, False) & " - " & LocCostItemName, costdbimageEnum.costdbimagePipe, Nothing)
                            End If
                        End If
                    End With
                Next Num
        End Select

        nodTmp = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the cost database tree from scratch. It adds one root for each database in
    ''' categories 2 to 5, keyed d plus the database number, then one section node for each
    ''' connected field, and then fills that section with the loader for the field. Fields 11 and 15
    ''' use LoadJctCostsDBLinks and fields 12 and 13 use LoadPipeTypeCostsDBLinks; other connected
    ''' fields get no section. Each section node must exist before its loader runs, because every
    ''' node the loader adds names the section key as its parent.
    ''' </summary>
    Private Sub ShowDatabase()
        Dim DBNum As Integer
        Dim FieldNum As Integer
        Dim CategoryKey As String
        Dim CostSectionKey As String

        Dim CategoryNode As TreeNode
        Dim nodTmp As TreeNode

        If EXE_Mode Then On Error Resume Next

        'Clear the treeviews
        TVW_CostDBs.Nodes.Clear()

        ' The image list is attached before any node is added, so that the enum values passed as
        ' image indexes resolve against CostDBIcons.
        TVW_CostDBs.ImageList = CostDBIcons

        'Now light up the database tree
        For DBNum = 1 To NumDatabases
            If DatabaseObj(DBNum).DBCategory = 2 Or DatabaseObj(DBNum).DBCategory = 3 Or DatabaseObj(DBNum).DBCategory = 4 Or DatabaseObj(DBNum).DBCategory = 5 Then
                CategoryKey = "d" & ToSTR(DBNum)
                ' The same index is passed for the image and the selected image, so the database
                ' icon does not change when the root is selected.
                CategoryNode = TVW_CostDBs.Nodes.Add(CategoryKey, DatabaseObj(DBNum).Description, costdbimageEnum.costdbimageCostDatabase, costdbimageEnum.costdbimageCostDatabase)

                For FieldNum = 1 To DatabaseObj(DBNum).NumberOfFields
                    If DatabaseObj(DBNum).IsDBFieldConnected(FieldNum) Then
                        Select Case FieldNum
                            Case 11
                                ' Each field adds its own short suffix to the database key:
                                ' database 3 yields d3-jc, d3-ec, d3-pc and d3-alc. This keeps the
                                ' junction lists under fields 11 and 15 from sharing node keys.
                                CostSectionKey = CategoryKey & "-jc"
                                nodTmp = AddNodeToTreeView(TVW_CostDBs, CategoryKey, CostSectionKey, "Junction Costs", costdbimageEnum.costdbimageJunctionCost, Nothing)

                                LoadJctCostsDBLinks(DBNum, FieldNum, CostSectionKey)
                            Case 15
                                CostSectionKey = CategoryKey & "-ec"
                                nodTmp = AddNodeToTreeView(TVW_CostDBs, CategoryKey, CostSectionKey, "Compressor/Fan Energy Costs", costdbimageEnum.costdbimageEnergyCost, Nothing)

                                LoadJctCostsDBLinks(DBNum, FieldNum, CostSectionKey)
                            Case 12
                                CostSectionKey = CategoryKey & "-pc"
                                nodTmp = AddNodeToTreeView(TVW_CostDBs, CategoryKey, CostSectionKey, "Pipe Costs", costdbimageEnum.costdbimagePipeCost, Nothing)

                                LoadPipeTypeCostsDBLinks(DBNum, FieldNum, CostSectionKey)
                            Case 13
                                CostSectionKey = CategoryKey & "-alc"
                                nodTmp = AddNodeToTreeView(TVW_CostDBs, CategoryKey, CostSectionKey, "Fitting & Loss Costs", costdbimageEnum.costdbimageFittingLossCost, Nothing)

                                LoadPipeTypeCostsDBLinks(DBNum, FieldNum, CostSectionKey)
                        End Select
                    End If
                Next FieldNum
            End If
        Next DBNum
        CategoryNode = Nothing
    End Sub

    ''' <summary>
    ''' Builds the sorted views that the tree builders walk. Tags receive object numbers, indexes
    ''' start as 1 to N, and Sort_Integer_Array_With_IntegerData reorders both arrays together by
    ''' tag. Whatever order the sort gives the tags, the index moves with its tag: for pipes
    ''' numbered 30, 10 and 20 at indexes 1, 2 and 3, tag 10 stays paired with index 2. When a count
    ''' is 0, that pair of arrays is left untouched and the loops elsewhere, running 1 to 0, do
    ''' nothing.
    ''' </summary>
    Private Sub SortPipesAndJunctions()
        Dim Num As Integer

        If EXE_Mode Then On Error Resume Next

        If MaxPipeIndex > 0 Then
            ' ReDim to MaxPipeIndex gives positions 0 to MaxPipeIndex and discards earlier
            ' contents, so a repeated call starts fresh.
            ReDim PipeTags(MaxPipeIndex)
            ReDim PipeIndexes(MaxPipeIndex)
            For Num = 1 To MaxPipeIndex
                PipeTags(Num) = PipeObj(Num).Number
                PipeIndexes(Num) = Num
            Next Num
            Sort_Integer_Array_With_IntegerData(PipeTags, PipeIndexes, MaxPipeIndex, False)
        End If

        If MaxJctIndex > 0 Then
            ReDim JctTags(MaxJctIndex)
            ReDim JctIndexes(MaxJctIndex)
            For Num = 1 To MaxJctIndex
                JctTags(Num) = JctObj(Num).Number
                JctIndexes(Num) = Num
            Next Num
            Sort_Integer_Array_With_IntegerData(JctTags, JctIndexes, MaxJctIndex, False)
        End If
    End Sub

    Private Sub BTN_Close_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Close.Click

        If EXE_Mode Then On Error Resume Next

        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the selected tab's tree to the clipboard as text, one line per list entry. FillList
    ''' runs first, so the text reflects the tree as it is at the moment of the click.
    ''' </summary>
    Private Sub BTN_Copy_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Copy.Click
        Dim i As Integer
        Dim Data As String

        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Select Case SSTab.SelectedIndex
                Case 0
                    FillList(Index:=optSummaryEnum.optSummaryConstraints)
                Case 1
                    FillList(Index:=optSummaryEnum.optSummaryRangeSets)
                Case 2
                    FillList(Index:=optSummaryEnum.optSummaryLinking)
                Case 3
                    FillList(Index:=optSummaryEnum.optSummaryCostDatabases)
            End Select

            With LST_Summary
                ' An empty list returns early and leaves the clipboard untouched. The cursor is
                ' reset before returning because the Try block has no Finally to do it.
                If .RENVEVIAList.Count = 0 Then
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    Return
                End If

                ' Entries are joined with vbNewLine, a carriage return plus line feed. Entries A,
                ' B and C therefore give three lines with no line break after C.
                Data = LST_Summary.RENVEVIAList(0).Name
                For i = 1 To .RENVEVIAList.Count - 1
                    Data = Data & vbNewLine & LST_Summary.RENVEVIAList(i).Name
                Next i
            End With

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(Data)

            Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch e As Exception
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Call ShowMessage(e, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the selected tab's tree to a text file, one entry per line, after the user confirms a
    ''' save dialog offering .txt and .dat filters. The path is read from
    ''' FORMMDI.CMDialogSave.FileName, not from the returned DialogResult.
    ''' </summary>
    Private Sub BTN_File_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_File.Click
        Dim Num As Integer
        Dim i As Integer

        Try
            Dim SaveDialogResult As DialogResult = Common_Mod.DisplaySaveFileDialog("Save Summary Data As", "Text (*.txt)|*.txt|Data (*.dat)|*.dat",
                                                                        ".txt", "*.txt", Me, Nothing, True)
            If SaveDialogResult = System.Windows.Forms.DialogResult.OK Then
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                Select Case SSTab.SelectedIndex
                    Case 0
                        FillList(Index:=optSummaryEnum.optSummaryConstraints)
                    Case 1
                        FillList(Index:=optSummaryEnum.optSummaryRangeSets)
                    Case 2
                        FillList(Index:=optSummaryEnum.optSummaryLinking)
                    Case 3
                        FillList(Index:=optSummaryEnum.optSummaryCostDatabases)
                End Select

                ' FreeFile returns a file number not currently in use, and OpenMode.Output creates
                ' the file or overwrites an existing one.
                Num = FreeFile()

                FileOpen(Num, FORMMDI.CMDialogSave.FileName, OpenMode.Output)
                With LST_Summary
                    For i = 0 To .RENVEVIAList.Count - 1
                        ' PrintLine ends each entry with a line terminator, so unlike the
                        ' clipboard text, the file ends with a line break after its last entry.
                        PrintLine(Num, LST_Summary.RENVEVIAList(i).Name)
                    Next i
                End With

                FileClose(Num)
            End If
        Catch e As Exception
            Call ShowMessage(e, Me, "")
        End Try

        ' The cursor is reset after the Try block, which covers success, a cancelled dialog and a
        ' caught failure alike.
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the optimization summary topic when automated sizing is used anywhere, and the cost
    ''' summary topic otherwise. This uses the same test by which the load handler picks the form's
    ''' mode.
    ''' </summary>
    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click
        If IsAutomatedSizingUsedAny() Then
            HelpLinks(HelpEnum.Optimization_Summary_Window).OpenHelpFile()
        Else
            HelpLinks(HelpEnum.Cost_Summary_Window).OpenHelpFile()
        End If
    End Sub

    ''' <summary>
    ''' The order of steps matters. The image lists must be filled before any tree is given its
    ''' ImageList, and SortPipesAndJunctions must run before the Show routines, since they all read
    ''' PipeIndexes, PipeTags and JctIndexes.
    ''' </summary>
    Private Sub OptSummaryForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        'Set up common form details
        SetFonts(Me)
        SetFormStyles(Me, 0)
        SetOptSummaryImages()

        ' LST_Summary serves only as a staging list for copy and file export, so it stays hidden.
        LST_Summary.Visible = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        'Set up a working object and pipe sorts
        SortPipesAndJunctions()

        ' With automated sizing in use, all four trees are built and the constraint tab is
        ' selected. Otherwise the form is retitled, three tabs are hidden and only the cost
        ' database tree is filled.
        If IsAutomatedSizingUsedAny() Then

            'Set up treeview symbology
            ShowConstraints()
            ShowRangeSets()
            ShowLinks()

            'Set up fresh tree layouts
            ShowDatabase()
            SSTab.SelectedIndex = 0 'select the constraint list tab

        Else
            Me.Text = "Cost Summary"

            'set the form tabs for cost summary
            SSTab_ConstraintSets.TabVisible = False
            SSTab_RangeSets.TabVisible = False
            SSTab_Linking.TabVisible = False
            SSTab_CostDatabases.TabVisible = True
            ShowDatabase()
        End If

    End Sub

    ''' <summary>
    ''' Builds the link tree and three count labels in three passes. The first pass lists pipes with
    ''' OptimizeFlag 5 and LinkData of 0 or below under the root AP1. The second pass places pipes
    ''' with positive LinkData and OptimizeFlag 4 or more under the node of the pipe their LinkData
    ''' names. The third pass adds OptimizeFlag 1 pipes under the B, C or D node that matches their
    ''' master pipe, so it must run after the first two passes have created those keys.
    ''' </summary>
    Private Sub ShowLinks()
        Dim Num As Integer
        Dim JNdx As Integer
        Dim LinkedNdx As Integer
        Dim NewSectionKey As String
        Dim MainLinkKey As String
        Dim NumLinks As Integer
        Dim NumLnks As String
        Dim PipeIndex As Integer
        Dim MasterPipeIndex As Integer
        Dim LinkSectionTitle As String
        Dim LinkBasisPipeTitle As String
        Dim LinkNotBasisPipeTitle As String
        Dim DepDesignPipeTitle As String
        Dim LinkErrorPipeTitle As String
        Dim LinkOtherPipeTitle As String
        Dim nodTmp As TreeNode

        ' These strings are node key prefixes. AP1 keys the single root, B, C and D are each
        ' followed by a pipe number depending on the kind of node, and Z keys the Broken Links
        ' root.
        LinkSectionTitle = "AP1"
        LinkBasisPipeTitle = "AJ1"
        LinkNotBasisPipeTitle = "B"
        LinkErrorPipeTitle = "C"
        DepDesignPipeTitle = "D"
        LinkOtherPipeTitle = "E"
        NewSectionKey = "Z"

        If EXE_Mode Then On Error Resume Next

        TVW_Links.Nodes.Clear()

        TVW_Links.ImageList = LinkingIcons

        'add section head Links
        nodTmp = AddNodeToTreeView(TVW_Links, "", LinkSectionTitle, "Pipe Links", linkEnum.linkPipes, Nothing)

        'put linkbasis pipes in
        JNdx = 0
        For Num = 1 To MaxPipeIndex
            'get next pipe in system to process
            PipeIndex = PipeIndexes(Num)
            With PipeObj(PipeIndex)
                If .LinkData <= 0 And .OptimizeFlag = 5 Then

                    'set this pipe as a link basis pipe
                    JNdx = JNdx + 1

                    ' The suffix is " [1 link]" for one link, " [n links]" for more than one, and
                    ' empty for zero. NumLinkedPipes is asked by pipe number, not by index.
                    NumLinks = NumLinkedPipes(.Number, False)

                    Select Case NumLinks
                        Case 1
                            NumLnks = " [1 link]"
                        Case Is > 0
                            NumLnks = " [" & ToSTR(NumLinks) & " links]"
                        Case Else
                            NumLnks = ""
                    End Select

                    If .LinkData = -1 Then      'LinkData=-1, pipe is link basis
                        ' PipeTags(Num) is the number of the pipe at this sorted position, the
                        ' same pipe as PipeIndexes(Num), so basis pipe 3 gets key B3. A LinkData
                        ' other than -1 falls to the Not Linked branch and is keyed with C.
                        nodTmp = AddNodeToTreeView(TVW_Links, LinkSectionTitle, LinkNotBasisPipeTitle & ToSTR(PipeTags(Num)), .NumberAndName(True, 1, False) & " -- Link Basis" & NumLnks, linkEnum.linkBasis, Nothing)
                    Else  'LinkData=0, pipe is available to be a link basis pipe
                        nodTmp = AddNodeToTreeView(TVW_Links, LinkSectionTitle, LinkErrorPipeTitle & ToSTR(PipeTags(Num)), .NumberAndName(True, 1, False) & " --  Not Linked" & NumLnks, linkEnum.linkNone, Nothing)
                    End If
                End If
            End With
        Next Num

        LBL_NumberOfDesignVariables.Text = ToSTR(JNdx)
        LinkedNdx = 0 'counts linked pipes

        'first list the regular linked pipes
        For Num = 1 To MaxPipeIndex
            'get next pipe in system to process
            PipeIndex = PipeIndexes(Num)
            With PipeObj(PipeIndex)
                If .LinkData > 0 And .OptimizeFlag >= 4 Then

                    LinkedNdx = LinkedNdx + 1

                    NumLinks = NumLinkedPipes(.Number, False)

                    Select Case NumLinks
                        Case 1
                            NumLnks = " [1 link]"
                        Case Is > 0
                            NumLnks = " [" & ToSTR(NumLinks) & " links]"
                        Case Else
                            NumLnks = ""
                    End Select

                    ' LinkData is used as the number of a link basis pipe. A pipe with LinkData 3
                    ' joins node B3 under key D plus its own number, for example D7.
                    MainLinkKey = LinkNotBasisPipeTitle & ToSTR(.LinkData)

                    ' When no pipe with that number was added as a Link Basis node in the first
                    ' pass, the pipe goes under a Broken Links root keyed Z. That root is created
                    ' the first time it is needed and reused after that.
                    If Not FindTreeNodeByNameKey(TVW_Links, MainLinkKey) Is Nothing Then
                        nodTmp = AddNodeToTreeView(TVW_Links, MainLinkKey, DepDesignPipeTitle & ToSTR(PipeTags(Num)), .NumberAndName(True, 1, False) & NumLnks, linkEnum.linkRegular, Nothing)
                    Else
                        MainLinkKey = NewSectionKey
                        If FindTreeNodeByNameKey(TVW_Links, MainLinkKey) Is Nothing Then
                            nodTmp = AddNodeToTreeView(TVW_Links, "", MainLinkKey, "Broken Links", linkEnum.LinkErr, Nothing)
                        End If

                        nodTmp = AddNodeToTreeView(TVW_Links, MainLinkKey, DepDesignPipeTitle & ToSTR(PipeTags(Num)), .NumberAndName(True, 1, False) & NumLnks, linkEnum.linkRegular, Nothing)
                    End If
                End If
            End With
        Next Num

        'now list the dependent design pipes...these pipes will reference link basis pipes, not just "regular" linked pipes
        For Num = 1 To MaxPipeIndex
            'get next pipe in system to process
            PipeIndex = PipeIndexes(Num)

            With PipeObj(PipeIndex)
                ' OptimizeFlag 1 with positive LinkData selects dependent design pipes. They are
                ' counted into LinkedNdx together with the regular linked pipes.
                If .LinkData > 0 And .OptimizeFlag = 1 Then
                    LinkedNdx = LinkedNdx + 1

                    ' A result of 0 or less from GetUltimateLinkPipeIndex sends the pipe to a
                    ' Linking Error node directly under AP1, without a link count.
                    If .GetUltimateLinkPipeIndex(False) > 0 Then
                        'get the master pipe's index
                        MasterPipeIndex = PipeIndexFromTag(.LinkData)

                        NumLinks = NumLinkedPipes(.Number, False)

                        Select Case NumLinks
                            Case 1
                                NumLnks = " [1 link]"
                            Case Is > 0
                                NumLnks = " [" & ToSTR(NumLinks) & " links]"
                            Case Else
                                NumLnks = ""
                        End Select

                        If PipeObj(MasterPipeIndex).LinkData = -1 Then
                            MainLinkKey = LinkNotBasisPipeTitle & ToSTR(.LinkData)
                        ElseIf PipeObj(MasterPipeIndex).LinkData = 0 Then
                            MainLinkKey = LinkErrorPipeTitle & ToSTR(.LinkData)
                        Else
                            MainLinkKey = DepDesignPipeTitle & ToSTR(.LinkData)
                        End If

                        If Not FindTreeNodeByNameKey(TVW_Links, MainLinkKey) Is Nothing Then
                            nodTmp = AddNodeToTreeView(TVW_Links, MainLinkKey, DepDesignPipeTitle & ToSTR(PipeTags(Num)), .NumberAndName(True, 1, False) & " -- Dependent Design Link" & NumLnks, linkEnum.linkDependent, Nothing)
                        Else
                            MainLinkKey = NewSectionKey
                            If FindTreeNodeByNameKey(TVW_Links, MainLinkKey) Is Nothing Then
                                nodTmp = AddNodeToTreeView(TVW_Links, "", MainLinkKey, "Broken Links", linkEnum.LinkErr, Nothing)
                            End If

                            nodTmp = AddNodeToTreeView(TVW_Links, MainLinkKey, DepDesignPipeTitle & ToSTR(PipeTags(Num)), .NumberAndName(True, 1, False) & " -- Dependent Design Link" & NumLnks, linkEnum.linkDependent, Nothing)
                        End If
                    Else
                        NumLnks = ""
                        nodTmp = AddNodeToTreeView(TVW_Links, LinkSectionTitle, DepDesignPipeTitle & ToSTR(PipeTags(Num)), .NumberAndName(True, 1, False) & " -- Linking Error" & NumLnks, linkEnum.LinkErr, Nothing)
                    End If
                End If
            End With
        Next Num

        ' LinkedNdx counts the pipes of the second and third passes, including those placed under
        ' Broken Links or Linking Error.
        LBL_NumberOfLinkedPipes.Text = ToSTR(LinkedNdx)

        ' The pipes that remain are reported as unoptimized. With 10 pipes, 3 counted in the first
        ' pass and 4 linked, the label shows 3.
        LBL_NumberUnoptimizedPipes.Text = ToSTR(MaxPipeIndex - LinkedNdx - JNdx)

        nodTmp = Nothing
    End Sub

    Private Sub SSTab_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles SSTab.SelectedPageChanged

    End Sub

    ''' <summary>
    ''' Builds the design requirement tree with up to four sections: pipes, pumps, control valves
    ''' and other junctions. A section appears only when its constraint store holds at least one
    ''' set. Each section adds its set nodes first, then one node for each constraint name a
    ''' component carries, with the key of the matching set as the parent key.
    ''' </summary>
    Private Sub ShowConstraints()
        Dim Num As Integer
        Dim ConstraintKey As String
        Dim ConstraintCategory As String
        Dim LinkSectionTitle As String
        Dim JctSectionTitle As String
        Dim PumpSectionTitle As String
        Dim CVSectionTitle As String
        Dim JctBlock As String
        Dim CVBlock As String
        Dim PipeBlock As String
        Dim PumpBlock As String
        Dim JctIndex As Integer, JNdx As Integer
        Dim TtlNum As Integer
        Dim ConstraintIndex As Integer

        Dim CrossUseNode As TreeNode
        Dim nodTmp As TreeNode

        If EXE_Mode Then On Error Resume Next

        LinkSectionTitle = "AP1"
        JctSectionTitle = "AJ1"
        PumpSectionTitle = "AM1"
        CVSectionTitle = "AC1"

        ' A set key adds C and the set number to the section key. For example, the second pipe set
        ' is AP1C2 and the first control valve set is AC1C1.
        PumpBlock = PumpSectionTitle & "C"
        CVBlock = CVSectionTitle & "C"
        JctBlock = JctSectionTitle & "C"
        PipeBlock = LinkSectionTitle & "C"

        TVW_Constraints.Nodes.Clear()

        TVW_Constraints.ImageList = ConstraintSetIcons

        With PipeConstraints
            If .NumConstraintSets > 0 Then
                'Add the constraint sets to the Constraint List and add the pipes that are using these constraint sets
                CrossUseNode = AddNodeToTreeView(TVW_Constraints, "", LinkSectionTitle, "Pipe Design Requirements", constraintEnum.constraintPipes, Nothing)

                For Num = 1 To .NumConstraintSets
                    ' Each set label carries a usage count: " (1 pipe)" for one, " (4 pipes)" for
                    ' four, and nothing for zero.
                    TtlNum = NumPipesUsingConstraint(.ConstraintSet(Num).SetName)
                    Select Case TtlNum
                        Case 1
                            ConstraintCategory = " (1 pipe)"
                        Case Is > 0
                            ConstraintCategory = " (" & ToSTR(TtlNum) & " pipes)"
                        Case Else
                            ConstraintCategory = ""
                    End Select

                    nodTmp = AddNodeToTreeView(TVW_Constraints, "", PipeBlock & ToSTR(Num), .ConstraintSet(Num).SetName & ConstraintCategory, constraintEnum.ConstraintSet, CrossUseNode)
                Next Num

                For Num = 1 To MaxPipeIndex
                    ConstraintIndex = PipeIndexes(Num)

                    With PipeObj(ConstraintIndex)
                        For JNdx = 1 To .NumConstraints
                            ' The parent is found by looking up the pipe's constraint name in
                            ' PipeConstraints, and the child key adds the PipeObj index, so pipe
                            ' index 5 in set 2 gets AP1C25. One node is added per constraint name,
                            ' so a pipe carrying two names is listed once for each name.
                            ConstraintKey = PipeBlock & ToSTR(PipeConstraints.GetConstraintSetIndex(.ConstraintName(JNdx)))

                            nodTmp = AddNodeToTreeView(TVW_Constraints, ConstraintKey, ConstraintKey & ToSTR(ConstraintIndex), .NumberAndName(True, 1, False), constraintEnum.constraintSpecificPipe, Nothing)
                        Next JNdx
                    End With
                Next Num
            End If
        End With

        'Add the Pump sets to the Pump List and add the pumps that are using these Pump sets
        With PumpConstraints
            If .NumConstraintSets > 0 Then
                CrossUseNode = AddNodeToTreeView(TVW_Constraints, "", PumpSectionTitle, "Pump Design Requirements", constraintEnum.constraintPumps, Nothing)
                For Num = 1 To .NumConstraintSets
                    ' Pump sets are counted only over junctions of type 17, and control valve sets
                    ' below only over type 9.
                    TtlNum = NumJctsUsingConstraint(.ConstraintSet(Num).SetName, 17)
                    Select Case TtlNum
                        Case 1
                            ConstraintCategory = " (1 pump)"
                        Case Is > 0
                            ConstraintCategory = " (" & ToSTR(TtlNum) & " pumps)"
                        Case Else
                            ConstraintCategory = ""
                    End Select
                    nodTmp = AddNodeToTreeView(TVW_Constraints, "", PumpBlock & ToSTR(Num), .ConstraintSet(Num).SetName & ConstraintCategory, constraintEnum.ConstraintSet, CrossUseNode)
                Next Num

                For Num = 1 To MaxJctIndex
                    JctIndex = JctIndexes(Num)

                    ' Only pump junctions are listed in this section, and their constraint names
                    ' are read from JPump.
                    If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
                        With JctObj(JctIndex).JPump
                            For JNdx = 1 To .NumConstraints
                                ConstraintKey = PumpBlock & ToSTR(PumpConstraints.GetConstraintSetIndex(.ConstraintName(JNdx)))
                                nodTmp = AddNodeToTreeView(TVW_Constraints, ConstraintKey, ConstraintKey & ToSTR(JctIndex), JctObj(JctIndex).NumberAndName(True, 1, False), constraintEnum.constraintSpecificPump, Nothing)
                            Next JNdx
                        End With
                    End If
                Next Num
            End If
        End With

        'Add the Control Valve sets to the Control Valve List and add the control valves that are using these control valve sets
        With CVConstraints
            If .NumConstraintSets > 0 Then
                CrossUseNode = AddNodeToTreeView(TVW_Constraints, "", CVSectionTitle, "Control Valve Design Requirements", constraintEnum.constraintCVs, Nothing)
                For Num = 1 To .NumConstraintSets
                    TtlNum = NumJctsUsingConstraint(.ConstraintSet(Num).SetName, 9)
                    Select Case TtlNum
                        Case 1
                            ConstraintCategory = " (1 control valve)"
                        Case Is > 0
                            ConstraintCategory = " (" & ToSTR(TtlNum) & " control valves)"
                        Case Else
                            ConstraintCategory = ""
                    End Select

                    nodTmp = AddNodeToTreeView(TVW_Constraints, "", CVBlock & ToSTR(Num), .ConstraintSet(Num).SetName & ConstraintCategory, constraintEnum.ConstraintSet, CrossUseNode)
                Next Num

                For Num = 1 To MaxJctIndex
                    JctIndex = JctIndexes(Num)

                    ' Only control valve junctions are listed in this section, and their
                    ' constraint names are read from JControlValve.
                    If JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                        With JctObj(JctIndex).JControlValve
                            For JNdx = 1 To .NumConstraints
                                ConstraintKey = CVBlock & ToSTR(CVConstraints.GetConstraintSetIndex(.ConstraintName(JNdx)))
                                nodTmp = AddNodeToTreeView(TVW_Constraints, ConstraintKey, ConstraintKey & ToSTR(JctIndex), JctObj(JctIndex).NumberAndName(True, 1, False), constraintEnum.constraintSpecificCV, Nothing)
                            Next JNdx
                        End With
                    End If
                Next Num
            End If
        End With

        'Add the Junction sets to the Junction List and add the junctions that are using these junction sets
        With JctConstraints
            If .NumConstraintSets > 0 Then
                CrossUseNode = AddNodeToTreeView(TVW_Constraints, "", JctSectionTitle, "General Junction Design Requirements", constraintEnum.constraintJcts, Nothing)
                For Num = 1 To .NumConstraintSets
                    ' Type 0 makes the count include junctions of every type that carry this set
                    ' name.
                    TtlNum = NumJctsUsingConstraint(.ConstraintSet(Num).SetName, 0)
                    Select Case TtlNum
                        Case 1
                            ConstraintCategory = " (1 junction)"
                        Case Is > 0
                            ConstraintCategory = " (" & ToSTR(TtlNum) & " junctions)"
                        Case Else
                            ConstraintCategory = ""
                    End Select

                    nodTmp = AddNodeToTreeView(TVW_Constraints, "", JctBlock & ToSTR(Num), .ConstraintSet(Num).SetName & ConstraintCategory, constraintEnum.ConstraintSet, CrossUseNode)
                Next Num

                For Num = 1 To MaxJctIndex
                    JctIndex = JctIndexes(Num)

                    With JctObj(JctIndex).SpecificJunctionType
                        ' Pumps and control valves are skipped here because their own sections
                        ' list them. Other junctions qualify only when their SpecificJunctionType
                        ' reports constraints.
                        If .JctHasConstraints And Not JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP And Not JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then

                            For JNdx = 1 To .NumConstraints
                                ConstraintKey = JctBlock & ToSTR(JctConstraints.GetConstraintSetIndex(.ConstraintName(JNdx)))
                                nodTmp = AddNodeToTreeView(TVW_Constraints, ConstraintKey, ConstraintKey & ToSTR(JctIndex), JctObj(JctIndex).NumberAndName(True, 1, False), constraintEnum.constraintSpecificJct, Nothing)
                            Next JNdx
                        End If
                    End With
                Next Num
            End If
        End With

        nodTmp = Nothing
    End Sub

    ''' <summary>
    ''' Builds the common size group tree. It adds a root AP1, then one node per project group keyed
    ''' AP1R plus the group number and labeled with its pipe count, then each qualifying pipe under
    ''' its group. Pipes whose group name does not resolve to a group number are gathered under an
    ''' extra AP1R0 node. That node is created for the first such pipe and relabeled with the final
    ''' count after the loop.
    ''' </summary>
    Private Sub ShowRangeSets()
        Dim SectionKey As String
        Dim Num As Integer
        Dim ParentRangeSet As Integer
        Dim NumErr As Integer
        Dim NumPipes As Integer
        Dim numPipesStr As String
        Dim RangeSetKey As String
        Dim RangeSetPipeIndex As Integer
        Dim LinkSectionTitle As String
        Dim JctBlock As String
        Dim CVBlock As String
        Dim PumpBlock As String
        Dim erlvlSetSection As String
        Dim erlvlPipeSection As String
        Dim erlvlPipeItem As String
        Dim nodTmp As TreeNode

        If EXE_Mode Then On Error Resume Next

        'key values used on the treeviews
        LinkSectionTitle = "AP1"
        JctBlock = "AJ1"
        PumpBlock = "AM1"
        CVBlock = "AC1"

        erlvlSetSection = PumpBlock & "R"
        erlvlPipeSection = CVBlock & "R"
        erlvlPipeItem = JctBlock & "R"
        RangeSetKey = LinkSectionTitle & "R"

        NumErr = 0
        TVW_RangeSets.Nodes.Clear()
        TVW_RangeSets.ImageList = RangeSetIcons

        If NumberOfProjectPipeSizeRanges > 0 Then
            'Add the RangeSets to the RangeSet List and add the Pipes that are using these range sets
            nodTmp = AddNodeToTreeView(TVW_RangeSets, "", LinkSectionTitle, "Common Size Group", rangeSetEnum.rangeSetSet, Nothing)
            For Num = 1 To NumberOfProjectPipeSizeRanges
                ' The count matches by group name only; the IsPipeDiscreteOrDependent test used
                ' for the listing below is not applied to it.
                NumPipes = NumPipesUsingRangeSet(PipeSizeRange(Num).Name)
                Select Case NumPipes
                    Case 1
                        numPipesStr = " (1 pipe)"
                    Case Is > 0
                        numPipesStr = " (" & ToSTR(NumPipes) & " pipes)"
                    Case Else
                        numPipesStr = ""
                End Select
                nodTmp = AddNodeToTreeView(TVW_RangeSets, LinkSectionTitle, RangeSetKey & ToSTR(Num), PipeSizeRange(Num).Name & numPipesStr, rangeSetEnum.rangeSetPipes, Nothing)
            Next Num

            For Num = 1 To MaxPipeIndex
                RangeSetPipeIndex = PipeIndexes(Num)

                With PipeObj(RangeSetPipeIndex)
                    ' Pipes with an empty group name, or that fail IsPipeDiscreteOrDependent, are
                    ' not listed.
                    If (Not EmptyString(.PipeSizeRangeName)) And .IsPipeDiscreteOrDependent Then
                        'set the range set and pipe key
                        ParentRangeSet = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                        If ParentRangeSet > 0 Then
                            SectionKey = RangeSetKey & ToSTR(ParentRangeSet)
                            ' The pipe key is the group key plus the PipeObj index, so AP1R2 and
                            ' index 7 give AP1R27.
                            nodTmp = AddNodeToTreeView(TVW_RangeSets, SectionKey, SectionKey & ToSTR(RangeSetPipeIndex), .NumberAndName(True, 1, False), rangeSetEnum.rangeSetSpecificPipe, Nothing)
                        Else
                            ' The invalid-group node is created only while NumErr is still 0, so
                            ' later invalid pipes reuse the same node.
                            If NumErr = 0 Then nodTmp = AddNodeToTreeView(TVW_RangeSets, LinkSectionTitle, RangeSetKey & ToSTR(0), "Pipes With An Invalid Common Size Group", rangeSetEnum.rangeSetNotValid, Nothing)
                            NumErr = NumErr + 1
                            SectionKey = RangeSetKey & ToSTR(0)
                            nodTmp = AddNodeToTreeView(TVW_RangeSets, SectionKey, SectionKey & ToSTR(RangeSetPipeIndex), .NumberAndName(True, 1, False), rangeSetEnum.rangeSetSpecificPipe, Nothing)
                        End If
                    End If
                End With
            Next Num

            ' The count is not known while the loop runs, so the label is rewritten afterwards: 1
            ' gives "(1 pipe)" and 3 gives "(3 pipes)".
            If NumErr > 0 Then
                nodTmp = FindTreeNodeByNameKey(TVW_RangeSets, RangeSetKey & ToSTR(0))

                If NumErr = 1 Then
                    nodTmp.Text = "Pipes With An Invalid Common Size Group (1 pipe)"
                Else
                    nodTmp.Text = "Pipes With An Invalid Common Size Group (" & ToSTR(NumErr) & " pipes)"
                End If
            End If
        End If

        nodTmp = Nothing
    End Sub

    ''' <summary>
    ''' Counts pipes that carry LocalConstraintName among their constraint names. Exit For counts
    ''' each pipe once even if the name repeats. Raw PipeObj order is used, since order does not
    ''' change a count. With names A and B on pipe 1, B on pipe 2 and none on pipe 3, asking for B
    ''' returns 2.
    ''' </summary>
    Private Function NumPipesUsingConstraint(ByRef LocalConstraintName As String) As Integer
        Dim Num As Integer
        Dim JNdx As Integer
        Dim CheckNum As Integer

        'This routine returns the number of pipes with a constraint set
        CheckNum = 0
        For Num = 1 To MaxPipeIndex
            With PipeObj(Num)
                For JNdx = 1 To .NumConstraints
                    If .ConstraintName(JNdx) = LocalConstraintName Then
                        CheckNum = CheckNum + 1
                        Exit For
                    End If
                Next JNdx
            End With
        Next Num
        NumPipesUsingConstraint = CheckNum
    End Function

    ''' <summary>
    ''' Counts pipes whose PipeSizeRangeName equals the given name, walking raw PipeObj indexes from
    ''' 1 to MaxPipeIndex.
    ''' </summary>
    Private Function NumPipesUsingRangeSet(ByRef LocalRangeSetName As String) As Integer
        Dim Num As Integer
        Dim CheckNum As Integer

        'This routine returns the number of pipes which have this range set as their sizing method
        CheckNum = 0
        For Num = 1 To MaxPipeIndex
            With PipeObj(Num)
                If .PipeSizeRangeName = LocalRangeSetName Then CheckNum = CheckNum + 1
            End With
        Next Num
        NumPipesUsingRangeSet = CheckNum
    End Function

    ''' <summary>
    ''' JType 0, the default, accepts every junction type; any other value must equal JctType. Only
    ''' junctions whose SpecificJunctionType reports constraints are checked, and each is counted at
    ''' most once.
    ''' </summary>
    Private Function NumJctsUsingConstraint(ByRef LocalConstraintName As String, Optional ByRef JType As Integer = 0) As Integer
        Dim JNdx As Integer
        Dim JctNum As Integer
        Dim CheckNum As Integer

        'This routine returns the number of junctions of a specific type using a specific constraint set

        CheckNum = 0
        For JctNum = 1 To MaxJctIndex
            If JType = 0 Or JType = JctObj(JctNum).JctType Then
                With JctObj(JctNum).SpecificJunctionType
                    If .JctHasConstraints Then
                        For JNdx = 1 To .NumConstraints
                            If .ConstraintName(JNdx) = LocalConstraintName Then
                                CheckNum = CheckNum + 1
                                Exit For
                            End If
                        Next JNdx
                    End If
                End With
            End If
        Next JctNum

        NumJctsUsingConstraint = CheckNum
    End Function


    'This routine transfers data from a tree view to the list box
    Friend Sub FillList(ByRef Index As optSummaryEnum)
        Select Case Index
            Case optSummaryEnum.optSummaryConstraints
                CommonControls.TransferTreeViewToListBox(TVW_Constraints, LST_Summary, 4, False)
            Case optSummaryEnum.optSummaryRangeSets
                CommonControls.TransferTreeViewToListBox(TVW_RangeSets, LST_Summary, 4, False)
            Case optSummaryEnum.optSummaryLinking
                CommonControls.TransferTreeViewToListBox(TVW_Links, LST_Summary, 4, False)
            Case optSummaryEnum.optSummaryCostDatabases
                CommonControls.TransferTreeViewToListBox(TVW_CostDBs, LST_Summary, 4, False)
        End Select
    End Sub

#End Region

End Class
