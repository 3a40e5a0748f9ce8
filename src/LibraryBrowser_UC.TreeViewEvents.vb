Imports System.Text
Imports System.Collections.Generic
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Linq
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Partial Public Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

    '----- variables associated with right-click menu commands

    ''' <summary>
    ''' Loads the info for a single insulation object
    ''' </summary>
    ''' <param name="Node"></param>
    Private Sub LoadInsulationInfo(ByVal Node As TreeNode)
        Dim InsData As New Insulation
        Dim Msg As String

        Dim NData As NodeData = Node.Tag
        InsData.ParseData(NData.DataString, 1)
        If Err.Number Then
            LSB_LibraryInfo.Items.Add("Error reading content data.")
        Else
            With InsData
                Dim TempText As String = FluidIndVarText(0, True, 0) & " (" & .TemperatureUnits & ")"
                Dim TVar As String = "T"


                '---- List info for definition
                LSB_LibraryInfo.Items.Add("Max Temperature= " & ToSTR(.MaxTemp) & " (" & .TemperatureUnits & ")")
                LSB_LibraryInfo.Items.Add("Min Temperature= " & ToSTR(.MinTemp) & " (" & .TemperatureUnits & ")")
                ' Indexes 0 to 2 cover the three insulation physical properties. Each one is
                ' listed only if it is a polynomial or is used.
                For Index As Integer = 0 To 2
                    If .PhysicalPropertyIsPolynomial(Index) Then
                        LSB_LibraryInfo.Items.Add("================================")
                        LSB_LibraryInfo.Items.Add(GetInsulationPropertyText(Index, False) & ":")
                        With InsData
                            Select Case .CurveFitType(Index)
                                Case GlobalDeclarations.cfTypeEnum.cfPolynomial
                                    If .NumCurveFitConsts(Index) = 0 Then
                                        LSB_LibraryInfo.Items.Add("Not defined")
                                    Else
                                        LSB_LibraryInfo.Items.Add("Polynomial")
                                        LSB_LibraryInfo.Items.Add(GetInsulationPropertyText(Index, True) & " (" & .PropertyUnits(Index) & ")" & " vs. " & TempText)
                                        LSB_LibraryInfo.Items.Add( _
                                            GetInsulationPropertyText(Index, True) & _
                                            "(" & TVar & _
                                            ") = a + b" & TVar & " + c" & TVar & "^2 + d" & TVar & "^3 + e" & TVar & "^4")
                                        For N As Integer = 0 To .NumCurveFitConsts(Index) - 1
                                            ' Coefficients are lettered from ASCII 97: N = 0 gives
                                            ' "a" and N = 4 gives "e", matching the a to e terms
                                            ' of the fourth-order formula above.
                                            LSB_LibraryInfo.Items.Add(Convert.ToChar(97 + N) & "= " & vbTab & ToSTR(.CurveFitConstant(Index, N)))
                                        Next
                                    End If
                                Case GlobalDeclarations.cfTypeEnum.cfPoints
                                    If .RawDataSet.NumDataPoints = 0 Then
                                        LSB_LibraryInfo.Items.Add("Not defined")
                                    Else
                                        ' The interpolated column picks which column of the raw
                                        ' data set holds this property's Y values.
                                        Dim PropCol As Integer = .InterpolatedColumn(Index)

                                        LSB_LibraryInfo.Items.Add("X-Y Interpolated Data") 'interpolated data
                                        LSB_LibraryInfo.Items.Add(GetInsulationPropertyText(Index, True) & " (" & .PropertyUnits(Index) & ")" & " vs. " & TempText)

                                        LSB_LibraryInfo.Items.Add("Num" & vbTab & "X Data" & vbTab & "Y Data")
                                        Msg = .RawDataSet.DataList(PropCol, True, GlobalDeclarations.sepTypeEnum.sepTypeTab, True, False, False)
                                        AddStringArrayToListBox_NotAFT(LSB_LibraryInfo, Msg, True, False)
                                    End If
                            End Select
                        End With 'selecting curvefit type
                    ElseIf .PhysicalPropertyIsUsed(Index) Then
                        LSB_LibraryInfo.Items.Add("================================")
                        LSB_LibraryInfo.Items.Add(GetInsulationPropertyText(Index, False) & ":")
                        If Index <> 0 Then
                        Else
                            LSB_LibraryInfo.Items.Add(GetInsulationPropertyText(Index, True) & " = " & ToSTR(.CurveFitConstant(Index, 0)) & " (" & .PropertyUnits(Index) & ")")
                        End If
                    Else    'property not used
                        'nothing to add
                    End If
                Next 'physical property
            End With 'InsluationData object
        End If

    End Sub

    ''' <summary>
    ''' Loads the info for a single junction
    ''' </summary>
    ''' <param name="Node"></param>
    Private Sub LoadJunctionInfo(ByVal Node As TreeNode)
        Dim NData As NodeData = CType(Node.Tag, NodeData)

        ' A JctType of zero or less adds no junction text.
        If NData.JctType > 0 Then LSB_LibraryInfo.Items.Add(ComponentData.JunctionTypeText(NData.JctType))
    End Sub

    Private Sub TVW_LibrariesConnected_BeforeExpand(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TVW_LibrariesConnected.BeforeExpand
        '------ this event is where the 'expando' boxes are created on the fly to allow the library to be large and not take so long to load
        If e.Node.Parent Is Nothing Then    ' a library node
            '------ no action needed

        ElseIf e.Node.Parent.Parent Is Nothing Then    ' a content branch of a library
            ' Content branches load their entries here each time they expand, not when the library
            ' is added. The library's file, source and name come from the parent node's tag.
            Dim LibData As NodeData = CType(e.Node.Parent.Tag, NodeData)
            Dim NData As NodeData = CType(e.Node.Tag, NodeData)

            AddContentBranchToTree(LibData.FileSource, NData.ContentType, e.Node.Parent.Name, LibData.LibrarySource, e.Node.Checked)

        End If

    End Sub

    Private Sub TVW_LibrariesConnected_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TVW_LibrariesConnected.KeyDown
        ' Ctrl and Shift are kept mutually exclusive. Any other key clears both, so Ctrl-click and
        ' Shift-click need the modifier to be the last key pressed.
        If e.KeyCode = Keys.ControlKey Then
            CtrlDown = True
            ShiftDown = False
        ElseIf e.KeyCode = Keys.ShiftKey Then
            CtrlDown = False
            ShiftDown = True
        Else
            CtrlDown = False
            ShiftDown = False
        End If
    End Sub

    Private Sub TVW_LibrariesConnected_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TVW_LibrariesConnected.KeyUp
        CtrlDown = False
        ShiftDown = False
    End Sub

    Private Sub TVW_LibrariesConnected_MouseLeave(sender As Object, e As System.EventArgs) Handles TVW_LibrariesConnected.MouseLeave
        ' Clearing the flags here keeps a Ctrl or Shift state from carrying over into a later
        ' click after the pointer has left the tree.
        CtrlDown = False
        ShiftDown = False
    End Sub

    Private Sub TVW_LibrariesConnected_NodeMouseClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_LibrariesConnected.NodeMouseClick

        If e.Node Is Nothing Then Exit Sub
        TVW_LibrariesConnected.SelectedNode = e.Node

        SetMenuCommandEnableStates(e.Node)
        SetInformationText(e.Node)


        If e.Button = Windows.Forms.MouseButtons.Right Then
            '------ Checks if a new branch is being selected for a Right Click. If it is, the selected nodes list is cleared
            If e.Node.Parent Is Nothing Then
                SelectedNodes.Clear()
            ElseIf e.Node.Parent.Parent Is Nothing Then
                SelectedNodes.Clear()
            Else
                If SelectedNodes.Count > 0 Then
                    ' Right-clicking an entry under the branch that is already selected keeps the
                    ' selection unchanged, so the menu acts on the whole group. An entry under
                    ' another branch starts a new selection.
                    If e.Node.Parent IsNot SelectedNodes(0).Parent Then
                        SelectedNodes.Clear()
                        SelectedNodes.Add(e.Node)
                    End If
                Else
                    SelectedNodes.Add(e.Node)
                End If
            End If

            '------ Resets the colors of all content nodes
            For Each libraryNode As TreeNode In Me.TVW_LibrariesConnected.Nodes
                ' Colors persist on the nodes, so every entry is reset before the current
                ' selection is painted. Only the third level is reset, because only entries are
                ' ever highlighted.
                For Each pipeCodeNode As TreeNode In libraryNode.Nodes
                    For Each DataNode As TreeNode In pipeCodeNode.Nodes
                        DataNode.BackColor = System.Drawing.Color.White
                        DataNode.ForeColor = System.Drawing.Color.Black
                    Next
                Next
            Next

            '------ Highlights all selected nodes to be used with moving and copying
            For Each rNode In SelectedNodes
                ' Right-click marks the selection with the highlight color. Left-click uses the
                ' Info color, so the two states can be told apart.
                rNode.BackColor = System.Drawing.SystemColors.Highlight
                rNode.ForeColor = System.Drawing.Color.White
            Next

            ' e.Location is relative to the tree, so it is converted to screen coordinates for the
            ' menu.
            mActions.Show(TVW_LibrariesConnected.PointToScreen(e.Location))

        Else ' Left Click

            Dim BranchNode As TreeNode

            PreviousSelectedNode = e.Node

            ' This If statements check to see if there is a parent node and which node has it 

            If e.Node.Parent Is Nothing Then
                '------ This is a library node

                SelectedNodes.Clear()

                ' The clickable x range moves right by 20 pixels per tree level: 20 to 35 here, 40
                ' to 55 on content branches and 60 to 75 on entries. A click outside the range
                ' selects the node without toggling its check state.
                If e.Node.ImageIndex <> 3 AndAlso e.X >= 20 And e.X <= 35 Then
                    '---- added So that a branch can't be checked if a child branch is being checked/unchecked
                    '      Makes it so Libraries node checkbox is clicked and changes entire tree

                    e.Node.Checked = Not e.Node.Checked

                    '---- propagate new check state through the tree
                    For Each pipeCodeNode As TreeNode In e.Node.Nodes
                        pipeCodeNode.Checked = e.Node.Checked
                        ' Only under the "Cost" branch does a library click reach the third level.
                        ' For every other branch the entries keep their own check state.
                        If pipeCodeNode.Name = "Cost" Then
                            'We can't check the children of the cost node otherwise they are automatically saved, we just want the header checked at the end of CheckAllLibraryChildren
                            For Each pipeMatNode As TreeNode In pipeCodeNode.Nodes
                                pipeMatNode.Checked = e.Node.Checked
                            Next
                        End If
                    Next

                    If e.Node.Checked Then CheckForDuplicateContent(e.Node)
                End If
                ' BranchNode always ends up as the library node: e.Node here, e.Node.Parent for a
                ' branch, and e.Node.Parent.Parent for an entry. SetBranchCheckBoxState is always
                ' given a library.
                BranchNode = e.Node


            ElseIf e.Node.Parent.Parent Is Nothing Then   ' a content branch of a library

                SelectedNodes.Clear()

                If e.X >= 40 And e.X <= 55 Then

                    ' The "Others" branch never toggles its own check state. When its ContentType
                    ' is None, its children still follow its current state.
                    If e.Node.Name <> "Others" Then e.Node.Checked = Not e.Node.Checked

                    Dim NData As NodeData = CType(e.Node.Tag, NodeData)
                    ' Only a branch whose ContentType is None pushes its check state down to its
                    ' entries.
                    If NData.ContentType = ContentType.None Then 'all items
                        For Each pipeCodeNode As TreeNode In e.Node.Nodes
                            pipeCodeNode.Checked = e.Node.Checked
                        Next
                    End If

                    If e.Node.Checked Then CheckForDuplicateContent(e.Node)

                End If
                BranchNode = e.Node.Parent

            Else

                'the CTRL key allows you to multi check
                If CtrlDown Then
                    '-----this code checks that a different library isn't being chosen
                    If SelectedNodes.Count > 0 Then
                        ' A multi-selection never spans two parents. Moving and copying work on
                        ' SelectedNodes as a group from one branch.
                        If e.Node.Parent IsNot SelectedNodes(0).Parent Then
                            SelectedNodes.Clear()
                        End If
                    End If
                    If SelectedNodes.Contains(e.Node) Then
                        SelectedNodes.Remove(e.Node)
                    Else
                        SelectedNodes.Add(e.Node)
                    End If
                ElseIf ShiftDown Then
                    If SelectedNodes.Count > 0 Then
                        '------ This if is used to make sure different libraries are not selected 
                        If e.Node.Parent IsNot SelectedNodes(0).Parent Then
                            SelectedNodes.Clear()
                        End If
                        If SelectedNodes.Count > 1 Then
                            Dim reverse As Boolean = False
                            '------ This block of code is so that when using the up arrow to select multiple materials the program only selects the top most node and the bottom most node selected
                            For Each child As TreeNode In e.Node.Parent.Nodes
                                If child Is SelectedNodes(0) Then
                                    reverse = True
                                ElseIf child Is e.Node Then
                                    Exit For
                                End If
                            Next
                            Dim SelectedNode As TreeNode
                            If reverse Then
                                SelectedNode = SelectedNodes(0)
                            Else
                                SelectedNode = SelectedNodes(SelectedNodes.Count - 1)
                            End If
                            SelectedNodes.Clear()
                            SelectedNodes.Add(SelectedNode)
                        End If
                    End If
                    ' The new selection is filled in tree order from the first to the second of
                    ' NewList. For example, with children A to E and B selected, a Shift-click on
                    ' D gives B, C, D. If the clicked node is the anchor itself, only that node is
                    ' selected.
                    If SelectedNodes.Count > 0 Then
                        Dim StartHere As Boolean = False
                        Dim NewList = New List(Of TreeNode)
                        '------- This block of code adds the nodes that are already selected for selecting multiple rows of materials and not having the skip the rows between the last 2 selected ones
                        For Each child As TreeNode In e.Node.Parent.Nodes
                            If SelectedNodes.Contains(child) Then
                                NewList.Add(child)
                            ElseIf child Is e.Node Then
                                NewList.Add(e.Node)
                            End If
                        Next
                        SelectedNodes.Clear()
                        For Each child As TreeNode In e.Node.Parent.Nodes
                            If NewList(0) Is child Then
                                StartHere = True
                                SelectedNodes.Add(child)
                                ' NewList has one entry when the clicked node was already the only
                                ' selected node, so the range is just that node.
                                If NewList.Count = 1 Then Exit For
                            ElseIf NewList.Count > 1 AndAlso NewList(1) Is child Then
                                SelectedNodes.Add(child)
                                Exit For
                            ElseIf StartHere Then
                                SelectedNodes.Add(child)
                            End If
                        Next
                    Else
                        SelectedNodes.Add(e.Node)
                    End If
                Else
                    SelectedNodes.Clear()
                    SelectedNodes.Add(e.Node)
                End If

                'Check boxes next to each individual material
                Dim NData As NodeData = CType(e.Node.Tag, NodeData)
                ' Only entries whose ContentType is None have a checkbox that can be toggled.
                If NData.ContentType = ContentType.None Then 'all items

                    If e.X >= 60 And e.X <= 75 Then
                        e.Node.Checked = Not e.Node.Checked

                        If e.Node.Checked Then CheckForDuplicateContent(e.Node)
                    End If

                End If

                BranchNode = e.Node.Parent.Parent

            End If

            'resets the colors of all content nodes
            For Each libraryNode As TreeNode In Me.TVW_LibrariesConnected.Nodes
                For Each pipeCodeNode As TreeNode In libraryNode.Nodes
                    For Each DataNode As TreeNode In pipeCodeNode.Nodes
                        DataNode.BackColor = System.Drawing.Color.White
                        DataNode.ForeColor = System.Drawing.Color.Black
                    Next
                Next
            Next

            'highlights all selected nodes to be used with moving and copying
            For Each rNode In SelectedNodes
                rNode.BackColor = System.Drawing.SystemColors.Info
            Next

            Call SetInformationText(e.Node)
            Call SetBranchCheckBoxState(BranchNode, True)

        End If
    End Sub

    Private Sub BTN_CreateLibrary_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CreateNewLibrary.Click

        '--- Get the name of the Library
        Dim GF As New General_Textbox_Form
        Dim Res As DialogResult = DisplaySaveFileDialog("Create New Library", "Library (*.dat)|*.dat", ".dat", "*.dat", Me, Nothing, True)

        If Res = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        If Err.Number Then
            Dim ErrMsg As New StringBuilder
            ErrMsg.AppendLine("The following error occurred while creating library:")
            ErrMsg.AppendLine()
            ErrMsg.Append(" "c, 6)
            ErrMsg.AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(ErrMsg.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If

        '---- Displays the library description from
        With GF
            .Text = "Library Description"
            .LBL_Header.Text = "Description:"
            .ShowDialog(Me)
        End With

        ' The wait cursor is set only after both dialogs have closed, so it is not shown while the
        ' user types.
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If GF.DialogResult = DialogResult.OK Then

            ' A library is created only when the description dialog returns OK with a non-empty
            ' description. Otherwise nothing is added.
            If Not String.IsNullOrEmpty(GF.TXT_Name.Text) Then
                Dim FilePath As String = FORMMDI.CMDialogSave.FileName
                Dim Description As String = Clean_String(GF.TXT_Name.Text, Nothing).Trim

                '---- get a file number
                Dim iFile As Integer = FreeFile()


                '---- Create the file and add the description. If the file already exists, the description won't be added.
                If Not FileExists(FilePath) Then
                    ' An existing file is left untouched and its first line is not replaced. The
                    ' library is still registered and shown under the new description.
                    FileOpen(iFile, FilePath, OpenMode.Output)
                    PrintLine(iFile, Description)
                    FileClose(iFile)
                End If

                '---- add the library to the list of available libraries and standard libraries
                Dim LibInfo As New EngineeringLibraryInfo()
                With LibInfo
                    .Description = Description
                    .Filename = FilePath
                    .IsPipeMatType = False
                    .SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
                End With
                InsertEngineeringLibrary(LibInfo)
                AddLibraryToTree(Description, FilePath, DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser, True)


                '---- add the library to the view
                TVW_LibrariesConnected.Nodes(Description).Checked = True
                For Each pipeMatNode As TreeNode In TVW_LibrariesConnected.Nodes(Description).Nodes
                    pipeMatNode.Checked = True
                Next
                SetBranchCheckBoxState(TVW_LibrariesConnected.Nodes(Description), True)
                TVW_LibrariesConnected.Nodes(Description).Expand()  'so the user gets feedback it was created
                TVW_LibrariesConnected.Nodes(Description).EnsureVisible()
            End If
        End If

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mActions_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mActions.ItemClicked
        ' Every command acts on ActionNode. While it is Nothing, menu clicks do nothing.
        If ActionNode Is Nothing Then Exit Sub

        Select Case e.ClickedItem.Name
            Case mMoveContent.Name
                MoveContent(False)
            Case mCopyContent.Name
                MoveContent(True)
            Case mRemoveLibrary.Name
                RemoveLibrary()
            Case mDeleteContent.Name
                DeleteContent()
            Case mEditContent.Name
                EditContent()
            Case mConnectAllPipeMaterials.Name
                ConnectDisconnectAllPipeMaterialLibraries(True)
            Case mDisconnectAllPipeMaterials.Name
                ConnectDisconnectAllPipeMaterialLibraries(False)
        End Select


    End Sub

End Class
