Option Strict Off
Option Explicit On

Partial Class DBManage_Component_Form
	Inherits System.Windows.Forms.Form
	
	Private LoadFlag As Boolean

	Private Function CurrentDBIndex() As Integer
		'Returns index of current database
		CurrentDBIndex = CMB_DataBase.SelectedItem.Value
	End Function
	
	Private Sub LoadJunctionTree()
		'Loads the junction tree view onto the left hand side of the form.
		
		Dim JunctionTypeKey As String
		Dim CustomJctKey As String
		Dim DBIndex As Integer
		Dim PTNode As System.Windows.Forms.TreeNode
		Dim i As Integer
		Dim JcType As Integer
		Dim JctTypeName As String
		
		' Counts custom junctions per type for the selected library. Only slots 1 to 29 are used,
		' one per junction type number.
		Dim SaveJctCount(29) As Integer
		' In EXE_Mode a failing statement is skipped and the method carries on.
		If EXE_Mode Then On Error Resume Next
		
		' Find the source index of the selected database
		DBIndex = CurrentDBIndex
		' A zero index means no library is selected. The tree is left as it was.
		If DBIndex = 0 Then
			Exit Sub
		End If
		
		With TVW_JunctionTypes
			
			' Clear the Junction tree view
			.Nodes.Clear()
			
			' First populate the Standard Junctions into the TreeView Control
			For i = 1 To 29
                If IsJctTypeValidForApp(i) Then
                    JctTypeName = JunctionTypeText(i)
                    ' Type header keys start with "X". The handlers treat any key whose first
                    ' character is "X" as a header and any other key as a custom junction.
                    JunctionTypeKey = "X" & JctTypeName
                    PTNode = AddNodeToTreeView(TVW_JunctionTypes, "", JunctionTypeKey, JctTypeName, -1, Nothing)
                End If
			Next i
			
			' Now add custom Junctions
			For i = 1 To NumCustomJcts
				Dim new_node As New System.Windows.Forms.TreeNode
				If DBIndex = CustomJctObj(i).DBSourceNum Then
					' Custom junction keys are "J#" followed by the CustomJctObj index, so index 7
					' gives "J#7". The handlers read the index back from this key.
					CustomJctKey = "J#" & ToSTR(i)
                    JcType = CInteger(CustomJctObj(i).JctType)
					' This parent key must match the header key built in the first loop, or the
					' node will not nest under its type.
					JctTypeName = "X" & JunctionTypeText(JcType)
                    SaveJctCount(JcType) = SaveJctCount(JcType) + 1
                    new_node = AddNodeToTreeView(TVW_JunctionTypes, JctTypeName, CustomJctKey, CustomJctObj(i).CustomName, -1, Nothing)
				End If
			Next i
			
			' Now remove all the unused Junction types from the tree view control
			For i = 1 To 29
                ' This uses the same IsJctTypeValidForApp test as the first loop, so every header
                ' looked up here exists.
                If IsJctTypeValidForApp(i) Then
                    JctTypeName = JunctionTypeText(i)
                    JunctionTypeKey = "X" & JctTypeName
                    ' Headers with no junctions in this library are removed. Others get a count,
                    ' so three junctions of a type add " (3)" to its header.
                    If SaveJctCount(i) = 0 Then
                        .Nodes.Remove(.Nodes.Item(JunctionTypeKey))
                    Else
                        .Nodes.Item(JunctionTypeKey).Text = .Nodes.Item(JunctionTypeKey).Text & " (" & ToSTR(SaveJctCount(i)) & ")"
                    End If
                End If
			Next i
			' After the pruning, any node left is a header with at least one custom child, so the
			' buttons have something to act on.
			If .Nodes.Count = 0 Then
				BTN_EditData.Enabled = False
				BTN_ChangeName.Enabled = False
				BTN_DeleteSelected.Enabled = False
			Else
				BTN_EditData.Enabled = True
				BTN_ChangeName.Enabled = True
				BTN_DeleteSelected.Enabled = True
			End If
		End With
	End Sub
	
	Private Sub BTN_ChangeName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeName.Click
		'Changes names of custom Junctions
		' Adapted from Change Name button in Manage Custom Cost Components form.
		If EXE_Mode Then On Error Resume Next
		
		Dim Key As String
		Dim CustomJctIndex As Integer
		Dim JctType As Integer
		Dim DBIndex As Integer
		Dim NewForm As General_Textbox_Form
		Dim UpdateCodeErr As Integer
		Dim Str As String
		
		If TVW_JunctionTypes.SelectedNode Is Nothing Then
			Str = "First select a junction to rename."
			ShowMessage(Str, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			Exit Sub
		End If
		
		With TVW_JunctionTypes
			
			Key = .SelectedNode.Name
			' Must exit if it is a standard treeview node.
			If Key.Substring(0, 1) = "X" Then
				Exit Sub
			End If
			
			CustomJctIndex = CInteger(RightX(Key, 2))
			JctType = CustomJctObj(CustomJctIndex).JctType
		End With
		
		NewForm = New General_Textbox_Form
		NewForm.Text = "Custom " & JunctionTypeText(JctType) & " Name"
		NewForm.LBL_Header.Text = JunctionTypeText(JctType) & " Name:"
		
		NewForm.TXT_Name.Text = TVW_JunctionTypes.SelectedNode.Text
		
		NewForm.ShowDialog(Me)
		' The wait cursor is set only after the dialog closes and is reset at the end.
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If NewForm.DialogResult = Windows.Forms.DialogResult.OK Then
			' Blank or whitespace names are ignored. The node text still holds the old name when
			' it is passed to ChngCstmCompName, and only then is it overwritten.
			If Not String.IsNullOrWhiteSpace(NewForm.TXT_Name.Text) Then
				' Find the source index of the selected database
				DBIndex = CurrentDBIndex
				
				' Update the Custom Component database table
				ChngCstmCompName(DBIndex, TVW_JunctionTypes.SelectedNode.Text, NewForm.TXT_Name.Text, JctType, UpdateCodeErr)

				' Update the treeview control and the CustomJctObj object
				TVW_JunctionTypes.SelectedNode.Text = NewForm.TXT_Name.Text
				
			End If
		End If
		Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) 
		'Closes form
		Me.Close()
	End Sub
	
	Private Sub BTN_CollapseTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree.Click
		If EXE_Mode Then On Error Resume Next
		'Collapses Selected Node
		ExpandEntireTree(False, Me.TVW_JunctionTypes)

	End Sub
	
	Private Sub BTN_DeleteSelected_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteSelected.Click
		'Deletes selected custom junction from the library
		' Adapted from Delete Selected button in Manage Custom Cost Components form.
		If EXE_Mode Then On Error Resume Next
		
		Dim Key As String
		Dim CustomJctIndex As Integer
		Dim JctType As Integer
		Dim DBIndex As Integer
		Dim UpdateCodeErr As Integer
		Dim Str As String
		Dim Result As System.Windows.Forms.DialogResult

        Dim SpecificJct As Boolean
		
		If TVW_JunctionTypes.SelectedNode Is Nothing Then
			Str = "First select a junction to delete."
			ShowMessage(Str, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			Exit Sub
		End If

        With TVW_JunctionTypes

            Key = .SelectedNode.Name
            ' Must exit if it is not a custom node.
            If Key.Substring(0, 1) = "X" Then
                Exit Sub
            End If

            CustomJctIndex = CInteger(RightX(Key, 2))
            JctType = CustomJctObj(CustomJctIndex).JctType
        End With

        Dim Msg As New System.Text.StringBuilder
        Msg.AppendLine("Do you want to permanently delete the following junction from the library?")
        Msg.AppendLine()
        Msg.AppendLine(TVW_JunctionTypes.SelectedNode.Text)

        ' Button2 (No) is the default, so pressing Enter does not delete.
        Result = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.Yes Then

            ' Find the source index of the selected database
            DBIndex = CurrentDBIndex

            ' Delete the custom component and remove it from the CustomJctObj object
            SpecificJct = True
            ' The tree is rebuilt afterwards, so the header counts and keys reflect the shortened
            ' list.
            DelCstmCompData(DBIndex, TVW_JunctionTypes.SelectedNode.Text, JctType, UpdateCodeErr, SpecificJct)

            ' Update the Junction Tree View control
            LoadJunctionTree()

        End If
		

	End Sub
	
	Private Sub BTN_EditData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditData.Click
		'modified this so that the hydraulic updated values are updated on a custom junction

		Dim Key As String
		Dim CustomJctIndex As Integer
		Dim CustomName As String
		Dim JctType As Integer
		Dim UpdateCodeErr As Integer
        Dim Response As Boolean
        Dim JunctionsFound As Integer
        Dim JunctionList(MaxJctIndex) As Integer
        If EXE_Mode Then On Error Resume Next
		Dim DBIndex As Integer
        Dim Result As System.Windows.Forms.DialogResult
		Dim Str As String
        Dim i As Integer
		
        With TVW_JunctionTypes
            If .SelectedNode Is Nothing Then
                Exit Sub
            End If

            Key = .SelectedNode.Name

            ' Must exit if it is a standard treeview node.
            If Key.Substring(0, 1) = "X" Then
                Exit Sub
            End If

            CustomJctIndex = CInteger(RightX(Key, 2))
            JctType = CustomJctObj(CustomJctIndex).JctType
        End With

        ' Destroy the Junction object so that it is completely reinitialized
		DestroyJctObject(0, False, UpdateCodeErr, True)
		' Slot 0 of JctObj holds the junction being edited. It is recreated with the selected type
		' so the spec form starts from that type's defaults.
		CreateJctObject("", 0, JctType, False, UpdateCodeErr)
		
        ' Lets load the default values in the specs...
        FORMWorkspace.WorkspaceJctIndex = 0
        Response = False
        ' The form sets Response to True when the user cancels.
        Call ShowJctSpecForm(1, Response, specwinUsageEnum.specwinUsageCustomJctEdit, CustomJctIndex)
        If Response = True Then
            ' They hit cancel
            DestroyJctObject(0, False, UpdateCodeErr, True)
            Exit Sub
        Else
            If Not JctObj(0).IsJctDefined(True, False) Then
                Str = "The junction cannot be updated because it is lacking required data."
                ShowMessage(Str, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                DestroyJctObject(0, False, UpdateCodeErr, True)
                Exit Sub
            End If

            ' If the user edited the data 
            If JctObj(0).CustomName = "None" Then
                Str = "The junction data has been changed. Would you like to update the library file?"
                Result = ShowMessage(Str, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                If Result = System.Windows.Forms.DialogResult.No Then
                    DestroyJctObject(0, False, UpdateCodeErr, True)
                    Exit Sub
                Else
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                    ' update the custom comp database with the new hydraulic properties
                    UpdateCodeErr = 0
                    DBIndex = CurrentDBIndex

                    CustomName = CustomJctObj(CustomJctIndex).CustomName
                    ' The old record is deleted and the edited one added under the same name. The
                    ' add runs only if the delete reported no error.
                    Call DelCstmCompData(DBIndex, CustomName, JctObj(0).JctType, UpdateCodeErr, False)
                    If UpdateCodeErr = 0 Then
                        Call AddCustomCompData(DBIndex, 0, CustomName, CustomJctIndex, UpdateCodeErr)
                    End If

                    'Get a list of all the custom junctions of this type and name and update them...
                    JunctionsFound = 0
                    ' This first pass stops at the first matching junction. It only finds out
                    ' whether any exist before asking the user.
                    For i = 1 To MaxJctIndex
                        With JctObj(i)
                            ' Junctions match on both type and custom name, taken from the library
                            ' entry before it was replaced.
                            If .JctType = JctObj(0).JctType And .CustomName = CustomName Then
                                JunctionsFound = JunctionsFound + 1
                                JunctionList(JunctionsFound) = i
                                Exit For
                            End If
                        End With
                    Next i

                    ' ask them if they want to update the junctions on the workspace
                    If JunctionsFound > 0 Then
                        Cursor.Current = System.Windows.Forms.Cursors.Default

                        Str = "Do you want to update the junctions in the current scenario with the new data?"
                        Result = ShowMessage(Str, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                        If Result = System.Windows.Forms.DialogResult.Yes Then
                            ' The remaining matches are collected only after a Yes, starting one
                            ' past the first match. JunctionList is filled from slot 1, and
                            ' JunctionsFound ends as the total count.
                            For i = JunctionList(JunctionsFound) + 1 To MaxJctIndex
                                With JctObj(i)
                                    If .JctType = JctObj(0).JctType And .CustomName = CustomName Then
                                        JunctionsFound = JunctionsFound + 1
                                        JunctionList(JunctionsFound) = i
                                    End If
                                End With
                            Next i

                            If UserCancelCheck(False, False) Then Exit Sub

                            Call UpdateCustomJcts(CustomJctIndex, JunctionsFound, JunctionList, False, True)

                            Call ClearOutputWindows(False, True, False, False, False)
                        End If
                    End If
                End If
            End If
        End If

		Cursor.Current = System.Windows.Forms.Cursors.Default
		
    End Sub

    Private Sub BTN_ExpandNode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode.Click
		'Expands Selected Node
		If EXE_Mode Then On Error Resume Next

		ExpandTreeView(True, Me.TVW_JunctionTypes)

	End Sub
	
	Private Sub BTN_ExpandTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree.Click
		'Expands entire tree view.
		If EXE_Mode Then On Error Resume Next
        ExpandEntireTree(True, Me.TVW_JunctionTypes)

	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) 
		HelpLinks(HelpEnum.Editing_the_Component_Database).OpenHelpFile()
	End Sub
	
	Private Sub CMB_DataBase_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DataBase.SelectedIndexChanged
		'Loads the particular database and shows its file name.
		
		Dim DBIndex As Integer
		
		' Load the custom component list from the databases
		Call LoadJunctionTree()
		
		DBIndex = CurrentDBIndex
		' The tooltip repeats the path because the fixed-width label can cut off a long file name.
		LBL_JctFilename.Text = DatabaseObj(DBIndex).FileName
		ToolTip1.SetToolTip(LBL_JctFilename, DatabaseObj(DBIndex).FileName)
		
	End Sub
	
	Private Sub EditComponentForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' KeyData shifted down 16 bits gives the modifier flags: Shift 1, Control 2, Alt 4.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
			'Zoom Test Braces
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 
			eventArgs.SuppressKeyPress = True
        End If
	End Sub
	
	Private Sub EditComponentForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'Sets up the tree view control
		Call SetFonts(Me)
		LoadFlag = False
		
		Call AddOrRemoveControlBox(Me, True)
		LoadFlag = True
		
		' Load the CMP_DataBase combo box with the user databases
		LoadUserEngDBCombo(CMB_DataBase, 2, True)
		LoadFlag = False
		' The tree and the filename label are loaded by the CMB_DataBase selection handler, not
		' here.
		CMB_DataBase.SelectedItem = CMB_DataBase.RENVEVIAList(0)
		' Load the Junction tree view control
		Cursor.Current = System.Windows.Forms.Cursors.Default
		
    End Sub
	
	Private Sub TVW_JunctionTypes_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_JunctionTypes.AfterSelect
		'Displays picture based on the node selected.
		
		Dim Key As String
		Dim CustomJctIndex As Integer
		Dim JctType As Integer
        With TVW_JunctionTypes

            If .SelectedNode Is Nothing Then
                Exit Sub
            End If

            Key = .SelectedNode.Name

            If Key.Substring(0, 1) = "X" Then
                ' Dropping the "X" leaves the type name, which is turned back into a type number.
                Key = RightX(Key, 1)
                JctType = GetJctTypeFromName(Key)
            Else
                CustomJctIndex = CInteger(RightX(Key, 2))
                ' The junction type number is used as the index into the toolbox image list.
                JctType = CustomJctObj(CustomJctIndex).JctType
            End If
        End With
		' Set the image 
		IMG_Junction.Image = FORMWorkspace.IMG_Toolbox(JctType).Image

	End Sub
	
	Private Sub TVW_JunctionTypes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TVW_JunctionTypes.DoubleClick
		'Click edit button when component has been double clicked

        If TVW_JunctionTypes.SelectedNode Is Nothing Then
            Exit Sub
        End If

		' Exit if it is the root node
		If TVW_JunctionTypes.SelectedNode.Parent Is Nothing Then
			Exit Sub
        End If
        Call BTN_EditData_Click(Nothing, Nothing)
    End Sub
	
	Private Sub TVW_JunctionTypes_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_JunctionTypes.NodeMouseClick
		'Enables or disables expand and collapse buttons
		'Uses treenode instead
        With e.Node
            ' Set the state of the expand and collapse buttons
            If .Nodes.Count = 0 Then
                BTN_ExpandTree.Enabled = True
                BTN_ExpandNode.Enabled = False
                BTN_CollapseTree.Enabled = True
            Else
                BTN_ExpandTree.Enabled = True
                BTN_ExpandNode.Enabled = True
                BTN_CollapseTree.Enabled = True
            End If
        End With
    End Sub
	
	Friend Sub EditJunction(ByVal LibrarySourceDesc As String, ByVal JunctionName As String)
		'Finds junction and highlights it
		CMB_DataBase.RENVEVIAListSetSelectedItem(LibrarySourceDesc, True)
        ' Selecting the library rebuilds the tree before it is searched.
        Dim Node As System.Windows.Forms.TreeNode

		For	Each Node In TVW_JunctionTypes.Nodes
            ' Custom junctions sit one level below the type headers. The first node whose text
            ' matches is selected and edited.
            For	Each Grandchild As System.Windows.Forms.TreeNode In Node.Nodes
                If Grandchild.Text = JunctionName Then
                    TVW_JunctionTypes.SelectedNode = Grandchild
                    BTN_EditData_Click(Nothing, Nothing)
                    Exit Sub
                End If
            Next Grandchild
            
        Next Node

    End Sub

    Private Sub LBL_JctFilename_MouseClick(sender As Object, e As MouseEventArgs) Handles LBL_JctFilename.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' The menu is shown by hand on right-click because it is not attached to the label as
            ' its ContextMenuStrip.
            RightClickMenu.Show(Windows.Forms.Cursor.Position)
        End If

    End Sub

    Private Sub M_CopyFilePath_Click(sender As Object, e As EventArgs) Handles M_CopyFilePath.Click
        ' This copies the label text, which is the library file name set when a library is
        ' selected.
        My.Computer.Clipboard.SetText(LBL_JctFilename.Text)
    End Sub
End Class
