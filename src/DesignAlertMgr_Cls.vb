' Keeps the design alert sets in a 1-based array, with slot 0 unused and NumDesignAlertSets
' serving as both the count and the top index, and provides create, lookup, rename, swap, delete,
' copy and compare operations on them. Sets are saved and loaded as text lines in a [DESIGN
' ALERTS] block, and their hit state is packed into integer records for output files. Set
' membership is linked to pipe and junction objects in both directions: ReMapAllObjectsAndSets
' builds each set's object list from IDs stored on the objects, and
' RestoreObjectsToWhatIsInManager rewrites the objects' IDs from the sets. Tables map alert
' parameter numbers to calculated output IDs and back, and sets whose parameters no longer map are
' deleted.
Option Strict Off
Option Explicit On
Imports System.Linq

Friend Class DesignAlertMgr_Cls
    ''' <summary>
    ''' Count of live sets and also the highest used index of DesignAlertSet. Every loop here runs 1
    ''' To this value, and each ReDim Preserve sizes the array to it, so slot 0 is never used.
    ''' </summary>
    Friend NumDesignAlertSets As Integer
    ''' <summary>
    ''' Rebuilt by GetNextDASetID from the largest DASetID present. It is written out only for build
    ''' files, and CopyMeFrom copies it from the other manager.
    ''' </summary>
    Friend NextDesignAlertID As Integer
    ''' <summary>
    ''' A set's index here changes whenever a set is deleted or moved, while its DASetID does not,
    ''' so anything that has to find a set later (objects, checked lists, output records) stores the
    ''' ID and resolves it through GetDAIndexFromSetID.
    ''' </summary>
    Friend DesignAlertSet() As DesignAlertGroup

    '---------------------------------------
    'File Output stuff
    '---------------------------------------
    Friend Const DAOutFileVersion As Integer = 1 'if any format changes, increment this
    ''' <summary>
    ''' GetOutFileRecArray writes this as the third header record, and SetOutFileRecArray reads it
    ''' back as the per-key record count it passes to each set.
    ''' </summary>
    Friend Const NumOutFileRecsPerObj As Integer = 3 '( HitDictCols * 2) + 1


    '------------------------------------
    'private helpers
    '------------------------------------
    Private Enum daimagelistEnum
        ''' <summary>
        ''' Member order matches the order in which FillDesignAlertTreeView adds images, so each
        ''' member's value equals its image index, from 0 for the black triangle to 12 for forces.
        ''' </summary>
        daimagelistBlackTirangle
        daimagelistMultiRedTriangle
        daimagelistRedTriangle
        daimagelistGears
        daimagelistMultiPipes
        daimagelistPipe
        daimagelistMultiJct
        daimagelistJunction
        daimagelistPump
        daimagelistValve
        daimagelistHeatExchanger
        daimagelistTank
        daimagelistForce
    End Enum

    Friend WasModifiedSinceLastRun As Boolean = False


    ''' <summary>
    ''' Appends one new group at index NumDesignAlertSets + 1, gives it an ID from GetNextDASetID,
    ''' fills in name, type and action, and returns the new index. If any step throws, the Catch
    ''' falls through and the function returns the default 0, which every lookup here also uses for
    ''' "not found".
    ''' </summary>
    Friend Function CreateNewDASet(ByVal NewSetName As String, ByVal NewSetObjType As objtypesEnum, ByVal NewSetAction As DesignAlertGroup.actiontypeEnum) As Integer
        Try
            NumDesignAlertSets = NumDesignAlertSets + 1
            ' ReDim Preserve to the raised count keeps every existing set and adds exactly one
            ' slot at the top for the new group.
            ReDim Preserve DesignAlertSet(NumDesignAlertSets)
            DesignAlertSet(NumDesignAlertSets) = New DesignAlertGroup

            With DesignAlertSet(NumDesignAlertSets)
                .DASetID = GetNextDASetID()
                .DASetName = NewSetName
                .DASetObjType = NewSetObjType
                .ActionType = NewSetAction
            End With
            NextDesignAlertID = NextDesignAlertID + 1
            Return NumDesignAlertSets
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Scans every set for the largest DASetID and returns one more, also leaving that value in
    ''' NextDesignAlertID. With IDs 3, 7 and 5 the result is 8, and with no sets it is 1. Because
    ''' the result is taken from the sets currently present, deleting the set that holds the highest
    ''' ID lets that same ID be handed out again.
    ''' </summary>
    Friend Function GetNextDASetID() As Integer
        Dim i As Integer

        NextDesignAlertID = 0
        For i = 1 To NumDesignAlertSets
            If DesignAlertSet(i).DASetID > NextDesignAlertID Then
                NextDesignAlertID = DesignAlertSet(i).DASetID
            End If
        Next i
        NextDesignAlertID = NextDesignAlertID + 1

        Return NextDesignAlertID

    End Function

    ''' <summary>
    ''' Linear search that returns the lowest matching index, so when names are duplicated only the
    ''' first of them can be reached by name. ReadAllDesignAlerts, ConvertAndAddOldDA and
    ''' RenameDesignAlertSet all treat a 0 result as meaning the name is unused or unknown.
    ''' </summary>
    Friend Function GetDAIndexFromName(ByVal LocalDAName As String) As Integer
        'returns 0 if not found
        'NOTE: I didn't implement this as a dictionary as multiple sets could have the same name

        Dim s As String
        Dim i As Integer

        ' Both names pass through ToUpperRENVEVIA before they are compared. The first matching
        ' index wins.
        s = ToUpperAFT(LocalDAName)
        ' Only indexes 1 to NumDesignAlertSets are searched. A group parsed into the slot just
        ' past the count, as ReadAllDesignAlerts does, is therefore never compared with itself.
        For i = 1 To NumDesignAlertSets
            If ToUpperAFT(DesignAlertSet(i).DASetName) = s Then
                Return i
            End If
        Next i
        Return 0

    End Function

    ''' <summary>
    ''' Maps a persistent DASetID to the set's current array position. A result of 0 means no set
    ''' has that ID: ReMapAllObjectsAndSets then treats the object's reference as an orphan, and
    ''' SetOutFileRecArray passes over that record block.
    ''' </summary>
    Friend Function GetDAIndexFromSetID(ByVal LocalDASetID As Integer) As Integer
        'returns 0 if not found

        Dim i As Integer

        For i = 1 To NumDesignAlertSets
            If DesignAlertSet(i).DASetID = LocalDASetID Then
                Return i
            End If
        Next i
        Return 0

    End Function


    ''' <summary>
    ''' Removes one set by shifting every later set down one slot and trimming the array. With four
    ''' sets, deleting index 2 moves set 3 to 2 and set 4 to 3, leaving a count of 3. Every later
    ''' index drops by one, so tree keys built from indexes and loops that run upward over the sets
    ''' must allow for the shift.
    ''' </summary>
    Friend Sub DeleteDesignAlert(ByVal DAIndex As Integer)
        Dim i As Integer

        ' Out-of-range indexes, including the 0 returned by a failed lookup, leave the sets
        ' untouched.
        If DAIndex <= 0 Or DAIndex > NumDesignAlertSets Then Exit Sub

        'Kill the set array
        For i = DAIndex To NumDesignAlertSets - 1
            DesignAlertSet(i) = DesignAlertSet(i + 1)
        Next i

        NumDesignAlertSets = NumDesignAlertSets - 1

        ReDim Preserve DesignAlertSet(NumDesignAlertSets)

    End Sub


    ''' <summary>
    ''' Builds one root node per set, keyed "da" plus its array index, with a parameter branch and
    ''' an applied-to branch under it. With the default -1 the whole tree is cleared and rebuilt.
    ''' With a set index, only that set's existing root is found by key and its children are
    ''' rebuilt. That root must still sit at the same index, which no longer holds after a delete or
    ''' a move until the tree is rebuilt in full.
    ''' </summary>
    Friend Sub FillDesignAlertTreeView(ByRef LocalTreeView As System.Windows.Forms.TreeView, Optional ByVal UpdateOnlySetIndex As Integer = -1)

        Dim RootNode As System.Windows.Forms.TreeNode
        Dim SetKeyRoot As String
        Dim ParentNode As System.Windows.Forms.TreeNode
        Dim KeyStr As String
        Dim ChildNodeStr As String

        Dim RI As Integer
        Dim NIndex As Integer

        Dim ParamCount As Integer
        Dim ObjCount As Integer

        ' A new image list is created on every call, so the Count check below is always true. The
        ' thirteen images go in the order of daimagelistEnum, and the image numbers passed to
        ' AddNodeToTreeView throughout this method refer to that order.
        Dim LocalImageList As New Windows.Forms.ImageList

        If LocalImageList.Images.Count = 0 Then
            LocalImageList.Images.Add(My.Resources.DesignAlertBlack) '0
            LocalImageList.Images.Add(My.Resources.DesignAlertRedMulti) '1
            LocalImageList.Images.Add(My.Resources.DesignAlertRed) '2
            LocalImageList.Images.Add(My.Resources.Gears_Meshed_Gold) '3
            LocalImageList.Images.Add(My.Resources.OptSumry_LinkedPipes) '4
            LocalImageList.Images.Add(My.Resources.OptSumry_Pipe) '5
            LocalImageList.Images.Add(My.Resources.COSTDB_JunctionType) '6
            LocalImageList.Images.Add(My.Resources.OptSumry_Junction) '7
            LocalImageList.Images.Add(My.Resources.ocPumps) '8
            LocalImageList.Images.Add(My.Resources.ocValves) '9
            LocalImageList.Images.Add(My.Resources.ocHEX) '10
            LocalImageList.Images.Add(My.Resources.ocTankOutput) '11
            LocalImageList.Images.Add(My.Resources.ocForces16) '12
        End If

        ' The tree is hidden while nodes are added and shown again once every set has been
        ' processed.
        LocalTreeView.Visible = False

        Dim StartIndex As Integer
        Dim EndIndex As Integer

        ' In a full rebuild the new image list replaces the tree's old one, and the old list is
        ' disposed only if it is a different object. In a partial update the tree keeps its
        ' current list, so the list just built is disposed straight away.
        If UpdateOnlySetIndex < 0 Then
            LocalTreeView.Nodes.Clear()
            Dim OldImageList As Windows.Forms.ImageList = LocalTreeView.ImageList
            LocalTreeView.ImageList = LocalImageList
            If OldImageList IsNot Nothing AndAlso OldImageList IsNot LocalImageList Then OldImageList.Dispose()
            StartIndex = 1
            EndIndex = NumDesignAlertSets
        Else
            LocalImageList.Dispose()
            StartIndex = UpdateOnlySetIndex
            EndIndex = UpdateOnlySetIndex
        End If

        For RI = StartIndex To EndIndex

            ' Child keys extend this root key: "-p" plus a number for each parameter, "-phead" and
            ' "-ohead" for the two headers, and "-o" plus a number for each object. For set 3, the
            ' second parameter is keyed da3-p2.
            SetKeyRoot = "da" & RI.ToString

            If UpdateOnlySetIndex < 0 Then
                ' In a full rebuild each root shows the set's name with the black triangle image
                ' and has no parent node.
                RootNode = CommonControls.AddNodeToTreeView(LocalTreeView, "", SetKeyRoot, DesignAlertSet(RI).DASetName, 0, Nothing)
            Else
                RootNode = CommonControls.FindTreeNodeByNameKey(LocalTreeView, SetKeyRoot)
                ' FindTreeNodeByNameKey has to find the root here. Clearing only its children
                ' keeps the root and its label as they were, so a renamed set shows its new name
                ' only after a full rebuild.
                RootNode.Nodes.Clear()
            End If

            'parameters
            If DesignAlertSet(RI).NumDesignAlertParams = 1 Then
                ' A single parameter hangs directly off the root with the single red triangle. Any
                ' other count, including zero, gets a "Parameters (n ...)" header with the multi
                ' triangle, and the parameters are placed under that header.
                ParamCount = 1
                KeyStr = SetKeyRoot & "-p" & ParamCount.ToString
                ChildNodeStr = DesignAlertSet(RI).DesignAlertParam(ParamCount).GetDisplayString
                AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 2, RootNode)
            Else
                KeyStr = SetKeyRoot & "-phead"
                ' The header text is finished according to the object type, so a pipe set with
                ' three parameters shows "Parameters (3 pipe parameters)".
                ChildNodeStr = "Parameters (" & DesignAlertSet(RI).NumDesignAlertParams.ToString

                Select Case DesignAlertSet(RI).DASetObjType
                    Case objtypesEnum.objtypePipe
                        ChildNodeStr = ChildNodeStr & " pipe parameters)"

                    Case objtypesEnum.objtypeJct
                        ChildNodeStr = ChildNodeStr & " junction parameters)"

                    Case objtypesEnum.objtypePumpSummary
                        ChildNodeStr = ChildNodeStr & " compressor/fan parameters)"

                    Case objtypesEnum.objtypeValveSummary
                        ChildNodeStr = ChildNodeStr & " valve parameters)"

                    Case objtypesEnum.objtypeHexSummary
                        ChildNodeStr = ChildNodeStr & " heat exchanger parameters)"

                    Case objtypesEnum.objtypeTankSummary
                        ChildNodeStr = ChildNodeStr & " tank parameters)"

                    Case objtypesEnum.objtypeForceSet
                        ChildNodeStr = ChildNodeStr & " force parameters)"

                End Select


                ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 1, RootNode)
                For ParamCount = 1 To DesignAlertSet(RI).NumDesignAlertParams
                    KeyStr = SetKeyRoot & "-p" & ParamCount.ToString
                    ChildNodeStr = DesignAlertSet(RI).DesignAlertParam(ParamCount).GetDisplayString
                    AddNodeToTreeView(LocalTreeView, SetKeyRoot & "-phead", KeyStr, ChildNodeStr, 2, ParentNode)
                Next ParamCount
            End If

            ' Object branch: a set with no listed objects gets no node, a set with one object gets
            ' a direct child of the root, and a set with more gets an "Applied To" header with the
            ' objects under it.
            If DesignAlertSet(RI).NumObjectsListed = 0 Then
            ElseIf DesignAlertSet(RI).NumObjectsListed = 1 Then
                ObjCount = 1
                KeyStr = SetKeyRoot & "-o" & ObjCount.ToString
                ' GetObjectIndexInList gives an index into PipeObj or JctObj, and a value of 0 or
                ' less adds no node. Pump, valve, heat exchanger and tank sets look their members
                ' up in JctObj, just as junction sets do. Only the image index differs between
                ' those cases.
                NIndex = DesignAlertSet(RI).GetObjectIndexInList(ObjCount)
                If NIndex > 0 Then
                    Select Case DesignAlertSet(RI).DASetObjType
                        Case objtypesEnum.objtypePipe
                            With PipeObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 5, RootNode)
                        Case objtypesEnum.objtypeJct
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 7, RootNode)
                        Case objtypesEnum.objtypePumpSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 8, RootNode)
                        Case objtypesEnum.objtypeValveSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 9, RootNode)
                        Case objtypesEnum.objtypeHexSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 10, RootNode)
                        Case objtypesEnum.objtypeTankSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 11, RootNode)

                        ' Cost report sets and sets whose type value is 25 add no object node.
                        Case objtypesEnum.objtypeCostReport
                        Case 25

                    End Select
                End If
            Else
                KeyStr = SetKeyRoot & "-ohead"
                ' The header reads, for example, "Applied To (4 pipes)" and uses the multi image
                ' for the type. Force sets get this header in the multi-object case, but neither
                ' object loop has a force set case, so force set members never get child nodes.
                ChildNodeStr = "Applied To (" & DesignAlertSet(RI).NumObjectsListed.ToString
                Select Case DesignAlertSet(RI).DASetObjType
                    Case objtypesEnum.objtypePipe
                        ChildNodeStr = ChildNodeStr & " pipes)"
                        ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 4, RootNode)
                    Case objtypesEnum.objtypeJct
                        ChildNodeStr = ChildNodeStr & " junctions)"
                        ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 6, RootNode)
                    Case objtypesEnum.objtypePumpSummary
                        ChildNodeStr = ChildNodeStr & " compressors/fans)"
                        ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 8, RootNode)
                    Case objtypesEnum.objtypeValveSummary
                        ChildNodeStr = ChildNodeStr & " valves)"
                        ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 9, RootNode)
                    Case objtypesEnum.objtypeHexSummary
                        ChildNodeStr = ChildNodeStr & " heat exchangers)"
                        ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 10, RootNode)
                    Case objtypesEnum.objtypeTankSummary
                        ChildNodeStr = ChildNodeStr & " tanks)"
                        ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 11, RootNode)
                    Case objtypesEnum.objtypeForceSet
                        ChildNodeStr = ChildNodeStr & " force sets)"
                        ParentNode = AddNodeToTreeView(LocalTreeView, SetKeyRoot, KeyStr, ChildNodeStr, 12, RootNode)
                End Select

                ' Each member is added under the header with parent key "-ohead". Unlike the
                ' single-object case, the index is not checked here, so every listed entry must
                ' resolve to a valid PipeObj or JctObj index.
                For ObjCount = 1 To DesignAlertSet(RI).NumObjectsListed
                    KeyStr = SetKeyRoot & "-o" & ObjCount.ToString
                    NIndex = DesignAlertSet(RI).GetObjectIndexInList(ObjCount)
                    Select Case DesignAlertSet(RI).DASetObjType
                        Case objtypesEnum.objtypeCostReport
                        Case 25

                        Case objtypesEnum.objtypePipe
                            With PipeObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot & "-ohead", KeyStr, ChildNodeStr, 5, ParentNode)
                        Case objtypesEnum.objtypeJct
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot & "-ohead", KeyStr, ChildNodeStr, 7, ParentNode)
                        Case objtypesEnum.objtypePumpSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot & "-ohead", KeyStr, ChildNodeStr, 8, ParentNode)
                        Case objtypesEnum.objtypeValveSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot & "-ohead", KeyStr, ChildNodeStr, 9, ParentNode)
                        Case objtypesEnum.objtypeHexSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot & "-ohead", KeyStr, ChildNodeStr, 10, ParentNode)
                        Case objtypesEnum.objtypeTankSummary
                            With JctObj(NIndex)
                                ChildNodeStr = .NumberAndName(True, 1, True)
                            End With
                            AddNodeToTreeView(LocalTreeView, SetKeyRoot & "-ohead", KeyStr, ChildNodeStr, 11, ParentNode)
                    End Select
                Next ObjCount
            End If

        Next RI

        ' A full rebuild leaves nothing selected. A single-set update selects that set's root
        ' through HighlightCurrentNode.
        LocalTreeView.Visible = True

        If UpdateOnlySetIndex < 0 Then
            LocalTreeView.SelectedNode = Nothing
        Else
            HighlightCurrentNode(LocalTreeView, RootNode.Name)
        End If

    End Sub


    ''' <summary>
    ''' Writes the same structure as FillDesignAlertTreeView as indented text rows, only for sets
    ''' whose object type equals ShowObjType. Passing ClearList as False lets a caller call this
    ''' once per type and gather several types in one list. When a set index is given, nothing is
    ''' cleared and that set's rows are appended after whatever the list already holds.
    ''' </summary>
    Friend Sub FillDesignAlertMDList(ByRef LocalList As System.Windows.Forms.ListBox, ByVal ShowObjType As objtypesEnum, Optional ByVal UpdateOnlySetIndex As Integer = -1, Optional ByVal ClearList As Boolean = True)
        Dim SetCount As Integer
        Dim ParamCount As Integer
        Dim ObjCount As Integer
        Dim ObjIndex As Integer
        Dim ChildNodeStr As String
        ' Second-level rows (headers or a lone parameter) get the short prefix, and third-level
        ' rows get the longer, further-indented one.
        Const Branch2Identifier As String = " |---- "
        Const Branch3Identifier As String = "        |---- "
        Dim StartIndex As Integer
        Dim EndIndex As Integer

        LocalList.Visible = False

        If UpdateOnlySetIndex < 0 Then
            If ClearList Then LocalList.Items.Clear()
            StartIndex = 1
            EndIndex = NumDesignAlertSets
        Else
            StartIndex = UpdateOnlySetIndex
            EndIndex = UpdateOnlySetIndex
        End If

        For SetCount = StartIndex To EndIndex
            ' Sets of any other type are skipped entirely, so a single-set call on a set of
            ' another type adds nothing.
            If DesignAlertSet(SetCount).DASetObjType = ShowObjType Then
                LocalList.Items.Add(DesignAlertSet(SetCount).DASetName)
                ' Parameters are laid out as in the tree view: one parameter directly under the
                ' set name, otherwise a "Parameters (n ...)" header row followed by one deeper row
                ' per parameter.
                If DesignAlertSet(SetCount).NumDesignAlertParams = 1 Then
                    ParamCount = 1
                    ChildNodeStr = DesignAlertSet(SetCount).DesignAlertParam(ParamCount).GetDisplayString
                    LocalList.Items.Add(Branch2Identifier & ChildNodeStr)
                Else
                    ChildNodeStr = "Parameters (" & DesignAlertSet(SetCount).NumDesignAlertParams.ToString

                    Select Case DesignAlertSet(SetCount).DASetObjType
                        Case objtypesEnum.objtypePipe
                            ChildNodeStr = ChildNodeStr & " pipe parameters)"

                        Case objtypesEnum.objtypeJct
                            ChildNodeStr = ChildNodeStr & " junction parameters)"

                        Case objtypesEnum.objtypePumpSummary
                            ChildNodeStr = ChildNodeStr & " compressor/fan parameters)"

                        Case objtypesEnum.objtypeValveSummary
                            ChildNodeStr = ChildNodeStr & " valve parameters)"

                        Case objtypesEnum.objtypeHexSummary
                            ChildNodeStr = ChildNodeStr & " heat exchanger parameters)"

                        Case objtypesEnum.objtypeTankSummary
                            ChildNodeStr = ChildNodeStr & " tank parameters)"

                        Case objtypesEnum.objtypeForceSet
                            ChildNodeStr = ChildNodeStr & " force parameters)"

                    End Select

                    LocalList.Items.Add(Branch2Identifier & ChildNodeStr)
                    For ParamCount = 1 To DesignAlertSet(SetCount).NumDesignAlertParams
                        ChildNodeStr = DesignAlertSet(SetCount).DesignAlertParam(ParamCount).GetDisplayString
                        LocalList.Items.Add(Branch3Identifier & ChildNodeStr)
                    Next ParamCount
                End If

                If DesignAlertSet(SetCount).NumObjectsListed = 0 Then
                ElseIf DesignAlertSet(SetCount).NumObjectsListed = 1 And False Then
                    ObjCount = 1
                    ObjIndex = DesignAlertSet(SetCount).GetObjectIndexInList(ObjCount)
                    If ObjIndex > 0 Then
                        Select Case DesignAlertSet(SetCount).DASetObjType
                            Case objtypesEnum.objtypePipe
                                With PipeObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeJct
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypePumpSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeValveSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeHexSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeTankSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeCostReport
                            Case 25
                        End Select
                        LocalList.Items.Add(Branch2Identifier & ChildNodeStr)
                    End If
                Else
                    ' Listed objects produce an "Applied To (n ...)" row followed by one deeper
                    ' row per object, using the same PipeObj or JctObj lookup as the tree view.
                    ChildNodeStr = "Applied To (" & DesignAlertSet(SetCount).NumObjectsListed.ToString
                    Select Case DesignAlertSet(SetCount).DASetObjType
                        Case objtypesEnum.objtypePipe
                            ChildNodeStr = ChildNodeStr & " pipes)"
                        Case objtypesEnum.objtypeJct
                            ChildNodeStr = ChildNodeStr & " junctions)"
                        Case objtypesEnum.objtypePumpSummary
                            ChildNodeStr = ChildNodeStr & " compressors/fans)"
                        Case objtypesEnum.objtypeValveSummary
                            ChildNodeStr = ChildNodeStr & " valves)"
                        Case objtypesEnum.objtypeHexSummary
                            ChildNodeStr = ChildNodeStr & " heat exchangers)"
                        Case objtypesEnum.objtypeTankSummary
                            ChildNodeStr = ChildNodeStr & " tanks)"
                        Case objtypesEnum.objtypeForceSet
                            ChildNodeStr = ChildNodeStr & " force sets)"
                    End Select
                    LocalList.Items.Add(Branch2Identifier & ChildNodeStr)

                    For ObjCount = 1 To DesignAlertSet(SetCount).NumObjectsListed
                        ObjIndex = DesignAlertSet(SetCount).GetObjectIndexInList(ObjCount)
                        Select Case DesignAlertSet(SetCount).DASetObjType
                            Case objtypesEnum.objtypePipe
                                With PipeObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeJct
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypePumpSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeValveSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeHexSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeTankSummary
                                With JctObj(ObjIndex)
                                    ChildNodeStr = .NumberAndName(True, 1, True)
                                End With
                            Case objtypesEnum.objtypeCostReport
                            Case 25
                        End Select
                        LocalList.Items.Add(Branch3Identifier & ChildNodeStr)
                    Next ObjCount
                End If
            End If
        Next SetCount

        LocalList.Visible = True

    End Sub

    ''' <summary>
    ''' Writes a "[DESIGN ALERTS]" block: a NextDesignAlertID line for build files only, a
    ''' NumberOfDesignAlerts line, then one line per set made of "Densign Alert Set n =" and that
    ''' set's BuildData text. That key text must stay identical to the one ReadAllDesignAlerts
    ''' builds, or saved sets are not found on load. With no sets, nothing is written, not even the
    ''' header.
    ''' </summary>
    Friend Sub SaveAllDesignAlerts(ByRef StreamWriter As System.IO.StreamWriter, ByVal IsBuildFile As Boolean)
        Dim OutStr As String
        Dim i As Integer
        ' In EXE_Mode a failing write is skipped and the next statement runs, so an error can
        ' leave a partial block in the file instead of raising an exception.
        If EXE_Mode Then
            On Error Resume Next
        End If
        If NumDesignAlertSets = 0 Then Exit Sub
        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[DESIGN ALERTS]")
        If IsBuildFile Then
            StreamWriter.WriteLine("NextDesignAlertID =" & ToSTR(NextDesignAlertID))
        End If
        StreamWriter.WriteLine("NumberOfDesignAlerts =" & ToSTR(NumDesignAlertSets))

        For i = 1 To NumDesignAlertSets
            OutStr = "Densign Alert Set " & ToSTR(i) & " =" & DesignAlertSet(i).BuildData
            StreamWriter.WriteLine(OutStr)
        Next 'i
    End Sub


    ''' <summary>
    ''' Reads the block that SaveAllDesignAlerts writes, key by key through GetInputLine; a
    ''' NumInFileLen above 0 is taken to mean the key was found, with its value in InLine. For build
    ''' files the current sets are cleared first and the ID counter is restored. Otherwise the
    ''' file's sets are appended after the existing ones, and any clashing names are renamed.
    ''' </summary>
    Friend Sub ReadAllDesignAlerts(ByRef FileNum As Integer, ByVal IsBuildFile As Boolean, ByRef ErrLocation As String)
        Dim i As Integer
        Dim NumDesignAlerts As Integer
        Dim NumInFileLen As Integer
        Dim InLine As String
        Dim InField As String
        Dim RI As Integer
        Dim CurrIndex As Integer
        Dim RetVal As Integer
        Dim TempName As String
        Dim LocalIndex As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        NumInFileLen = 0
        ErrLocation = ""
        NumDesignAlerts = 0

        If IsBuildFile Then
            ClearAllDesignAlertSets()
            GetInputLine("NextDesignAlertID", NumInFileLen, InLine, ErrLocation)
            If NumInFileLen > 0 Then
                NextDesignAlertID = CInteger(InLine, False)
            End If
        End If

        GetInputLine("NumberOfDesignAlerts", NumInFileLen, InLine, ErrLocation)
        If NumInFileLen > 0 Then
            NumDesignAlerts = CInteger(InLine, False)
            ' The array is grown once for the whole batch, so when every record parses, its size
            ' ends up equal to the new count.
            ReDim Preserve DesignAlertSet(NumDesignAlertSets + NumDesignAlerts)
        End If
        ' CurrIndex is the working slot and advances only together with the count. A record that
        ' fails to parse therefore leaves its slot to be overwritten by the next record.
        CurrIndex = NumDesignAlertSets + 1
        For RI = 1 To NumDesignAlerts
            ' Records are looked up by their position in the file, from 1 to NumberOfDesignAlerts,
            ' and not by set ID.
            InField = "Densign Alert Set " & ToSTR(RI)
            GetInputLine(InField, NumInFileLen, InLine, ErrLocation)
            If NumInFileLen > 0 Then
                DesignAlertSet(CurrIndex) = New DesignAlertGroup

                ' A RetVal of 0 means the line parsed. Any other value leaves the set uncounted.
                RetVal = DesignAlertSet(CurrIndex).ParseData(InLine, IsBuildFile)

                ' The name check runs after parsing so the parsed name is available. Because
                ' GetDAIndexFromName stops at the live count, the new group is compared with the
                ' existing sets and with those already accepted from this file, but never with
                ' itself.
                If RetVal = 0 Then
                    'check for a preexisting name
                    LocalIndex = ComponentData.DesignAlertMgr.GetDAIndexFromName(DesignAlertSet(CurrIndex).DASetName)
                    If LocalIndex = 0 Then  'unique name
                        NumDesignAlertSets = NumDesignAlertSets + 1 'increment the primary array index
                        CurrIndex = CurrIndex + 1 'increment the working array index
                    Else
                        'We found a conflict. Let's give this array a unique name and then stick it at the end
                        Dim NameCount As Integer
                        Dim TempNameCnt As String
                        NameCount = 0
                        TempNameCnt = ""
                        ' Tries " (1)", " (2)" and so on until a name is free: if "Flow" and "Flow
                        ' (1)" both exist, the new set becomes "Flow (2)". Each try is built from
                        ' the parsed name rather than from the previous try, so suffixes do not
                        ' pile up.
                        Do While LocalIndex <> 0
                            NameCount = NameCount + 1
                            TempNameCnt = DesignAlertSet(CurrIndex).DASetName & " (" & NameCount & ")"
                            LocalIndex = ComponentData.DesignAlertMgr.GetDAIndexFromName(TempNameCnt)
                        Loop
                        DesignAlertSet(CurrIndex).DASetName = TempNameCnt
                        NumDesignAlertSets = NumDesignAlertSets + 1 'increment the primary array index
                        CurrIndex = CurrIndex + 1 'increment the working array index
                    End If
                End If


                ' When the last record fails to parse, its half-filled group is released and the
                ' array is trimmed back to the live count.
                If (RI = NumDesignAlerts And RetVal <> 0) Or LocalIndex > 0 Then
                    DesignAlertSet(CurrIndex) = Nothing
                    ReDim Preserve DesignAlertSet(NumDesignAlertSets)
                End If
            End If
        Next RI

    End Sub
    ''' <summary>
    ''' Drops the array itself as well as the count. The next ReDim Preserve then starts a new
    ''' array, so ReadAllDesignAlerts and CopyMeFrom can grow it straight away.
    ''' </summary>
    Private Sub ClearAllDesignAlertSets()
        DesignAlertSet = Nothing
        NumDesignAlertSets = 0
    End Sub

    ''' <summary>
    ''' Adds one item per matching set, labelled with the set name plus either its single
    ''' parameter's display text or a parameter count, such as "Set A (3 parameters)". Each item's
    ''' value is the DASetID, so a selection still refers to the right set after sets are moved or
    ''' deleted. An ObjType of -2 lists every set, and ShowCommonJctItemsAlso adds junction sets to
    ''' whichever type is requested.
    ''' </summary>
    Friend Sub FillDesignAlertCheckedList(ByRef LocalCheckedList As RENVEVIACheckedListBox, ByRef ObjType As Integer, Optional ByVal ShowCommonJctItemsAlso As Boolean = False)
        Dim TempStr As String
        Dim RI As Integer
        Dim TempListItem As AFTListItem

        ' BindStart and BindEnd bracket every addition to the list's item collection.
        LocalCheckedList.BindStart()
        For RI = 1 To NumDesignAlertSets
            If ObjType = -2 Or ObjType = DesignAlertSet(RI).DASetObjType Or (ShowCommonJctItemsAlso And DesignAlertSet(RI).DASetObjType = objtypesEnum.objtypeJct) Then
                TempListItem = New AFTListItem
                TempStr = DesignAlertSet(RI).DASetName
                If DesignAlertSet(RI).NumDesignAlertParams = 1 Then
                    TempStr = TempStr & " (" & DesignAlertSet(RI).DesignAlertParam(1).GetDisplayString & ")"
                Else
                    TempStr = TempStr & " (" & DesignAlertSet(RI).NumDesignAlertParams & " parameters)"
                End If
                TempListItem.Name = TempStr
                TempListItem.Value = DesignAlertSet(RI).DASetID
                LocalCheckedList.RENVEVIAList.Add(TempListItem)
            End If
        Next RI
        LocalCheckedList.BindEnd()

    End Sub

    ''' <summary>
    ''' Turns an older single-value alert into a pipe set holding one parameter. The name is "Max"
    ''' or "Min", then the stripped output name, then the value, then the units if they exist, for
    ''' example "Max &lt;name&gt; 10 &lt;units&gt;". If a set with that exact name already exists,
    ''' its index is returned and no parameter is added, so identical old alerts end up sharing one
    ''' set.
    ''' </summary>
    Friend Function ConvertAndAddOldDA(ByVal OldParam As Integer, ByVal OldMaxMin As Integer, ByVal OldVlaue As Single, ByVal OldUnits As String) As Integer
        Dim TempStr As String
        Dim DAIndex As Integer


        '--------------------------------
        'Setup the new alert set text
        '--------------------------------
        If OldMaxMin = 1 Then
            ' Any OldMaxMin other than 1 is treated as a Min alert.
            TempStr = "Max "
        Else
            TempStr = "Min "
        End If

        'Grab the stripped parameter name and add it to our set
        If OldParam >= 0 Then
            ' Non-negative values index PipeOutputParams directly. Negative values select
            ' SlurryOutputParams by magnitude, so -4 reads entry 4.
            TempStr = TempStr & StripAvgMaxMinWords(PipeOutputParams(OldParam).OutputCtrlName)
        Else
            TempStr = TempStr & StripAvgMaxMinWords(SlurryOutputParams(System.Math.Abs(OldParam)).OutputCtrlName)
        End If

        ' Tack on the value and the units
        If UnitsExist(OldUnits) Then
            ' When UnitsExist rejects OldUnits, the name ends at the value, and AddDAParameter
            ' later receives "None" as the units.
            TempStr = TempStr & " " & OldVlaue.ToString & " " & OldUnits
        Else
            TempStr = TempStr & " " & OldVlaue.ToString
            OldUnits = "None"
        End If

        '-------------------------------------
        'now check to see if it exists already
        '-------------------------------------
        DAIndex = ComponentData.DesignAlertMgr.GetDAIndexFromName(TempStr)

        ' Sets created by this path are always pipe sets with the all-AND action type, and they
        ' start with exactly the one converted parameter.
        If DAIndex = 0 Then
            'Create a new set
            DAIndex = ComponentData.DesignAlertMgr.CreateNewDASet(TempStr, objtypesEnum.objtypePipe, DesignAlertGroup.actiontypeEnum.actiontypeAll_AND)

            'Add the Parameter information
            With ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex)
                .AddDAParameter(OldParam, OldMaxMin, OldVlaue, OldUnits)
            End With
        End If


        Return DAIndex
    End Function

    ''' <summary>
    ''' Runs RemoveObjectTag on every set, so the tag is dropped from every set it appears in, not
    ''' just from one.
    ''' </summary>
    Friend Sub ClearObjTagFromAllSets(ByVal ObjectTag As Integer)
        Dim i As Integer

        For i = 1 To NumDesignAlertSets
            DesignAlertSet(i).RemoveObjectTag(ObjectTag)
        Next i

    End Sub

    ''' <summary>
    ''' Adds a tag to one set by index. An index outside 1 to NumDesignAlertSets is ignored,
    ''' exceptions from AddObjectTag are swallowed, and the function returns no value.
    ''' </summary>
    Friend Function AddObjectTagToDASet(ByVal ObjectTag As Integer, ByVal DASetIndex As Integer)
        Try
            If DASetIndex > 0 And DASetIndex <= NumDesignAlertSets Then
                DesignAlertSet(DASetIndex).AddObjectTag(ObjectTag)
            End If

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Index counterpart used by ReMapAllObjectsAndSets, where ObjectIndex is a PipeObj or JctObj
    ''' position. Range checking and exception swallowing work the same way as for tags.
    ''' </summary>
    Friend Function AddObjectIndexToDASet(ByVal ObjectIndex As Integer, ByVal DASetIndex As Integer)
        Try
            If DASetIndex > 0 And DASetIndex <= NumDesignAlertSets Then
                DesignAlertSet(DASetIndex).AddObjectIndex(ObjectIndex)
            End If

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Empties every set's object list so the lists can be rebuilt from scratch. Without this, the
    ''' lists would keep entries from before the rebuild.
    ''' </summary>
    Friend Sub ClearAllObjectsFromAllASets()
        'to be called before a Re-Map

        Dim i As Integer

        For i = 1 To NumDesignAlertSets
            DesignAlertSet(i).ClearAllObjects()
        Next i

    End Sub

    ''' <summary>
    ''' Rebuilds each set's object list from the set IDs stored on the objects, the reverse of
    ''' RestoreObjectsToWhatIsInManager. Pipes are walked once and junctions five times, once per
    ''' set type. A junction is added only when the set's type matches and, for summary types, its
    ''' JctType fits. A stored ID that resolves to no set is collected and removed from that object
    ''' after its list has been walked.
    ''' </summary>
    Friend Sub ReMapAllObjectsAndSets()
        Dim ObjCount As Integer
        Dim ObjCount2 As Integer
        Dim OrphanedSetIDs() As Long
        Dim OrphanCount As Integer
        Dim DAIndex As Integer

        ' Every list below is filled only by appending, so the lists must start empty.
        ClearAllObjectsFromAllASets()

        'STEP 1: For each object, loop through the DAIDArray and find the matching DASet and AddObject to it
        '------------------------------------------------------------------------------------------------------
        'PIPES
        For ObjCount = 1 To MaxPipeIndex
            'setup for orphans
            OrphanCount = 0 'reset orpan counter
            ' Each stored set ID is resolved to a current index. Only pipe sets accept pipes, so a
            ' pipe that carries the ID of a junction set is neither listed in that set nor
            ' stripped of the ID.
            For ObjCount2 = 1 To PipeObj(ObjCount).NumDesignAlerts
                DAIndex = DesignAlertMgr.GetDAIndexFromSetID(PipeObj(ObjCount).DesignAlertSetID(ObjCount2))
                If DAIndex > 0 Then
                    If DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypePipe Then
                        DesignAlertMgr.AddObjectIndexToDASet(ObjCount, DAIndex)
                    End If

                Else 'RARELY: this code is employed only when an object is tagged with a Design Alert that no longer exists.
                    'Save off the index of the orphaned set and remove it from the object
                    OrphanCount = OrphanCount + 1
                    ' Orphans are collected here and removed after the inner loop, so the object's
                    ' alert list is not changed while it is being walked.
                    ReDim Preserve OrphanedSetIDs(OrphanCount)
                    OrphanedSetIDs(OrphanCount) = PipeObj(ObjCount).DesignAlertSetID(ObjCount2)
                End If

            Next ObjCount2

            'RARELY: this code is employed when a job was saved when Design Alerts were removed from an object
            For ObjCount2 = 1 To OrphanCount
                ' Each orphan is removed by ID through RemoveDesignAlert. OrphanCount is reset for
                ' each object, so only that object's own orphans are removed.
                PipeObj(ObjCount).RemoveDesignAlert(CInt(OrphanedSetIDs(ObjCount2)))
            Next ObjCount2

        Next ObjCount

        'JCTs
        For ObjCount = 1 To MaxJctIndex
            OrphanCount = 0 'reset orpan counter
            For ObjCount2 = 1 To JctObj(ObjCount).NumDesignAlerts
                DAIndex = DesignAlertMgr.GetDAIndexFromSetID(JctObj(ObjCount).DesignAlertSetID(ObjCount2))
                If DAIndex > 0 Then
                    ' Junction sets accept every junction whatever its JctType. The summary passes
                    ' below add a JctType condition.
                    If DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypeJct Then
                        DesignAlertMgr.AddObjectIndexToDASet(ObjCount, DAIndex)
                    End If
                Else 'RARELY: this code is employed only when an object is tagged with a Design Alert that no longer exists.
                    'Save off the index of the orphaned set and remove it from the object
                    OrphanCount = OrphanCount + 1
                    ReDim Preserve OrphanedSetIDs(OrphanCount)
                    OrphanedSetIDs(OrphanCount) = JctObj(ObjCount).DesignAlertSetID(ObjCount2)
                End If
            Next ObjCount2

            'RARELY: this code is employed when a job was saved when Design Alerts were removed from an object
            For ObjCount2 = 1 To OrphanCount
                JctObj(ObjCount).RemoveDesignAlert(CInt(OrphanedSetIDs(ObjCount2)))
            Next ObjCount2
        Next ObjCount

        'PUMP SUMMARIES
        For ObjCount = 1 To MaxJctIndex
            OrphanCount = 0 'reset orpan counter
            For ObjCount2 = 1 To JctObj(ObjCount).NumDesignAlerts
                DAIndex = DesignAlertMgr.GetDAIndexFromSetID(JctObj(ObjCount).DesignAlertSetID(ObjCount2))
                If DAIndex > 0 Then
                    ' A pump summary set takes only junctions whose JctType is PumpJctType. A pump
                    ' summary ID held by another kind of junction stays on that object but is not
                    ' listed in the set.
                    If DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypePumpSummary And JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.PumpJctType Then
                        DesignAlertMgr.AddObjectIndexToDASet(ObjCount, DAIndex)
                    End If
                Else 'RARELY: this code is employed only when an object is tagged with a Design Alert that no longer exists.
                    'Save off the index of the orphaned set and remove it from the object
                    OrphanCount = OrphanCount + 1
                    ReDim Preserve OrphanedSetIDs(OrphanCount)
                    OrphanedSetIDs(OrphanCount) = JctObj(ObjCount).DesignAlertSetID(ObjCount2)
                End If
            Next ObjCount2

            'RARELY: this code is employed when a job was saved when Design Alerts were removed from an object
            For ObjCount2 = 1 To OrphanCount
                JctObj(ObjCount).RemoveDesignAlert(CInt(OrphanedSetIDs(ObjCount2)))
            Next ObjCount2
        Next ObjCount

        'VALVES
        For ObjCount = 1 To MaxJctIndex
            OrphanCount = 0 'reset orpan counter
            For ObjCount2 = 1 To JctObj(ObjCount).NumDesignAlerts
                DAIndex = DesignAlertMgr.GetDAIndexFromSetID(JctObj(ObjCount).DesignAlertSetID(ObjCount2))
                If DAIndex > 0 Then
                    ' Only these five JctType values count as valves for a valve summary set.
                    ' Junctions of any other kind keep the ID but are not listed.
                    If DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypeValveSummary And (JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.ASOVJctType Or JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.GSOVJctType Or JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.RPRVJctType Or JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.SCJctType Or JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.SCRVJctType) Then
                        DesignAlertMgr.AddObjectIndexToDASet(ObjCount, DAIndex)
                    End If
                Else 'RARELY: this code is employed only when an object is tagged with a Design Alert that no longer exists.
                    'Save off the index of the orphaned set and remove it from the object
                    OrphanCount = OrphanCount + 1
                    ReDim Preserve OrphanedSetIDs(OrphanCount)
                    OrphanedSetIDs(OrphanCount) = JctObj(ObjCount).DesignAlertSetID(ObjCount2)
                End If
            Next ObjCount2

            'RARELY: this code is employed when a job was saved when Design Alerts were removed from an object
            For ObjCount2 = 1 To OrphanCount
                JctObj(ObjCount).RemoveDesignAlert(CInt(OrphanedSetIDs(ObjCount2)))
            Next ObjCount2
        Next ObjCount

        'HEAT EXCHANGERS
        For ObjCount = 1 To MaxJctIndex
            OrphanCount = 0 'reset orpan counter
            For ObjCount2 = 1 To JctObj(ObjCount).NumDesignAlerts
                DAIndex = DesignAlertMgr.GetDAIndexFromSetID(JctObj(ObjCount).DesignAlertSetID(ObjCount2))
                If DAIndex > 0 Then
                    ' The heat exchanger and tank passes follow the same pattern, using HexJctType
                    ' and TankJctType.
                    If DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypeHexSummary And JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.HexJctType Then
                        DesignAlertMgr.AddObjectIndexToDASet(ObjCount, DAIndex)
                    End If
                Else 'RARELY: this code is employed only when an object is tagged with a Design Alert that no longer exists.
                    'Save off the index of the orphaned set and remove it from the object
                    OrphanCount = OrphanCount + 1
                    ReDim Preserve OrphanedSetIDs(OrphanCount)
                    OrphanedSetIDs(OrphanCount) = JctObj(ObjCount).DesignAlertSetID(ObjCount2)
                End If
            Next ObjCount2

            'RARELY: this code is employed when a job was saved when Design Alerts were removed from an object
            For ObjCount2 = 1 To OrphanCount
                JctObj(ObjCount).RemoveDesignAlert(CInt(OrphanedSetIDs(ObjCount2)))
            Next ObjCount2
        Next ObjCount

        'TANKS
        For ObjCount = 1 To MaxJctIndex
            OrphanCount = 0 'reset orpan counter
            For ObjCount2 = 1 To JctObj(ObjCount).NumDesignAlerts
                DAIndex = DesignAlertMgr.GetDAIndexFromSetID(JctObj(ObjCount).DesignAlertSetID(ObjCount2))
                If DAIndex > 0 Then
                    If DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypeTankSummary And JctObj(ObjCount).JctType = GlobalDeclarations.JctTypeEnum.TankJctType Then
                        DesignAlertMgr.AddObjectIndexToDASet(ObjCount, DAIndex)
                    End If
                Else 'RARELY: this code is employed only when an object is tagged with a Design Alert that no longer exists.
                    'Save off the index of the orphaned set and remove it from the object
                    OrphanCount = OrphanCount + 1
                    ReDim Preserve OrphanedSetIDs(OrphanCount)
                    OrphanedSetIDs(OrphanCount) = JctObj(ObjCount).DesignAlertSetID(ObjCount2)
                End If
            Next ObjCount2

            'RARELY: this code is employed when a job was saved when Design Alerts were removed from an object
            For ObjCount2 = 1 To OrphanCount
                JctObj(ObjCount).RemoveDesignAlert(CInt(OrphanedSetIDs(ObjCount2)))
            Next ObjCount2
        Next ObjCount

    End Sub

    ''' <summary>
    ''' Works in the opposite direction from ReMapAllObjectsAndSets: it clears every pipe's and
    ''' junction's alert IDs, then gives each listed object its set's DASetID, passing the set type
    ''' for junctions. Tags that objects held without being listed in any set are lost. Force set,
    ''' cost report and type-25 sets tag no object here.
    ''' </summary>
    Friend Sub RestoreObjectsToWhatIsInManager()

        Dim i As Integer
        Dim PipeIndex As Integer
        Dim JctIndex As Integer

        'Wipe the slate clean
        For PipeIndex = 1 To MaxPipeIndex
            PipeObj(PipeIndex).ClearAllDesignAlerts()
        Next PipeIndex

        For JctIndex = 1 To MaxJctIndex
            JctObj(JctIndex).ClearAllDesignAlerts()
        Next JctIndex

        'Now Loop through the Manager's list and tag the objects explicitly listed
        For i = 1 To NumDesignAlertSets
            ' GetObjectIndexInList must return a valid PipeObj or JctObj index for every entry,
            ' since no range check is made before the object is used.
            For ObjectListCount As Integer = 1 To DesignAlertSet(i).NumObjectsListed
                Select Case DesignAlertSet(i).DASetObjType
                    Case objtypesEnum.objtypeCostReport
                    Case 25
                    Case objtypesEnum.objtypePipe
                        PipeIndex = DesignAlertSet(i).GetObjectIndexInList(ObjectListCount)
                        PipeObj(PipeIndex).AddDesignAlert(DesignAlertSet(i).DASetID, 2)

                    Case objtypesEnum.objtypeJct
                        JctIndex = DesignAlertSet(i).GetObjectIndexInList(ObjectListCount)
                        JctObj(JctIndex).AddDesignAlert(DesignAlertSet(i).DASetID, 2, objtypesEnum.objtypeJct)

                    Case objtypesEnum.objtypePumpSummary
                        JctIndex = DesignAlertSet(i).GetObjectIndexInList(ObjectListCount)
                        JctObj(JctIndex).AddDesignAlert(DesignAlertSet(i).DASetID, 2, objtypesEnum.objtypePumpSummary)

                    Case objtypesEnum.objtypeValveSummary
                        JctIndex = DesignAlertSet(i).GetObjectIndexInList(ObjectListCount)
                        JctObj(JctIndex).AddDesignAlert(DesignAlertSet(i).DASetID, 2, objtypesEnum.objtypeValveSummary)

                    Case objtypesEnum.objtypeHexSummary
                        JctIndex = DesignAlertSet(i).GetObjectIndexInList(ObjectListCount)
                        JctObj(JctIndex).AddDesignAlert(DesignAlertSet(i).DASetID, 2, objtypesEnum.objtypeHexSummary)

                    Case objtypesEnum.objtypeTankSummary
                        JctIndex = DesignAlertSet(i).GetObjectIndexInList(ObjectListCount)
                        JctObj(JctIndex).AddDesignAlert(DesignAlertSet(i).DASetID, 2, objtypesEnum.objtypeTankSummary)
                End Select
            Next ObjectListCount
        Next i

    End Sub

    ''' <summary>
    ''' Replaces this manager's sets with copies of another manager's sets, in the same order, by
    ''' running DesignAlertGroup.CopyMeFrom on new groups. It then takes over the other manager's ID
    ''' counter, so both managers hold the same value.
    ''' </summary>
    Friend Sub CopyMeFrom(ByVal OtherDAManager As DesignAlertMgr_Cls)
        Dim RI As Integer

        ClearAllDesignAlertSets()

        'copy the sets
        For RI = 1 To OtherDAManager.NumDesignAlertSets
            NumDesignAlertSets = NumDesignAlertSets + 1
            ReDim Preserve DesignAlertSet(NumDesignAlertSets)
            DesignAlertSet(NumDesignAlertSets) = New DesignAlertGroup
            DesignAlertSet(NumDesignAlertSets).CopyMeFrom(OtherDAManager.DesignAlertSet(RI), False, False)
        Next

        'copy the ID Counter
        NextDesignAlertID = OtherDAManager.NextDesignAlertID
    End Sub

    ''' <summary>
    ''' Passes the time step to each set in array order. Each set finds its own new hits, and this
    ''' manager keeps no hit state of its own.
    ''' </summary>
    Friend Sub CheckDAHitStatus(ByVal TimeStep As Long)
        Dim i As Integer

        'primary call - given a timeStep, find any new hits and if found add to DAHit Collection for later processing

        'Loop through each set
        For i = 1 To NumDesignAlertSets
            DesignAlertSet(i).CheckDAHitStatus(TimeStep)
        Next i
    End Sub

    ''' <summary>
    ''' Resets hit state on every set, or only on force sets when OnlyForces is True. Nothing is
    ''' reset when the model has neither pipes nor junctions.
    ''' </summary>
    Friend Sub ClearAllDAHitStatus(Optional ByVal OnlyForces As Boolean = False)
        Dim i As Integer
        If MaxPipeIndex = 0 And MaxJctIndex = 0 Then Exit Sub
        If OnlyForces Then
            For i = 1 To NumDesignAlertSets
                If DesignAlertSet(i).DASetObjType = objtypesEnum.objtypeForceSet Then
                    DesignAlertSet(i).ResetAllDAHitStatus()
                End If
            Next
        Else
            For i = 1 To NumDesignAlertSets
                DesignAlertSet(i).ResetAllDAHitStatus()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Prints a banner with each set's name and array index before that set's own dump. Debug.Print
    ''' output appears only in debug builds.
    ''' </summary>
    Friend Sub dbgPrintAllHitStatus()
        Dim i As Integer
        For i = 1 To NumDesignAlertSets
            Debug.Print("----- " & DesignAlertSet(i).DASetName & " (#" & i.ToString & ") -----")
            DesignAlertSet(i).dbgPrintAllHitStatus()
        Next i
    End Sub

    Friend Sub GetOutputDisplayStrings_DEAD(ByRef CheckObjectType As objtypesEnum, ByRef NumItemsInHitString As Integer, ByRef HitDispString() As String)
        'this runs during output and returns any new hits, and outputs a string array of these hits.
    End Sub

    Friend Sub AddDAHitsToMessageManager()
        Dim i As Integer
        'this runs during input when a History Frame is loaded and adds all current DA hits to the CMgr log (for on-demand display)
        'first we need to walk the message manger and restore the current hit status dictonary for each setParam which is critical for traient displays
        RestoreHitStatusDictViaArchiveMessages()


        ' Sets add their hits in array order, and only after the restore pass has finished for all
        ' of them.
        For i = 1 To NumDesignAlertSets
            DesignAlertSet(i).AddDAHitsToMessageManager()
        Next i
    End Sub

    ''' <summary>
    ''' Reads the archived design alert messages, grouped by message type. For each one, it writes
    ''' the hit station, time step and value it carries into the first parameter's hit dictionary of
    ''' the set named by the message. Only objects already present in that dictionary are updated.
    ''' Messages without the extra fields, or naming an unknown set, change nothing.
    ''' </summary>
    Friend Sub RestoreHitStatusDictViaArchiveMessages()
        Dim messageList As List(Of KeyValuePair(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage))) = MessageManager.GetAllDesignAlerts()

        ' Steps through each message type from DAPipeMinWH up to value 324. For each type it uses
        ' only the first group of that type holding any messages; any later group with the same
        ' type is ignored.
        For messageType As MessageMgr.messageTypeEnum = MessageMgr.messageTypeEnum.DAPipeMinWH To CType(324, MessageMgr.messageTypeEnum)
            Dim ItemIndex As Integer = -1
            For MI = 0 To messageList.Count - 1
                If messageList(MI).Key = messageType AndAlso messageList(MI).Value.Count > 0 Then
                    ItemIndex = MI
                    Exit For
                End If
            Next
            If ItemIndex > -1 Then
                Dim curList As List(Of MsgMgrMessage) = messageList(ItemIndex).Value

                For Each msg In curList
                    Try
                        Dim objNumberStr As String
                        'we are duplicating the objnumber in SetX not in Set1. It will look like "OBJNUM STATUS" so let's just grab the first part (or the whole thing if no space
                        If msg.paramList(2).IndexOf(" ") > 0 Then
                            objNumberStr = msg.paramList(2).Substring(0, msg.paramList(2).IndexOf(" "))
                        Else
                            objNumberStr = msg.paramList(2)
                        End If
                        ' A number that CInt cannot convert throws, and the Catch stops the rest
                        ' of this message from being applied.
                        Dim objNum As Integer = CInt(objNumberStr)
                        'DesignAlerts do not currently require this property, but because ChnageAppliesToIsolatedComponent() needs the status to be sure we will set to 0=inlet, 1-outlet
                        Dim objHitStation As Integer
                        ' Pipe messages store the station as a number in field 3. For other
                        ' objects, only the text "inlet", in any letter case, maps to 0, and
                        ' everything else maps to -1.
                        If msg.objtype = objtypesEnum.objtypePipe Then
                            objHitStation = CInt(msg.paramList(3))
                        Else
                            If msg.paramList(3).ToLower = "inlet" Then
                                objHitStation = 0
                            Else
                                objHitStation = -1
                            End If
                        End If

                        Dim timeStep As Integer = -1
                        Dim ValueAtTimeStep As Single = Single.MinValue
                        Dim ResolvedDASetID As Integer = -1

                        ' Fields 5 to 7 (time step, value and set ID) are read only when more than
                        ' five fields exist. Otherwise the set ID stays -1, no set matches, and
                        ' the message changes nothing. A message with six or seven fields fails on
                        ' the missing field and goes to the Catch.
                        If msg.paramList.Count > 5 Then
                            timeStep = CInt(msg.paramList(5))
                            ValueAtTimeStep = CSng(msg.paramList(6))
                            ResolvedDASetID = CInt(msg.paramList(7))
                        End If


                        Dim resolvedDAIndex As Integer = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(ResolvedDASetID)
                        If resolvedDAIndex > 0 Then
                            ' Only parameter 1's dictionary is consulted, and only existing
                            ' entries are updated; no new entry is ever created here.
                            If ComponentData.DesignAlertMgr.DesignAlertSet(resolvedDAIndex).DesignAlertParam(1).DAHitStatusDict.ContainsKey(objNum) Then
                                'here we are spoofing the the stored data for this object item to facilitate restore of transient and max/min datasets. We only need to set it once
                                Dim tempHitHist As DesignAlert.DAObjHitStruct = ComponentData.DesignAlertMgr.DesignAlertSet(resolvedDAIndex).DesignAlertParam(1).DAHitStatusDict.Item(objNum)
                                tempHitHist.DAHitStation = objHitStation
                                tempHitHist.DAHitTimeStep = timeStep
                                tempHitHist.TransientViolatingValue = ValueAtTimeStep

                                ' The changed copy is stored back under the same key so the
                                ' dictionary holds the new station, time step and value.
                                ComponentData.DesignAlertMgr.DesignAlertSet(resolvedDAIndex).DesignAlertParam(1).DAHitStatusDict.Item(objNum) = tempHitHist
                            End If
                        End If
                    Catch ex As Exception
                        Stop
                    End Try

                Next msg
            End If
        Next messageType
    End Sub

    ''' <summary>
    ''' Deletes every set in which some parameter no longer maps to a calculated output, using
    ''' GetCalcOutputParamIDFromAlertParam as the test. A set with no parameters keeps GoodFlag True
    ''' and survives.
    ''' </summary>
    Friend Sub MakeAllDASetsValidForApp()
        'called by ReadConfig_Mod.ReadAndUseConfigFile() as the last call right before loading the config data (so we have the latest list of CalcParamIDs)
        'this is to ensure a version update to the config file is properly cleaned up

        Dim SetCount As Integer
        Dim ParamCount As Integer
        Dim OutCalcParamID As Integer
        Dim CalcLocation As Integer
        Dim NumCalcOutputParams As Integer
        Dim GoodFlag As Boolean
        Dim OutTransCalcParamID As Integer


        ' The loop runs downward so that DeleteDesignAlert only shifts sets that have already been
        ' checked. With five sets, deleting set 3 moves sets 4 and 5 into slots 3 and 4, which
        ' were both visited earlier.
        For SetCount = NumDesignAlertSets To 1 Step -1
            GoodFlag = True
            With DesignAlertSet(SetCount)

                For ParamCount = 1 To .NumDesignAlertParams
                    With DesignAlertSet(SetCount).DesignAlertParam(ParamCount)
                        'Get This Parameters Calc ID
                        GetCalcOutputParamIDFromAlertParam(.ObjType, .Parameter, 1, .MinMax, NumCalcOutputParams, OutCalcParamID, CalcLocation, OutTransCalcParamID)
                        ' Only calculation index 1 is tested. A parameter fails when the lookup
                        ' gives no output count or no positive ID, and one failing parameter is
                        ' enough to delete the whole set.
                        If OutCalcParamID <= 0 Or NumCalcOutputParams = 0 Then
                            GoodFlag = False
                            Exit For
                        End If
                    End With
                Next ParamCount
            End With
            If Not GoodFlag Then DeleteDesignAlert(SetCount)
        Next SetCount

    End Sub

    ''' <summary>
    ''' Maps one alert parameter on one object type to the calculated outputs it watches.
    ''' NumCalcParams tells callers how many CalcParmIndex values to try, and the other outputs give
    ''' the steady output ID, location code and transient output ID for the index asked. Unmapped
    ''' parameters leave the defaults, which MakeAllDASetsValidForApp treats as invalid.
    ''' GetDAIDFromOutputParam holds the reverse mapping and must be kept in step with this table.
    ''' </summary>
    Friend Sub GetCalcOutputParamIDFromAlertParam(ByVal DAObjType As objtypesEnum, ByVal DAParamID As Integer, ByVal CalcParmIndex As Integer, ByVal MinMaxFlag As GlobalDeclarations.MaxMinEnum, ByRef NumCalcParams As Integer, ByRef CalcParamID As Integer, ByRef CalcLocation As Integer, ByRef TransCalcParamID As Integer)
        '------------------------------------------------------------------------------------
        'Description: Given an alert's object type, parameter and locator that resolves how
        '   many inputs the app has and how to select between muliple outputs that appy - this
        '   function extracts the appropriate outputs for a supplied CalcParmIndex.
        'Inputs: DAObjType - type of object to which the DAParam checks
        '        DAParamID - Design alert Parameter
        '        CalcParamIndex - for any DAParamIDs that actually monitor multiple
        '              outputs in the app, there are multiple calculatedOutputs to be examined
        '              for a single DAParamID applied to one object. These are ordered by references
        '              to TransCalc, OutCalc, PumpCalc, ValveCalc, HexCalc and TankCalc
        '        MinMaxFlag - whether we are looking for the Min of these values or the Max.
        '             This parameter is used to break ties for DAParamIDs that are flagged as
        '             AvgMinMax_Location and must pick the lesser or greater location.
        '             Reviewing the short list here, all is ever ties on the jct level. On the
        '             pipe level however, we pick the lesser x/l for Min alerts forArrival, Vapor and Settling from
        '             the AvgMinMax_Location list
        'Outputs: NumCalcParams - the number of discrete output parameters the DAParamID class and
        '             CalcParmIndex applies to. Roughly, this is the number of MinMax_Location DAParamIDs
        '             plus one (a return value of 1 indicates that only index 1 of this multi-output
        '             calc is accessed).
        'Return Val: CalcParamID = if the Design Alert is attached to an output parameter this is the
        '             OutputParamID its connected to
        '            CalcLocation = whether the alert is pointed to the object as a whole,
        '             the inlet or the outlet of the object. For pipes, generic items such as traits, 'geometry and cost section length are Location =3. Everything else is either
        ' LocatonInlet,LocationOutlet or LocationObject. The Jct base class does not distingiush inlet from
        '             outlet as there is only one location. The outlets of joined jcts are pulled back to
        '             the junction object itself.
        'NOTE: One substantiative change is to exclude MassViolText from the list. A nonzero mass violation
        '   should trigger a DA if any Mass Violation Alert is set
        '------------------------------------------------------------------------------------
        NumCalcParams = 0
        ' Defaults are set first, so any path below that matches nothing still returns a count of
        ' 0 and IDs of -1.
        CalcParamID = -1
        CalcLocation = -1
        TransCalcParamID = -1

        Select Case DAObjType
            Case objtypesEnum.objtypePipe
                Select Case DAParamID
                    ' This parameter maps only while the slurry mode is settling. In any other
                    ' mode its count is 0, so MakeAllDASetsValidForApp deletes sets that use it.
                    Case -38
                        If Workspace_Mod.SlurryMode() = GlobalDeclarations.slurrymodeEnum.slurrymodeSettling Then
                            NumCalcParams = 1
                            CalcParamID = -38
                            CalcLocation = 3
                            TransCalcParamID = 28
                        Else
                            NumCalcParams = 0
                        End If
                    ' Two-location parameters return a count of 2: index 1 gives location 1 and
                    ' index 2 gives location 2, so parameter 3 yields ID 1 and then ID 2. An index
                    ' outside that range leaves CalcParamID at -1 while the count is still set.
                    Case 3
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 1
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 2
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 4
                        NumCalcParams = 1
                        CalcParamID = 4
                        CalcLocation = 3
                        TransCalcParamID = 5
                    Case 7
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 5
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 6
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                        TransCalcParamID = -1
                    ' Parameter 10 has a third index whose ID depends on MinMaxFlag: a Min alert
                    ' reads 15 and any other reads 14, both at location 3. A Max alert on it
                    ' therefore checks IDs 8, 9 and 14.
                    Case 10
                        NumCalcParams = 3
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 8
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 9
                                CalcLocation = 2
                            Case 3
                                If MinMaxFlag = GlobalDeclarations.MaxMinEnum.MinFlag Then
                                    CalcParamID = 15
                                Else
                                    CalcParamID = 14
                                End If
                                CalcLocation = 3
                        End Select
                        TransCalcParamID = 2
                    Case 13
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 11
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 12
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = 1
                    Case 23
                        NumCalcParams = 1
                        CalcParamID = 23
                        CalcLocation = 3
                        TransCalcParamID = -1
                    Case 34
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 32
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 33
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 37
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 35
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 36
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 41
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 39
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 40
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 44
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 42
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 43
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 85
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 83
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 84
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 123
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 123
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 124
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 125
                        NumCalcParams = 2
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 125
                                CalcLocation = 1
                            Case 2
                                CalcParamID = 126
                                CalcLocation = 2
                        End Select
                        TransCalcParamID = -1
                    Case 140
                        NumCalcParams = 1
                        CalcParamID = 140
                        CalcLocation = 3
                        TransCalcParamID = 3
                    Case 141
                        NumCalcParams = 1
                        CalcParamID = 141
                        CalcLocation = 3
                        TransCalcParamID = 4
                    Case 150
                        NumCalcParams = 1
                        CalcParamID = 150
                        CalcLocation = 1
                        TransCalcParamID = -1
                    Case 151
                        NumCalcParams = 1
                        CalcParamID = 151
                        CalcLocation = 2
                        TransCalcParamID = -1
                    Case 164
                        NumCalcParams = 1
                        CalcParamID = 164
                        CalcLocation = 3
                        TransCalcParamID = -1
                End Select

            ' Each junction parameter listed maps to itself at one location. Any junction
            ' parameter not listed leaves a count of 0 and is treated as unmapped.
            Case objtypesEnum.objtypeJct
                TransCalcParamID = -1
                Select Case DAParamID
                    Case 1
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 1
                                CalcLocation = 1
                        End Select
                    Case 2
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 2
                                CalcLocation = 2
                        End Select
                    Case 3
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 3
                                CalcLocation = 1
                        End Select
                    Case 4
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 4
                                CalcLocation = 2
                        End Select
                    Case 5
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 5
                                CalcLocation = 3
                        End Select
                    Case 6
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 6
                                CalcLocation = 3
                        End Select
                    Case 7
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 7
                                CalcLocation = 1
                        End Select
                    Case 8
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 8
                                CalcLocation = 2
                        End Select
                    Case 9
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 9
                                CalcLocation = 1
                        End Select
                    Case 10
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 10
                                CalcLocation = 2
                        End Select
                    Case 69
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 69
                                CalcLocation = 3
                        End Select

                End Select


            ' For the pump, valve, heat exchanger and tank types, any parameter not named maps to
            ' itself at location 3 through Case Else, so these types never return a count of 0.
            ' Only a few of their parameters get location 1 or 2, or a transient ID.
            Case objtypesEnum.objtypePumpSummary
                TransCalcParamID = -1
                Select Case DAParamID
                    Case 42, 44
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 1
                        End Select
                    Case 43, 45
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 2
                        End Select
                    Case 6
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                        ' Pump parameter 6 is the only pump parameter with a transient
                        ' counterpart, 5. GetDAIDFromOutputParam maps transient 5 back to 6.
                        TransCalcParamID = 5
                    Case Else
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                End Select

            Case objtypesEnum.objtypeValveSummary
                TransCalcParamID = -1
                Select Case DAParamID
                    Case 6
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 1
                        End Select
                    Case 17
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 2
                        End Select
                    Case 7
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                        ' Valve parameters 7, 23, 8 and 9 pair with transient IDs 24, 40, 44 and
                        ' 48, and the reverse table uses the same pairs.
                        TransCalcParamID = 24
                    Case 23
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                        TransCalcParamID = 40
                    Case 8
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                        TransCalcParamID = 44
                    Case 9
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                        TransCalcParamID = 48
                    Case Else
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                End Select
            Case objtypesEnum.objtypeHexSummary
                TransCalcParamID = -1
                Select Case DAParamID
                    Case 14
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 1
                        End Select
                    Case 6
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 2
                        End Select
                    Case Else
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                End Select

            Case objtypesEnum.objtypeTankSummary
                TransCalcParamID = -1
                Select Case DAParamID
                    Case Else
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                End Select

            ' Force sets map only parameters 2, 4, 6 and 11. Parameters 3 and 5 match a case but
            ' set nothing, so they return a count of 0 like any other unlisted force parameter.
            Case objtypesEnum.objtypeForceSet
                TransCalcParamID = -1
                Select Case DAParamID
                    Case 2, 4, 6 'TankMaterialForce, TankCVForce, TankBoundForce

                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = DAParamID
                                CalcLocation = 3
                        End Select
                    Case 11 'PipeBoundForce
                        NumCalcParams = 1
                        Select Case CalcParmIndex
                            Case 1
                                CalcParamID = 11
                                CalcLocation = 3
                        End Select
                    Case 3 'JctForce
                    Case 5 'PumpForce
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Reverse of GetCalcOutputParamIDFromAlertParam: turns a steady output ID, or a transient one
    ''' when IsTransParam is True, back into the alert parameter that watches it. For a pipe, steady
    ''' outputs 8, 9, 14 and 15 all give 10, and transient 2 also gives 10, matching the forward
    ''' table's entries for parameter 10. Unlisted IDs come back unchanged, and 0 is returned only
    ''' for object types with no case.
    ''' </summary>
    Friend Function GetDAIDFromOutputParam(ByVal DAObjType As objtypesEnum, ByVal OutputParam As Integer, ByVal IsTransParam As Boolean) As Integer
        If IsTransParam = False Then
            Select Case DAObjType
                Case objtypesEnum.objtypePipe
                    Select Case OutputParam
                        ' Each case lists the output IDs that the forward table gives for one
                        ' parameter, sometimes together with the parameter's own number, so 1, 2
                        ' and 3 all return 3.
                        Case 1, 2, 3
                            Return 3
                        Case 4
                            Return 4
                        Case 5, 6, 7
                            Return 7
                        Case 8, 9, 14, 15
                            Return 10
                        Case 11, 12
                            Return 13
                        Case 32, 33, 34
                            Return 34
                        Case 35, 36
                            Return 37
                        Case 39, 40
                            Return 41
                        Case 42, 43
                            Return 44
                        Case 83, 84
                            Return 85
                        Case -38
                            Return -38
                        Case 140
                            Return 140
                        Case 141
                            Return 141
                        Case 123, 124
                            Return 123
                        Case 125, 126
                            Return 125
                        Case Else
                            Return OutputParam
                    End Select
                Case objtypesEnum.objtypeJct
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select
                Case objtypesEnum.objtypePumpSummary
                    Select Case OutputParam
                        Case 6
                            Return 6
                        Case Else
                            Return OutputParam
                    End Select
                Case objtypesEnum.objtypeValveSummary
                    Select Case OutputParam
                        Case 7
                            Return 7
                        Case 23
                            Return 23
                        Case 8
                            Return 8
                        Case 9
                            Return 9
                        Case Else
                            Return OutputParam
                    End Select

                Case objtypesEnum.objtypeHexSummary
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select

                Case objtypesEnum.objtypeTankSummary
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select

                Case objtypesEnum.objtypeForceSet
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select

            End Select
        Else

            'is Trans
            Select Case DAObjType
                Case objtypesEnum.objtypePipe
                    Select Case OutputParam
                        ' Transient pipe IDs map back through the TransCalcParamID values of the
                        ' forward table, for example 5 to 4 and 28 to -38.
                        Case 8
                            Return 3
                        Case 5
                            Return 4
                        Case 11
                            Return 7
                        Case 2
                            Return 10
                        Case 1
                            Return 13
                        Case 3
                            Return 140
                        Case 4
                            Return 141
                        Case 28
                            Return -38
                        Case Else
                            Return OutputParam
                    End Select
                Case objtypesEnum.objtypeJct
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select
                Case objtypesEnum.objtypePumpSummary
                    Select Case OutputParam
                        Case 5
                            Return 6
                        Case Else
                            Return OutputParam
                    End Select
                Case objtypesEnum.objtypeValveSummary
                    Select Case OutputParam
                        Case 24
                            Return 7
                        Case 40
                            Return 23
                        Case 44
                            Return 8
                        Case 48
                            Return 9
                        Case Else
                            Return OutputParam
                    End Select

                Case objtypesEnum.objtypeHexSummary
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select

                Case objtypesEnum.objtypeTankSummary
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select

                Case objtypesEnum.objtypeForceSet
                    Select Case OutputParam
                        Case Else
                            Return OutputParam
                    End Select

            End Select
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Renames by index, or by OldDAName when the index is 0, using the first set with that name.
    ''' The new name is stored as given, with no check against other sets, and an unknown old name
    ''' changes nothing.
    ''' </summary>
    Friend Sub RenameDesignAlertSet(ByVal LocalDASetIndex As Integer, ByVal OldDAName As String, ByVal NewDAName As String)
        'primary call
        If LocalDASetIndex = 0 Then
            LocalDASetIndex = GetDAIndexFromName(OldDAName)
        End If

        If LocalDASetIndex = 0 Then Exit Sub

        DesignAlertSet(LocalDASetIndex).DASetName = NewDAName


    End Sub


    ''' <summary>
    ''' Swaps the set at LocalDASetIndex with the set Direction places away and returns True. A move
    ''' that would leave the range 1 to NumDesignAlertSets returns False. Direction +1 on index 2
    ''' swaps sets 2 and 3, while +2 swaps sets 2 and 4 and leaves set 3 in place. IDs move with
    ''' their sets, so only index-based references change.
    ''' </summary>
    Friend Function MoveDesignAlertSet(ByVal LocalDASetIndex As Integer, ByVal Direction As Integer) As Boolean
        Dim TempSet As DesignAlertGroup
        '--------------------------------------
        'SANITY CONTROL
        '--------------------------------------
        If LocalDASetIndex <= 0 Or LocalDASetIndex > NumDesignAlertSets Then Exit Function
        If Direction > 0 And LocalDASetIndex + Direction > NumDesignAlertSets Then Exit Function
        If Direction < 0 And LocalDASetIndex + Direction < 1 Then Exit Function

        '--------------------------------------
        'Okay, just flip what is left with what is right.
        '--------------------------------------
        TempSet = DesignAlertSet(LocalDASetIndex)
        DesignAlertSet(LocalDASetIndex) = DesignAlertSet(LocalDASetIndex + Direction)
        DesignAlertSet(LocalDASetIndex + Direction) = TempSet
        MoveDesignAlertSet = True

    End Function


    ''' <summary>
    ''' As written the total starts and stays at 0. Both record-array routines below return at once
    ''' when given a NumRecords of 0.
    ''' </summary>
    Friend Function GetTotalDAOutputRecords() As Integer
        Dim DACount As Integer
        Dim TotalRecords As Integer

        'Total DA Count Rec
        TotalRecords = 0

        Return TotalRecords
    End Function

    ''' <summary>
    ''' Fills OutFileRecs starting at index 1 with the format version, the set count and
    ''' NumOutFileRecsPerObj, followed by each set's records, which the set writes while advancing
    ''' CurrIndex by reference. The caller must size the array for every record, because an overrun
    ''' throws inside the Try and is swallowed, leaving a partly filled array. With no sets, nothing
    ''' is written.
    ''' </summary>
    Friend Sub GetOutFileRecArray(ByRef NumRecords As Integer, ByRef OutFileRecs() As Integer)
        Dim CurrIndex As Integer
        Dim DACount As Integer

        If NumRecords = 0 Then Exit Sub

        CurrIndex = 0

        'sanity
        Try
            'Total DA Count Rec
            If NumDesignAlertSets > 0 Then
                CurrIndex = CurrIndex + 1
                OutFileRecs(CurrIndex) = DAOutFileVersion
                CurrIndex = CurrIndex + 1
                OutFileRecs(CurrIndex) = NumDesignAlertSets
                CurrIndex = CurrIndex + 1
                OutFileRecs(CurrIndex) = NumOutFileRecsPerObj

                'Do all of the sets
                For DACount = 1 To NumDesignAlertSets
                    DesignAlertSet(DACount).GetOutFileRecArray(NumRecords, OutFileRecs, CurrIndex)
                Next
            End If

            If CurrIndex <> NumRecords Then

            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reads the layout that GetOutFileRecArray writes. Each set's block starts with a key equal to
    ''' its DASetID, so blocks are matched to sets by ID, and the file's order need not equal the
    ''' array order. Nothing is read when this manager has no sets, and exceptions are swallowed as
    ''' on the write side.
    ''' </summary>
    Friend Sub SetOutFileRecArray(ByRef NumRecords As Integer, ByRef OutFileRecs() As Integer)
        Dim CurrIndex As Integer
        Dim DACount As Integer
        Dim DAIndex As Integer

        If NumRecords = 0 Then Exit Sub
        ' Hit state is cleared before reading, so a set with no block in the records ends with no
        ' hits rather than stale ones.
        ClearAllDAHitStatus(False)
        CurrIndex = 0

        'sanity
        Try
            'Total DA Count Rec
            If NumDesignAlertSets > 0 Then
                CurrIndex = CurrIndex + 1
                Dim fileversion As Integer = OutFileRecs(CurrIndex)
                'read in the file
                CurrIndex = CurrIndex + 1
                Dim numDesignAlertsInFile As Integer = OutFileRecs(CurrIndex)
                CurrIndex = CurrIndex + 1
                Dim numRecsPerKey As Integer = OutFileRecs(CurrIndex)

                Dim key As Integer
                'Do all of the sets
                For DACount = 1 To numDesignAlertsInFile
                    CurrIndex = CurrIndex + 1
                    key = OutFileRecs(CurrIndex)
                    DAIndex = GetDAIndexFromSetID(key) 'arrayindex = keyCounter unless our DA in file was sorted and we saved out only selected DA. Then we really need a dictionary lookup.
                    ' A key that matches no set here is not handed to any set.
                    If DAIndex > 0 Then
                        DesignAlertSet(DAIndex).SetOutFileRecArray(NumRecords, OutFileRecs, numRecsPerKey, CurrIndex)
                    End If
                Next
            End If

            If CurrIndex <> NumRecords Then

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Splits every set holding several parameters into one-parameter sets. Parameters 2 onward
    ''' each get a new all-AND set of the same object type, named after the original plus " -" and
    ''' Str(i). Str gives a leading space, so the second parameter of "Flow" becomes "Flow - 2".
    ''' ConvertedAlertIDs maps each original DASetID to the list of new IDs.
    ''' </summary>
    Friend Sub ConvertOldAlertsToOneParam()
        Dim da As DesignAlertGroup
        ConvertedAlertIDs = New Dictionary(Of Integer, List(Of Integer))

        ' For Each keeps enumerating the array it started with. CreateNewDASet's ReDim Preserve
        ' puts a new array in its place, so the sets created here are not revisited, and the
        ' Nothing check skips slot 0.
        For Each da In DesignAlertMgr.DesignAlertSet
            If da IsNot Nothing Then
                'check # of alerts
                If da.NumDesignAlertParams > 1 Then
                    'each DA should have atleast one extra parameter
                    Dim NewSetParam As DesignAlert
                    ' Dictionary.Add throws on a repeated key, so this step relies on each DASetID
                    ' being unique.
                    ConvertedAlertIDs.Add(da.DASetID, New List(Of Integer))
                    For i As Integer = 2 To da.NumDesignAlertParams
                        Dim setIndex As Integer = DesignAlertMgr.CreateNewDASet(da.DASetName & " -" & Str(i), da.DASetObjType, DesignAlertGroup.actiontypeEnum.actiontypeAll_AND)
                        ConvertedAlertIDs(da.DASetID).Add(DesignAlertMgr.DesignAlertSet(setIndex).DASetID)
                        NewSetParam = da.DesignAlertParam(i)
                        DesignAlertMgr.DesignAlertSet(setIndex).AddDAParameter(NewSetParam.Parameter, NewSetParam.MinMax, NewSetParam.Value, NewSetParam.Units)
                    Next
                    'finally we also want to delete all but the first param of the primary alert
                    '  to do so we remove all but the first and then add the one parameter
                    Dim firstParam As DesignAlert = da.DesignAlertParam(1)
                    ' firstParam is read before the clear, so its values are still at hand to
                    ' re-add it as the set's only parameter.
                    da.ClearAllDAParameters()
                    da.AddDAParameter(firstParam.Parameter, firstParam.MinMax, firstParam.Value, firstParam.Units)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares position by position: the counts must be equal and each pair at the same index must
    ''' be equivalent by DesignAlertGroup.IsEquivalentTo. The same sets in a different order
    ''' therefore compare unequal, and two empty managers compare equal.
    ''' </summary>
    Friend Function IsEquivalentTo(ByVal OtherDAMgr As DesignAlertMgr_Cls) As Boolean
        If OtherDAMgr.NumDesignAlertSets = 0 And NumDesignAlertSets = 0 Then Return True
        If OtherDAMgr.NumDesignAlertSets <> NumDesignAlertSets Then Return False
        For i As Integer = 1 To NumDesignAlertSets
            If Not DesignAlertSet(i).IsEquivalentTo(OtherDAMgr.DesignAlertSet(i)) Then Return False

        Next
        Return True

    End Function
End Class
