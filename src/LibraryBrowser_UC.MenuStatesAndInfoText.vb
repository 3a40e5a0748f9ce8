' Builds and describes the library tree in the library browser control and sets its context menu.
' AddContentBranchToTree rebuilds one content-type branch from LibraryContents, and
' AddCostLibraryToTree hangs cost libraries under their linked engineering library. Each node
' carries a NodeData tag, and a ContentType of -1 marks cost nodes. SetMenuCommandEnableStates and
' SetInformationText read those tags to choose which menu commands show and what the info list box
' lists. GetNodeNameFromContentString turns raw content strings into display text for both the
' tree and the list box.
Imports System.Windows.Forms
Imports Arrow
Imports System.Drawing
Imports System.Xml.Serialization
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports DevExpress.Utils.Extensions
Imports DevExpress.Data.Helpers
Imports Arrow.GlobalDeclarations

Partial Public Class LibraryBrowser_UC
    Inherits UserControl

    ''' <summary>
    ''' Clears and refills the "&lt;type&gt;s" header under the library node keyed by Description,
    ''' using the strings stored in LibraryContents(FileName)(ContentType). Every new child is
    ''' checked when Connected is True. Both the library node and its header must already exist, or
    ''' the Nodes(...) lookups return Nothing and the loops fail.
    ''' </summary>
    Private Sub AddContentBranchToTree(ByVal FileName As String, ByVal ContentType As ContentType, ByVal Description As String, ByVal LibSource As DatabaseObject.dbsourcetypeEnum, ByVal Connected As Boolean)
        ' A ContentType of -1 marks cost content, which has no per-type header, so there is no
        ' branch to rebuild.
        If ContentType = -1 Then Exit Sub

        ' Node names are copied to a list before removal, because removing nodes inside a For Each
        ' over the same Nodes collection would change the collection while it is being enumerated.
        Dim NodeNames As New List(Of String)
        For Each Node As TreeNode In TVW_LibrariesConnected.Nodes(Description).Nodes(GetContentTypeText(ContentType) & "s").Nodes
            NodeNames.Add(Node.Name)
        Next
        For Each NodeName As String In NodeNames
            TVW_LibrariesConnected.Nodes(Description).Nodes(GetContentTypeText(ContentType) & "s").Nodes(NodeName).Remove()
        Next

        If ContentType <> ContentType.Other Then
            ' Each content string becomes one child node: its key identifies it for later lookups
            ' by Nodes(key), and its text is the display name from GetNodeNameFromContentString.
            For Each ContentString As String In LibraryContents(FileName)(ContentType)
                Dim NodeKey As String = ContentString
                Dim NodeText As String = GetNodeNameFromContentString(ContentType, ContentString)
                Dim ContentNodeData As NodeData
                If ContentType = ContentType.Junction Then
                    ' Junction strings have the form "TypeName|Data". The part before the first
                    ' "|" gives the junction type, with "Elbow" read as "Bend" so both spellings
                    ' map to the same type. The node key becomes the whole second segment, while
                    ' the display text is only its first comma field.
                    Dim JctType As GlobalDeclarations.JunctionTypeEnum = ComponentData.GetJctTypeFromName(ContentString.Split("|"c)(0).Replace("Elbow", "Bend"))
                    NodeKey = ContentString.Split("|"c)(1)
                    ContentNodeData = New NodeData(NodeType.Content, ContentType, FileName, LibraryIsAlwaysConnected(Description), LibSource, ContentString, JctType)
                Else
                    ' Non-junction content has no junction type, so -1 is stored in that slot of
                    ' NodeData.
                    ContentNodeData = New NodeData(NodeType.Content, ContentType, FileName, LibraryIsAlwaysConnected(Description), LibSource, ContentString, -1)
                End If
                ' Nodes.Add returns the new node, so its check state is set at once. The Tag is
                ' set by a second lookup on the same key.
                TVW_LibrariesConnected.Nodes(Description).Nodes(GetContentTypeText(ContentType) & "s").Nodes.Add(NodeKey, NodeText).Checked = Connected
                TVW_LibrariesConnected.Nodes(Description).Nodes(GetContentTypeText(ContentType) & "s").Nodes(NodeKey).Tag = ContentNodeData
            Next
        Else
            For Each ContentString As String In LibraryContents(FileName)(ContentType)
                ' "Other" entries are keyed and shown by the first "|" segment with its square
                ' brackets trimmed. For example, "[Notes]|a|b" becomes the node "Notes", and the
                ' remaining segments are listed later by SetInformationText.
                Dim OtherName As String = ContentString.Split("|"c)(0).Trim("[]".ToCharArray())
                TVW_LibrariesConnected.Nodes(Description).Nodes(GetContentTypeText(ContentType) & "s").Nodes.Add(OtherName, OtherName).Checked = Connected
                Dim OtherNodeData As New NodeData(NodeType.Content, ContentType, FileName, LibraryIsAlwaysConnected(Description), LibSource, ContentString, -1)
                TVW_LibrariesConnected.Nodes(Description).Nodes(GetContentTypeText(ContentType) & "s").Nodes(OtherName).Tag = OtherNodeData
            Next
        End If

        ' Runs only after all children are added, and passes the whole library branch rather than
        ' the single header.
        SetBranchCheckBoxState(TVW_LibrariesConnected.Nodes(Description), True)
    End Sub

