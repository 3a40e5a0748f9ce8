' Decides which libraries and library sections in the TVW_LibrariesConnected tree may be connected
' to the model, then turns the tree's check states into DatabaseObject entries. The tree has three
' levels: library roots, content sections (among them "Cost" and "Others"), and the items inside
' each section. CheckForDuplicateContent compares content names against other checked libraries
' and unchecks any section or item that clashes. SetBranchCheckBoxState sets the checkbox style of
' a branch and normally ends by calling UpdateConnectedLibrariesList, which rebuilds the shared
' ConnectedLibraries dictionary from scratch. FinalizeDBObject then copies that dictionary into
' ComponentData.DatabaseObj, so it must run after the dictionary has been rebuilt; LoadFlag and
' SuppressUpdateConnectedLibraries gate when the rebuild happens.
Partial Public Class LibraryBrowser_UC
    Inherits UserControl

#Region "Member Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Works by tree depth. A root recurses into each of its sections, a section is compared as a
    ''' whole, and an item is compared by way of its parent section. Clashes are found by name: any
    ''' name from this node's content that also occurs in the same-named, checked section of another
    ''' checked library blocks the connection.
    ''' </summary>
    Private Sub CheckForDuplicateContent(ByVal CheckingNode As TreeNode)
        If CheckingNode.Parent Is Nothing Then
            Dim IsChecked As Boolean = False
            ' A library with no sections returns at once and keeps whatever check state it already
            ' had.
            If CheckingNode.Nodes.Count = 0 Then Exit Sub
            For Each Node As TreeNode In CheckingNode.Nodes
                CheckForDuplicateContent(Node)
                If Node.Checked = True Then IsChecked = True
            Next
            ' The root ends up checked if at least one of its sections survived the comparison.
            ' For example, with sections A and B where only B clashes, A stays checked and so does
            ' the root.
            CheckingNode.Checked = IsChecked
        ElseIf CheckingNode.Parent.Parent Is Nothing Then
            'Handle subbranch
            Dim nodeContent As NodeData = CType(CheckingNode.Tag, NodeData)

            ' ConnectedContents gathers names from the other checked libraries, and
            ' CheckingContents gathers names from the node being checked. The two lists are
            ' intersected below.
            Dim ConnectedContents As New List(Of String)
            Dim CheckingContents As New List(Of String)

            For Each trvNode As TreeNode In TVW_LibrariesConnected.Nodes
                'Skip over unchecked libraries and the library the node is from
                If trvNode.Checked = True AndAlso trvNode.Name <> CheckingNode.Parent.Name Then
                    Dim NodeInfo As NodeData = CType(trvNode.Tag, NodeData)
                    ' Only another library that has a section with the same Name, and has that
                    ' section checked, adds names to the comparison.
                    If trvNode.Nodes.Item(CheckingNode.Name) IsNot Nothing AndAlso trvNode.Nodes.Item(CheckingNode.Name).Checked Then
                        ' For a section whose ContentType is -1, only the child names under the
                        ' other library's "Cost" section are gathered. For any other type, the
                        ' names come from that library's LibraryContents entry for the same
                        ' content type, passed through GetContentNames.
                        If nodeContent.ContentType = -1 Then
                            'Handle the "Others"
                            If trvNode.Nodes.Item("Cost") IsNot Nothing Then
                                'handle Cost items separately since the costs are not actually content but attributes.
                                For Each costNode As TreeNode In trvNode.Nodes.Item("Cost").Nodes
                                    ConnectedContents.Add(costNode.Name)
                                Next
                            End If
                        Else
                            'Add connected Contents to list always.
                            ConnectedContents.AddRange(GetContentNames(nodeContent.ContentType, LibraryContents(NodeInfo.FileSource)(nodeContent.ContentType)))
                        End If
                    End If
                End If
            Next

            ' The -1 case compares this section's child node names. Otherwise this library's own
            ' LibraryContents for the type are used, looked up by its FileSource.
            If nodeContent.ContentType = -1 Then
                'Handle the "Others"
                For Each subNode As TreeNode In CheckingNode.Nodes
                    CheckingContents.Add(subNode.Name)
                Next
            Else
                CheckingContents.AddRange(GetContentNames(nodeContent.ContentType, LibraryContents(nodeContent.FileSource)(nodeContent.ContentType)))
            End If

            ' Intersect yields the distinct shared names. For example, connected {"Water","Air"}
            ' against checking {"Air","Oil"} gives {"Air"}, a count of 1, so the section is
            ' rejected.
            Dim addedContents = ConnectedContents.Intersect(CheckingContents)
            ' Sections of ContentType.Other are never rejected, even when names overlap. The -1
            ' sections are not excluded and can be rejected.
            If addedContents.Count >= 1 AndAlso nodeContent.ContentType <> ContentType.Other Then
                ' On rejection the section and all of its items are unchecked together. On
                ' acceptance, all items are checked again, which overwrites any earlier per-item
                ' choices.
                CheckingNode.Checked = False
                For Each childNode As TreeNode In CheckingNode.Nodes
                    childNode.Checked = False
                Next

                ' Requires the control to sit on a LibraryMgr_Form. Any other parent form makes
                ' the CType cast throw.
                Dim LibMgr As LibraryMgr_Form = CType(Me.ParentForm, LibraryMgr_Form)
                LibMgr.DisplayMessage("Some of the content in the selected library share names or data with content that is already connected. Cannot connect these library sections to the model.")
            Else
                CheckingNode.Checked = True
                For Each childNode As TreeNode In CheckingNode.Nodes
                    childNode.Checked = True
                Next
            End If
        Else
            'Handle subbranch
            Dim nodeContent As NodeData = CType(CheckingNode.Tag, NodeData)

            Dim ConnectedContents As New List(Of String)
            Dim CheckingContents As New List(Of String)

            For Each trvNode As TreeNode In TVW_LibrariesConnected.Nodes
                'Skip over unchecked libraries and the library the node is from
                If trvNode.Checked = True AndAlso trvNode.Name <> CheckingNode.Parent.Parent.Name Then
                    Dim NodeInfo As NodeData = CType(trvNode.Tag, NodeData)
                    If trvNode.Nodes.Item(CheckingNode.Parent.Name) IsNot Nothing AndAlso trvNode.Nodes.Item(CheckingNode.Parent.Name).Checked Then
                        If nodeContent.ContentType = -1 Then
                            'Handle the "Others"
                            If trvNode.Nodes.Item("Cost") IsNot Nothing Then
                                'handle Cost items separately since the costs are not actually content but attributes.
                                For Each costNode As TreeNode In trvNode.Nodes.Item("Cost").Nodes
                                    ConnectedContents.Add(costNode.Name)
                                Next
                            End If
                        Else
                            'Add connected Contents to list always.
                            ConnectedContents.AddRange(GetContentNames(nodeContent.ContentType, LibraryContents(NodeInfo.FileSource)(nodeContent.ContentType)))
                        End If
                    End If
                End If
            Next

            ' A -1 item compares only its own name. Any other item compares the whole section's
            ' content names from this library, so an item is rejected whenever any name in its
            ' section clashes.
            If nodeContent.ContentType = -1 Then
                'Handle the "Others"
                CheckingContents.Add(CheckingNode.Name)
            Else
                CheckingContents.AddRange(GetContentNames(nodeContent.ContentType, LibraryContents(nodeContent.FileSource)(nodeContent.ContentType)))
            End If

            Dim addedContents = ConnectedContents.Intersect(CheckingContents)
            If addedContents.Count >= 1 AndAlso nodeContent.ContentType <> ContentType.Other Then
                ' Only this item is unchecked; its siblings and its parent section are left as
                ' they were.
                CheckingNode.Checked = False
                Dim LibMgr As LibraryMgr_Form = CType(Me.ParentForm, LibraryMgr_Form)
                LibMgr.DisplayMessage("Some of the content in the selected library share names or data with content that is already connected. Cannot connect these library sections to the model.")
            Else
                CheckingNode.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reduces each raw content line to the name used for clash checks. Content types without a
    ''' Case add nothing. A Junction line without a '|' throws when indexed.
    ''' </summary>
    Private Function GetContentNames(ByVal ContentType As ContentType, ByVal Contents As List(Of String)) As List(Of String)
        Dim ContentNames As New List(Of String)
        For Each line As String In Contents
            Select Case ContentType
                ' Takes the text between the first and second '|' up to the first comma. For
                ' example, "a|b,c|d" gives "b".
                Case ContentType.Junction
                    'format, displayname| code #|geometry reference, junction type
                    ContentNames.Add(line.Split("|"c)(1).Split(","c)(0))
                ' Fitting and PipeMaterial lines are compared whole; Fluid, Insulation and Solid
                ' use the text before the first comma.
                Case ContentType.Fitting
                    ContentNames.Add(line)
                Case ContentType.Fluid
                    'Format is name, flags, other params, db version or unit system
                    ContentNames.Add(line.Split(","c)(0))
                Case ContentType.Insulation
                    'Name, flags,k,k,sp heat,od
                    ContentNames.Add(line.Split(","c)(0))
                Case ContentType.Solid
                    'name, flags, density, viscosity, sp heat, yield, bulk, rigidity tension, poisssons ratio
                    ContentNames.Add(line.Split(","c)(0))
                Case ContentType.PipeMaterial
                    'line is the name
                    ContentNames.Add(line)
                ' Takes the text before the first '|'. For example, "x|y," gives "x".
                Case ContentType.Other
                    'format, friendlyname|componentname,
                    ContentNames.Add(line.Split("|"c)(0))
            End Select
        Next
        Return ContentNames
    End Function

    ''' <summary>
    ''' Each library branch is restyled in turn. Unless suppression or LoadFlag is set, each call
    ''' also rebuilds ConnectedLibraries, so the list is rebuilt once per library.
    ''' </summary>
    Private Sub SetTreeviewCheckboxes()
        For Each Node As TreeNode In TVW_LibrariesConnected.Nodes
            SetBranchCheckBoxState(Node)
        Next
    End Sub

    ''' <summary>
    ''' Returns without doing anything while LoadFlag is set. SuppressUpdateConnectedLibraries
    ''' overrides the caller's request to rebuild. Each SetNodeCheckBoxType call passes a check
    ''' value and a TreeViewCheckBoxType.
    ''' </summary>
    Private Sub SetBranchCheckBoxState(ByVal Node As TreeNode, Optional ByVal UpdateConnectedLibraries As Boolean = True)
        If LoadFlag Then Exit Sub
        If SuppressUpdateConnectedLibraries Then UpdateConnectedLibraries = False
        Dim AlwaysChecked As Boolean = CType(Node.Tag, NodeData).AlwaysConnected
        ' An always-connected library root is shown as CheckedDisabled, while its sections keep
        ' their current checked values.
        If AlwaysChecked Then
            SetNodeCheckBoxType(Node, True, TreeViewCheckBoxType.CheckedDisabled)
            For Each subNode As TreeNode In Node.Nodes
                If subNode.Name = "Cost" Then
                    Dim CostsChecked As New List(Of Boolean)
                    For Each costNode As TreeNode In subNode.Nodes
                        CostsChecked.Add(costNode.Checked)
                        ' A checked cost item keeps True with the Unchecked style. An unchecked
                        ' cost item keeps False with the NoCheck style.
                        SetNodeCheckBoxType(costNode, costNode.Checked, If(costNode.Checked, TreeViewCheckBoxType.Unchecked, TreeViewCheckBoxType.NoCheck))
                    Next
                    ' The Cost section takes Checked when StateIsTrue holds for every item and
                    ' Unchecked when StateIsFalse holds for every item; otherwise it becomes
                    ' Indeterminate. An empty Cost section counts as all-true, because TrueForAll
                    ' returns True on an empty list.
                    If CostsChecked.TrueForAll(Function(a0) StateIsTrue(a0)) Then
                        SetNodeCheckBoxType(subNode, True, TreeViewCheckBoxType.Checked)
                    ElseIf CostsChecked.TrueForAll(Function(a0) StateIsFalse(a0)) Then
                        SetNodeCheckBoxType(subNode, False, TreeViewCheckBoxType.Unchecked)
                    Else
                        SetNodeCheckBoxType(subNode, True, TreeViewCheckBoxType.Indeterminate)
                    End If
                Else
                    If subNode.Checked Then
                        SetNodeCheckBoxType(subNode, True, TreeViewCheckBoxType.Checked)
                    Else
                        SetNodeCheckBoxType(subNode, False, TreeViewCheckBoxType.Unchecked)
                    End If
                    For Each subsubNode As TreeNode In subNode.Nodes
                        SetNodeCheckBoxType(subsubNode, True, TreeViewCheckBoxType.NoCheck)
                    Next
                End If
            Next
        Else
            ' Holds one value per section and is used to derive the root's state. A mixed Cost
            ' section counts as True here.
            Dim SubNodesCheckedValues As New List(Of Boolean)
            For Each subNode As TreeNode In Node.Nodes
                If subNode.Name = "Cost" Then
                    Dim CostsChecked As New List(Of Boolean)
                    For Each costNode As TreeNode In subNode.Nodes
                        CostsChecked.Add(costNode.Checked)
                        SetNodeCheckBoxType(costNode, costNode.Checked, If(costNode.Checked, TreeViewCheckBoxType.Unchecked, TreeViewCheckBoxType.NoCheck))
                    Next
                    If CostsChecked.TrueForAll(Function(a0) StateIsTrue(a0)) Then
                        SubNodesCheckedValues.Add(True)
                        SetNodeCheckBoxType(subNode, True, TreeViewCheckBoxType.Checked)
                    ElseIf CostsChecked.TrueForAll(Function(a0) StateIsFalse(a0)) Then
                        SubNodesCheckedValues.Add(False)
                        SetNodeCheckBoxType(subNode, False, TreeViewCheckBoxType.Unchecked)
                    Else
                        SubNodesCheckedValues.Add(True)
                        SetNodeCheckBoxType(subNode, True, TreeViewCheckBoxType.Indeterminate)
                    End If
                Else
                    If subNode.Checked Then
                        SubNodesCheckedValues.Add(True)
                        ' A checked "Others" section is shown as CheckedDisabled rather than
                        ' Checked.
                        If subNode.Name = "Others" Then
                            SetNodeCheckBoxType(subNode, True, TreeViewCheckBoxType.CheckedDisabled)
                        Else
                            SetNodeCheckBoxType(subNode, True, TreeViewCheckBoxType.Checked)
                        End If
                        For Each subsubNode As TreeNode In subNode.Nodes
                            SetNodeCheckBoxType(subsubNode, True, TreeViewCheckBoxType.NoCheck)
                        Next
                    Else
                        SubNodesCheckedValues.Add(False)
                        SetNodeCheckBoxType(subNode, False, TreeViewCheckBoxType.Unchecked)
                        For Each subsubNode As TreeNode In subNode.Nodes
                            SetNodeCheckBoxType(subsubNode, False, TreeViewCheckBoxType.NoCheck)
                        Next
                    End If
                End If
            Next
            ' The root state is derived from the section values. For example, [True, False] gives
            ' Indeterminate. A root with no sections keeps its own Checked value, and its style
            ' follows that value.
            If SubNodesCheckedValues.Count > 0 Then
                If SubNodesCheckedValues.TrueForAll(Function(a0) StateIsTrue(a0)) Then
                    SetNodeCheckBoxType(Node, True, TreeViewCheckBoxType.Checked)
                ElseIf SubNodesCheckedValues.TrueForAll(Function(a0) StateIsFalse(a0)) Then
                    SetNodeCheckBoxType(Node, False, TreeViewCheckBoxType.Unchecked)
                Else
                    SetNodeCheckBoxType(Node, True, TreeViewCheckBoxType.Indeterminate)
                End If
            Else
                SetNodeCheckBoxType(Node, Node.Checked, If(Node.Checked, TreeViewCheckBoxType.Unchecked, TreeViewCheckBoxType.NoCheck))
            End If
        End If
        ' The rebuild runs after styling so that it reads the check values just set above.
        If UpdateConnectedLibraries Then UpdateConnectedLibrariesList()
    End Sub

    ''' <summary>
    ''' The dictionary is cleared first. A later ContainsKey hit therefore means that an earlier
    ''' root in this same pass already added that name, or that a cost library with that description
    ''' was added.
    ''' </summary>
    Private Sub UpdateConnectedLibrariesList()
        'Update the connected libraries
        ConnectedLibraries.Clear()
        For Each libNode As TreeNode In TVW_LibrariesConnected.Nodes
            Dim LibIsChecked As Boolean = libNode.Checked
            Dim engLib As EngineeringLibraryInfo = Nothing
            Dim costLib As CostLibraryInfo = Nothing
            ' Always False here and passed unchanged to ParseDBInfo.
            Dim CVLogic As Boolean = False  'flag to indicate if we load into the CVLogic structure. To be setup later.
            Dim LibDB As DatabaseObject = Nothing
            Dim LibDBClass As DatabaseObject.dbCategoryEnum
            Dim LibDBInfo As String
            If LibIsChecked Then
                If Not (ConnectedLibraries.ContainsKey(libNode.Name)) Then
                    'Add library to Connected Libraries dictionary
                    For Each eng As EngineeringLibraryInfo In EngLibraries
                        If eng.Description = libNode.Name Then
                            engLib = eng
                            Exit For
                        End If
                    Next
                    ' A checked root with no matching EngLibraries description is skipped
                    ' entirely: it gets no entry and none of its sections or cost items are
                    ' processed.
                    If engLib Is Nothing Then
                        'this is likely a Cost library so don't do anything here
                        Continue For
                    Else
                        LibDB = New DatabaseObject
                        ' Uses category 5 when the filename ends with "ecd" and 1 otherwise. The
                        ' value is written into the comma-separated info string handed to
                        ' ParseDBInfo along with the file name.
                        LibDBClass = CType(IIf(engLib.Filename.EndsWith("ecd"), 5, 1), DatabaseObject.dbCategoryEnum)
                        LibDBInfo = "0," & engLib.Description & "," & ToSTR(LibDBClass) & "," & ToSTR(engLib.SourceType) & "," & "None"
                        LibDB.ParseDBInfo(LibDBInfo, engLib.Filename, CVLogic)
                        ConnectedLibraries.Add(libNode.Name, LibDB)
                    End If
                Else
                    ' A duplicate description unchecks the root and its sections, then restyles
                    ' the branch with rebuilding turned off. Rebuilding here would clear
                    ' ConnectedLibraries while this loop is still walking the tree.
                    libNode.Checked = False
                    For Each subNode As TreeNode In libNode.Nodes
                        subNode.Checked = False
                    Next
                    Dim LibMgr As LibraryMgr_Form = CType(Me.ParentForm, LibraryMgr_Form)
                    LibMgr.DisplayMessage("An Engineering or Cost Library with the description '" & libNode.Name & "' has already been connected. Each connected Library description must be unique.")
                    SetBranchCheckBoxState(libNode, False)
                    Continue For
                End If
                'Reset the DB array values
                For i As Integer = CInt(DatabaseObject.dbFieldTypes.dbFieldFluids) To 24
                    ConnectedLibraries.Item(libNode.Name).DBField(i) = 0
                Next
                'Loop through the subnodes
                For Each subNode As TreeNode In libNode.Nodes
                    Dim myContent As NodeData = CType(subNode.Tag, NodeData)
                    If myContent.ContentType = ContentType.Other Then
                        ' Raising the flag around ExpandAll makes any SetBranchCheckBoxState call
                        ' made during expansion skip the rebuild.
                        SuppressUpdateConnectedLibraries = True
                        subNode.ExpandAll()
                        SuppressUpdateConnectedLibraries = False
                        'Handle the "Others"
                        If Not libNode.Checked Then
                            Continue For
                        End If
                        'Loop through each item and set the common DB Value 
                        For Each contentNode As TreeNode In subNode.Nodes
                            Dim ContentInfo As NodeData = CType(contentNode.Tag, NodeData)
                            If contentNode.Checked Then
                                ' Each item sets or clears its own field, chosen by
                                ' GetDBFieldTypeFromNodeData. When two items map to the same
                                ' field, the last one wins.
                                ConnectedLibraries.Item(libNode.Name).DBField(CInt(GetDBFieldTypeFromNodeData(ContentInfo))) = 1
                            Else
                                ConnectedLibraries.Item(libNode.Name).DBField(CInt(GetDBFieldTypeFromNodeData(ContentInfo))) = 0
                            End If
                        Next
                    ElseIf myContent.ContentType = -1 Then
                        'Handle the subsubnodes for "Others"
                        'Check each node and split out each library so that each library has a separate DB entry in ConnectedLibraries
                        For Each libSubSubNode As TreeNode In subNode.Nodes
                            ' Each checked child of a -1 section is looked up as a cost library by
                            ' description. The first time a description is seen, it gets its own
                            ' entry with category 2 and the linked engineering library description
                            ' as its last info field.
                            If libSubSubNode.Checked AndAlso Not (ConnectedLibraries.ContainsKey(libSubSubNode.Name)) Then
                                'Add library to Connected Libraries dictionary
                                costLib = Nothing
                                For Each costLibChk As CostLibraryInfo In CostLibraries
                                    If costLibChk.Description = libSubSubNode.Name Then
                                        costLib = costLibChk
                                        Exit For
                                    End If
                                Next
                                ' A name with no matching CostLibraries description is ignored and
                                ' adds no entry.
                                If costLib Is Nothing Then
                                    'this is likely an Eng library so don't do anything here
                                Else
                                    LibDB = New DatabaseObject
                                    LibDBInfo = "0," & costLib.Description & "," & ToSTR(2) & "," & ToSTR(costLib.SourceType) & "," & costLib.EngineeringLibraryLinkDescription
                                    LibDB.ParseDBInfo(LibDBInfo, costLib.Filename, CVLogic)
                                    ConnectedLibraries.Add(costLib.Description, LibDB)
                                    'Reset the DB array values
                                    For i As Integer = CInt(DatabaseObject.dbFieldTypes.dbFieldFluids) To 24
                                        ' The item Name equals costLib.Description here because of
                                        ' the match above, so both keys address the same entry.
                                        ConnectedLibraries.Item(libSubSubNode.Name).DBField(i) = 0
                                    Next
                                    ' Each section header present in the cost library's Contents
                                    ' turns on one fixed field: 12, 13, 11, 15 or 14.
                                    If costLib.Contents.Contains("[PIPE COST DATA]") Then
                                        ConnectedLibraries.Item(costLib.Description).DBField(12) = 1
                                    End If
                                    If costLib.Contents.Contains("[ADDITIONAL LOSS COST DATA]") Then
                                        ConnectedLibraries.Item(costLib.Description).DBField(13) = 1
                                    End If
                                    If costLib.Contents.Contains("[COMPONENT COST DATA]") Then
                                        ConnectedLibraries.Item(costLib.Description).DBField(11) = 1
                                    End If
                                    If costLib.Contents.Contains("[ENERGY COST DATA]") Then
                                        ConnectedLibraries.Item(costLib.Description).DBField(15) = 1
                                    End If
                                    If costLib.Contents.Contains("[COST SCALE TABLES]") Then
                                        ConnectedLibraries.Item(costLib.Description).DBField(14) = 1
                                    End If
                                End If
                            ElseIf libSubSubNode.Checked AndAlso ConnectedLibraries.ContainsKey(libSubSubNode.Name) Then
                                ' A repeated cost library description unchecks only that item,
                                ' shows the message, and restyles the whole library branch (the
                                ' grandparent) without rebuilding.
                                libSubSubNode.Checked = False
                                Dim LibMgr As LibraryMgr_Form = CType(Me.ParentForm, LibraryMgr_Form)
                                LibMgr.DisplayMessage("An Engineering or Cost Library with the description '" & libSubSubNode.Name & "' has already been connected. Each connected Library description must be unique.")
                                SetBranchCheckBoxState(libSubSubNode.Parent.Parent, False)
                            End If
                        Next

                    Else
                        If subNode.Checked Then
                            ConnectedLibraries.Item(libNode.Name).DBField(CInt(GetDBFieldTypeFromNodeData(myContent))) = 1
                        Else
                            ' Hidden content types keep their value here; the block below
                            ' overwrites them from the current ComponentData.
                            If Not (HideContentTypes.Contains(CType(subNode.Tag, NodeData).ContentType)) Then
                                ConnectedLibraries.Item(libNode.Name).DBField(CInt(GetDBFieldTypeFromNodeData(myContent))) = 0 'Uncheck this value in the case that it was getting checked because of the cost contents.
                            End If
                        End If
                    End If
                Next

                'Update DB from ComponentData.DatabaseObj if content is hidden by Component View
                If HideContentTypes.Count > 0 Then
                    ' Looks up the library by description in ComponentData.DatabaseObj from index
                    ' 1 upward. Slot 0 is not searched. With no match, the hidden fields keep the
                    ' values set above.
                    Dim libIndex As Integer = -1
                    For i As Integer = 1 To ComponentData.DatabaseObj.Length - 1
                        If ComponentData.DatabaseObj(i).Description = libNode.Name Then
                            'The library description is already in the list. 
                            libIndex = i
                            Exit For
                        End If
                    Next
                    If libIndex > -1 Then
                        For Each ContentType As ContentType In HideContentTypes
                            ConnectedLibraries(libNode.Name).DBField(CInt(GetDBFieldTypeFromContentType(ContentType))) =
                                ComponentData.DatabaseObj(libIndex).DBField(CInt(GetDBFieldTypeFromContentType(ContentType)))
                        Next
                    End If
                End If
            Else
                ' An unchecked library only has an entry if one was added under the same name
                ' earlier in this pass. Category 1 entries are removed by key; otherwise every
                ' entry whose DBParentDesc equals this library's name is removed.
                If ConnectedLibraries.ContainsKey(libNode.Name) Then
                    If ConnectedLibraries(libNode.Name).DBCategory = 1 Then
                        ConnectedLibraries.Remove(libNode.Name)
                    Else
                        'This is an Eng library. We need to remove any associated Cost Libraries that are getting disconnected as well.
                        Dim CostLibsToRemove As New List(Of String)
                        ' Keys are collected first and removed afterwards, because removing from a
                        ' Dictionary while enumerating it throws.
                        For Each sLibDB As KeyValuePair(Of String, DatabaseObject) In ConnectedLibraries
                            If sLibDB.Value.DBParentDesc = libNode.Name Then CostLibsToRemove.Add(sLibDB.Key)
                        Next
                        For Each sCostLibName As String In CostLibsToRemove
                            ConnectedLibraries.Remove(sCostLibName)
                        Next
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Slots 1 and 2 are reserved for the two fixed library names, and the remaining entries fill
    ''' from slot 3 in dictionary order. For example, four entries including both fixed ones end
    ''' with i = 5, an array of 0..4 and NumDatabases = 4. With three entries and neither fixed one,
    ''' i = 6, slots 1 and 2 stay Nothing, and NumDatabases = 5. Slot 0 is never assigned.
    ''' </summary>
    Private Sub FinalizeDBObject()
        'Finalize the DatabaseObj array
        ReDim ComponentData.DatabaseObj(ConnectedLibraries.Count + 2)
        If ConnectedLibraries.ContainsKey("AFT INTERNAL LIBRARY") Then
            ComponentData.DatabaseObj(1) = ConnectedLibraries("AFT INTERNAL LIBRARY")
        End If
        If ConnectedLibraries.ContainsKey("LOCAL USER LIBRARY") Then
            ComponentData.DatabaseObj(2) = ConnectedLibraries("LOCAL USER LIBRARY")
        End If
        Dim i As Integer = 3
        For Each libDBObj As DatabaseObject In ConnectedLibraries.Values
            If libDBObj.Description = "AFT INTERNAL LIBRARY" Or libDBObj.Description = "LOCAL USER LIBRARY" Then Continue For
            ComponentData.DatabaseObj(i) = libDBObj
            i = i + 1
        Next
        ' Shrinks the array, initially sized Count + 2, down to the last slot actually filled.
        ReDim Preserve ComponentData.DatabaseObj(i - 1)
        ComponentData.NumDatabases = i - 1
    End Sub

    ''' <summary>
    ''' Runs three module routines in a fixed order, so that TransferDB comes after both the user
    ''' data file and the user losses have been read.
    ''' </summary>
    Private Sub FinalizeExternalObjects()
        '----- If user-defined components have been added, read the neccessary info
        DBCustom_Mod.ReadUserDataFile()
        ' ----- If any custom losses were added, read them from the file
        ComponentData.AddLossMgr.RestoreUserLosses()
        '----- Setup the necessary variables and data
        DBCustom_Mod.TransferDB()
    End Sub

#End Region

End Class