#Region "Cost Library Class"

    ''' <summary>
    ''' Adds a cost library under the "Cost" header of the engineering library named by
    ''' EngineeringLibraryLinkDescription. If that library node is not in the tree, nothing is
    ''' added.
    ''' </summary>
    Private Sub AddCostLibraryToTree(ByVal CostLibrary As LibraryBrowser_UC.CostLibraryInfo)
        With TVW_LibrariesConnected
            If .Nodes.ContainsKey(CostLibrary.EngineeringLibraryLinkDescription) Then
                ' The "Cost" header is created once per library. Its NodeData has ContentType -1
                ' and NodeType ContentHeader, which is how SetMenuCommandEnableStates and
                ' SetInformationText recognise it.
                If Not .Nodes.Item(CostLibrary.EngineeringLibraryLinkDescription).Nodes.ContainsKey("Cost") Then
                    .Nodes.Item(CostLibrary.EngineeringLibraryLinkDescription).Nodes.Add("Cost", "Cost")
                    Dim CostNodeData As New NodeData(NodeType.ContentHeader, -1, "", False, DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser, "", -1)
                    .Nodes.Item(CostLibrary.EngineeringLibraryLinkDescription).Nodes.Item("Cost").Tag = CostNodeData
                End If
                ' A cost library whose Description is already a key under "Cost" is skipped, so
                ' repeated calls do not add duplicates.
                If Not .Nodes.Item(CostLibrary.EngineeringLibraryLinkDescription).Nodes.Item("Cost").Nodes.ContainsKey(CostLibrary.Description) Then

                    .Nodes.Item(CostLibrary.EngineeringLibraryLinkDescription).Nodes.Item("Cost").Nodes.Add(CostLibrary.Description, CostLibrary.Description)
                    ' Cost content nodes keep ContentType -1 but record the cost library's own
                    ' file name and source type. SetInformationText matches that file name against
                    ' CostLibraries to list the contents.
                    Dim CostNodeData As New NodeData(NodeType.Content, -1, CostLibrary.Filename, False, CostLibrary.SourceType, "", -1)
                    .Nodes.Item(CostLibrary.EngineeringLibraryLinkDescription).Nodes.Item("Cost").Nodes.Item(CostLibrary.Description).Tag = CostNodeData
                    ' The check box mirrors ConnectedLibraries by description. An unconnected cost
                    ' library is left unchecked.
                    If ConnectedLibraries.ContainsKey(CostLibrary.Description) Then
                        .Nodes.Item(CostLibrary.EngineeringLibraryLinkDescription).Nodes.Item("Cost").Nodes.Item(CostLibrary.Description).Checked = True
                    End If
                End If
            End If
        End With

    End Sub


#End Region

    ''' <summary>
    ''' Returns the tree and list text for one content string. Types not handled here, including
    ''' Other, get Nothing, and callers that handle Other trim its name themselves.
    ''' </summary>
    Private Function GetNodeNameFromContentString(ByVal ContentType As ContentType, ByVal DataString As String) As String
        Dim NodeName As String = Nothing
        Select Case ContentType
            Case ContentType.Fluid
                NodeName = DataString.Split(","c)(0)
            Case ContentType.Junction
                ' Example: "Bend|Long Radius,3,..." yields "Long Radius".
                NodeName = DataString.Split("|"c)(1).Split(","c)(0)
            Case ContentType.Fitting
                Dim FittingItem As New FittingLossItem
                ' Fittings are parsed by FittingLossItem, and its display name is used instead of
                ' a raw field.
                FittingItem.ParseData(DataString, 0)
                NodeName = FittingItem.GetDisplayName(1, True)
            Case ContentType.Insulation
                NodeName = DataString.Split(","c)(0)
            Case ContentType.Solid
                NodeName = DataString.Split(","c)(0)
            Case ContentType.PipeMaterial
                ' Field 0 is not shown. With an empty size field (index 2), only the material name
                ' in field 1 is returned. Otherwise the string needs at least eight fields:
                ' material, size, type, then diameter and wall thickness, each followed by a unit
                ' code that GetCustomDisplayUnit(10, ...) converts to a unit label.
                Dim Fields() As String = DataString.Split(","c)
                NodeName = Fields(1) & If(Not String.IsNullOrEmpty(Fields(2)), "," & Fields(2) & "," & Fields(3) & "," & Fields(4) & " " & Units_Mod.GetCustomDisplayUnit(10, Fields(5)) & "," & Fields(6) & " " & Units_Mod.GetCustomDisplayUnit(10, Fields(7)), "")
        End Select
        Return NodeName
    End Function

#Region "Context Menu Items"


    ''' <summary>
    ''' Shapes the mActions context menu for the right-clicked node and stores that node in
    ''' ActionNode for the command handlers. Each command starts visible and enabled, and the checks
    ''' below only hide or disable. A restriction set by one check is never undone by a later one.
    ''' </summary>
    Private Sub SetMenuCommandEnableStates(ByVal Node As TreeNode)
        If Node Is Nothing Then Exit Sub
        Dim Data As NodeData

        For Each MenuItem As ToolStripItem In mActions.Items
            MenuItem.Visible = True
            MenuItem.Enabled = True
        Next
        ' The separator and the connect/disconnect-all pipe material commands are always hidden by
        ' this method.
        mSep.Visible = False
        mConnectAllPipeMaterials.Enabled = False
        mConnectAllPipeMaterials.Visible = False
        mDisconnectAllPipeMaterials.Enabled = False
        mDisconnectAllPipeMaterials.Visible = False
        ' The "..." suffix is stripped first and re-added only where a dialog follows. Without
        ' this, repeated right-clicks would keep appending it.
        mEditContent.Text = mEditContent.Text.Replace("...", "")

        Data = CType(Node.Tag, NodeData)

        If Data.NodeType = NodeType.Library Or Data.NodeType = NodeType.ContentHeader Then
            mEditContent.Enabled = False
            mEditContent.Visible = False
        End If

        ' For content and headers, a real content type hides Remove Library, while cost nodes
        ' (ContentType -1) keep Remove Library but hide Delete Content.
        If Data.NodeType = NodeType.ContentHeader Or Data.NodeType = NodeType.Content Then
            If Data.ContentType <> -1 Then
                mRemoveLibrary.Enabled = False
                mRemoveLibrary.Visible = False
            Else
                mDeleteContent.Enabled = False
                mDeleteContent.Visible = False
            End If
            If Data.ContentType = ContentType.Other Or Data.ContentType = ContentType.PipeMaterial Then
                mEditContent.Enabled = False
                mEditContent.Visible = False
            End If
            ' Cost nodes cannot be copied or moved. Editing them is offered only when
            ' FORMMDI.costcalcMode is 1 or higher, and in that case the edit text gains "...".
            If Data.ContentType = -1 Then
                mCopyContent.Enabled = False
                mMoveContent.Enabled = False
                mCopyContent.Visible = False
                If GlobalDeclarations.FORMMDI.costcalcMode < 1 Then
                    mEditContent.Enabled = False
                    mEditContent.Visible = False
                End If
                mMoveContent.Visible = False
                mEditContent.Text &= "..."
            End If
        End If

        ' The library source sets further limits. Internal libraries hide edit, move, delete and
        ' remove. Local user libraries hide only remove. AFTPipeMat libraries hide edit, move and
        ' delete but keep remove.
        If Data.LibrarySource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal Then
            mEditContent.Enabled = False
            mMoveContent.Enabled = False
            mDeleteContent.Enabled = False
            mRemoveLibrary.Enabled = False
            mEditContent.Visible = False
            mMoveContent.Visible = False
            mDeleteContent.Visible = False
            mRemoveLibrary.Visible = False
        ElseIf Data.LibrarySource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Then
            mRemoveLibrary.Enabled = False
            mRemoveLibrary.Visible = False
        ElseIf Data.LibrarySource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
            mEditContent.Enabled = False
            mMoveContent.Enabled = False
            mDeleteContent.Enabled = False
            mEditContent.Visible = False
            mMoveContent.Visible = False
            mDeleteContent.Visible = False
        End If

        ' An empty library keeps these commands visible but disabled. A multi-selection of content
        ' disables Edit, since editing acts on one item.
        If Data.NodeType = NodeType.Library And Node.Nodes.Count <= 0 Then
            mCopyContent.Enabled = False
            mMoveContent.Enabled = False
            mDeleteContent.Enabled = False
        ElseIf Data.NodeType = NodeType.Content And SelectedNodes.Count > 1 Then
            mEditContent.Enabled = False
        End If

        ' Fluid, insulation and solid content get "..." on the edit text. Cost nodes get it from
        ' the earlier branch, and the two cases never overlap.
        If Data.NodeType = NodeType.Content And (Data.ContentType = ContentType.Fluid Or Data.ContentType = ContentType.Insulation Or Data.ContentType = ContentType.Solid) Then
            mEditContent.Text &= "..."
        End If

        ActionNode = Node
    End Sub

#End Region

    ''' <summary>
    ''' Fills LSB_LibraryInfo for the selected node, with a different layout for library,
    ''' content-header and content nodes. The call is skipped while LoadFlag is set.
    ''' </summary>
    Private Sub SetInformationText(ByVal Node As TreeNode)
        If LoadFlag Then Exit Sub

        If GetNodeType(Node) = NodeType.Library Then
            LBL_SelectedInfoHeader.Text = "Selected Library Information"
            LSB_LibraryInfo.Items.Clear()
            LSB_LibraryInfo.Items.Add(Node.Text)
            Dim LibraryData As NodeData = CType(Node.Tag, NodeData)
            LSB_LibraryInfo.Items.Add("Location: " & LibraryData.FileSource)
            ' Each count reads LibraryContents for the library's file, so the dictionary must hold
            ' an entry for every content type listed here.
            LSB_LibraryInfo.Items.Add("Number of Junctions = " & LibraryContents(LibraryData.FileSource)(ContentType.Junction).Count)
            LSB_LibraryInfo.Items.Add("Number of Fittings = " & LibraryContents(LibraryData.FileSource)(ContentType.Fitting).Count)
            LSB_LibraryInfo.Items.Add("Number of Fluids = " & LibraryContents(LibraryData.FileSource)(ContentType.Fluid).Count)
            LSB_LibraryInfo.Items.Add("Number of Insulations = " & LibraryContents(LibraryData.FileSource)(ContentType.Insulation).Count)
            LSB_LibraryInfo.Items.Add("Number of Pipe Materials = " & LibraryContents(LibraryData.FileSource)(ContentType.PipeMaterial).Count)
            ' Solids are counted only when SSLEnabled is set, matching when solids are offered.
            If GlobalDeclarations.SSLEnabled Then LSB_LibraryInfo.Items.Add("Number of Solids = " & LibraryContents(LibraryData.FileSource)(ContentType.Solid).Count)
            LSB_LibraryInfo.Items.Add("Number of Others = " & LibraryContents(LibraryData.FileSource)(ContentType.Other).Count)
            ' Nodes("Cost") returns Nothing when AddCostLibraryToTree never ran for this library,
            ' so no cost line is shown.
            If Node.Nodes("Cost") IsNot Nothing Then LSB_LibraryInfo.Items.Add("Number of Cost Libraries = " & Node.Nodes("Cost").Nodes.Count)

        ElseIf GetNodeType(Node) = NodeType.ContentHeader Then
            LBL_SelectedInfoHeader.Text = "Selected Content Type Information"
            LSB_LibraryInfo.Items.Clear()
            Dim HeaderData As NodeData = CType(Node.Tag, NodeData)
            ' For the cost header, the parent node's Name is the library description used as the
            ' link key in AddCostLibraryToTree. Only cost libraries linked to it are listed.
            If HeaderData.ContentType = -1 Then
                LSB_LibraryInfo.Items.Add("Number of Cost Libraries = " & Node.Nodes.Count)
                For Each CostLibrary As CostLibraryInfo In CostLibraries
                    If CostLibrary.EngineeringLibraryLinkDescription = Node.Parent.Name Then LSB_LibraryInfo.Items.Add(CostLibrary.Description)
                Next
            Else
                LSB_LibraryInfo.Items.Add("Number of " & GetContentTypeText(HeaderData.ContentType) & "s = " & LibraryContents(HeaderData.FileSource)(HeaderData.ContentType).Count)
                If HeaderData.ContentType = ContentType.Other Then
                    For Each ContentString As String In LibraryContents(HeaderData.FileSource)(HeaderData.ContentType)
                        LSB_LibraryInfo.Items.Add(ContentString.Split("|"c)(0).Trim("[]".ToCharArray()))
                    Next
                Else
                    For Each ContentString As String In LibraryContents(HeaderData.FileSource)(HeaderData.ContentType)
                        LSB_LibraryInfo.Items.Add(GetNodeNameFromContentString(HeaderData.ContentType, ContentString))
                    Next
                End If
            End If

        Else
            LBL_SelectedInfoHeader.Text = "Selected Content Information"
            LSB_LibraryInfo.Items.Clear()
            ' With several nodes selected, only their keys are listed, and the clicked node's data
            ' is ignored.
            If SelectedNodes.Count > 1 Then
                LSB_LibraryInfo.Items.Add("Selected Content:")
                For Each SelectedNode As TreeNode In SelectedNodes
                    LSB_LibraryInfo.Items.Add(SelectedNode.Name)
                Next
            Else
                With LSB_LibraryInfo.Items
                    Dim ContentData As NodeData = CType(Node.Tag, NodeData)
                    LSB_LibraryInfo.Items.Add("Location: " & ContentData.FileSource)
                    .Add("Content Type: " & If(ContentData.ContentType = -1, "Cost", GetContentType(Node).ToString()))
                    .Add("")
                    Select Case ContentData.ContentType
                        Case -1
                            For Each CostLibrary As CostLibraryInfo In CostLibraries
                                ' A cost content node sits two levels below its library, so
                                ' Node.Parent.Parent.Name is the link key. Both that key and the
                                ' file name must match before a cost library's lines are shown.
                                If CostLibrary.EngineeringLibraryLinkDescription = Node.Parent.Parent.Name And ContentData.FileSource = CostLibrary.Filename Then
                                    For Each ContentLine As String In CostLibrary.Contents
                                        LSB_LibraryInfo.Items.Add(ContentLine)
                                    Next
                                End If
                            Next
                        Case ContentType.Junction
                            LoadJunctionInfo(Node)
                        Case ContentType.Fitting
                            Dim FittingItem As New FittingLossItem
                            FittingItem.ParseData(ContentData.DataString, 0)
                            ' The fitting display name is split at commas and shown one part per
                            ' line.
                            For Each NamePart As String In FittingItem.GetDisplayName(1, True).Split(","c)
                                .Add(NamePart.Trim())
                            Next
                        Case ContentType.Fluid
                            LoadFluidInfo(Node)
                        Case ContentType.Insulation
                            LoadInsulationInfo(Node)
                        Case ContentType.PipeMaterial
                            ' Material-wide properties, friction models and insulation models come
                            ' from the first node under the same header (Parent.Nodes(0)), not
                            ' from the selected node. The selected node's own fields then give its
                            ' size row.
                            Dim PipeMat As New PipeMaterial
                            Dim MaterialData As NodeData = CType(Node.Parent.Nodes(0).Tag, NodeData)
                            PipeMat.ParsePhysicalProperties(MaterialData.DataString, 0)
                            PipeMat.DisplayMaterialInfoInListBox(LSB_LibraryInfo)
                            PipeMat.AddFrictionModels(MaterialData.DataString, 0)
                            PipeMat.AddInsulationModels(MaterialData.DataString, 0)
                            LSB_LibraryInfo.Items.Add("")
                            Dim Fields() As String = ContentData.DataString.Split(","c)
                            LSB_LibraryInfo.Items.Add("Material = " & Fields(1))
                            ' When the size field is empty, the string describes the material
                            ' alone. In that case size, type, diameter and wall thickness all show
                            ' "N/A", and the later fields are not read.
                            LSB_LibraryInfo.Items.Add("Size = " & If(Fields(2) = "", "N/A", Fields(2)))
                            LSB_LibraryInfo.Items.Add("Type = " & If(Fields(2) = "", "N/A", Fields(3)))
                            LSB_LibraryInfo.Items.Add("Diameter = " & If(Fields(2) = "", "N/A", Fields(4) & " " & Units_Mod.GetCustomDisplayUnit(10, Fields(5))))
                            LSB_LibraryInfo.Items.Add("Wall Thickness = " & If(Fields(2) = "", "N/A", Fields(6) & " " & Units_Mod.GetCustomDisplayUnit(10, Fields(7))))
                            If PipeMat.NumFrictionDataSets(-1, -1) > 0 Then
                                LSB_LibraryInfo.Items.Add("")
                                LSB_LibraryInfo.Items.Add("Friction Data Sets:")
                            End If
                            ' Data sets are indexed from 1, and both the header line and the rows
                            ' are skipped when the count is 0.
                            For FrictionIndex As Integer = 1 To PipeMat.NumFrictionDataSets(-1, -1)
                                LSB_LibraryInfo.Items.Add(PipeMat.FrictionDescription(FrictionIndex) & ", " & Pipe_Mod.GetRoughText(PipeMat.FrictionModel(FrictionIndex)) & ", " & PipeMat.FrictionValue(FrictionIndex) & " " & Units_Mod.GetCustomDisplayUnit(0, PipeMat.FrictionValueUnits(FrictionIndex)))
                            Next
                            If PipeMat.NumInsulationDataSets(-1, -1) > 0 Then
                                LSB_LibraryInfo.Items.Add("")
                                LSB_LibraryInfo.Items.Add("Insulation Data Sets:")
                            End If
                            For InsulationIndex As Integer = 1 To PipeMat.NumInsulationDataSets(-1, -1)
                                LSB_LibraryInfo.Items.Add(PipeMat.InsulationDescription(InsulationIndex) & ", " & PipeMat.InsulationThickness(InsulationIndex) & " " & Units_Mod.GetCustomDisplayUnit(10, PipeMat.InsulationThicknessUnits(InsulationIndex)))
                            Next
                        Case ContentType.Other
                            Dim OtherLines() As String = ContentData.DataString.Split("|"c)
                            ' Segment 0 holds the bracketed name shown in the tree, so listing
                            ' starts at index 1. Each remaining "|" segment becomes one line.
                            For LineIndex As Integer = 1 To OtherLines.Length - 1
                                LSB_LibraryInfo.Items.Add(OtherLines(LineIndex))
                            Next
                    End Select
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses the node's stored fluid string into a Fluid object and lets that object write its
    ''' details into LSB_LibraryInfo. If ErrorCode is non-zero, the cursor is reset and an error
    ''' line is shown instead.
    ''' </summary>
    Private Sub LoadFluidInfo(ByVal Node As TreeNode)
        Dim ErrorCode As Integer
        Dim FluidData As New Fluid
        Dim Data As NodeData = CType(Node.Tag, NodeData)
        FluidData.ParseData(Data.DataString, False, False)
        If ErrorCode <> 0 Then
            Cursor.Current = Cursors.Default
            LSB_LibraryInfo.Items.Add("Error reading fluid data.")
        Else
            FluidData.DisplayInfoInListBox(LSB_LibraryInfo)
        End If
    End Sub

End Class
