Option Strict Off
Option Explicit On
Imports CodeBase.FittingLossItem

''' <summary>
''' Editor for the fittings and losses library. WorkingLossIndex holds the current state: -1 while a
''' new item is being entered, 0 when no item is selected, and otherwise the library index of the
''' selected item. BTN_Accept.Enabled being True means an add or an edit is in progress.
''' </summary>
Friend Class DBEdit_FittingLoss_Form
	Inherits System.Windows.Forms.Form
	
    'Loading info variable
    Dim LoadFlag As Boolean

    'Working loss index
    Dim WorkingLossIndex As Integer
	
	Private Sub ClearInfoArea()
        'Description:   Clears the fields in the information area and disables the appropriate
        '               controls
        'Parameters:

        Dim ControlState As Boolean
        ' LoadFlag stays True while the combos are rebound, so their SelectedIndexChanged handlers
        ' do not refill dependent combos or clear text in the middle of a load.
        LoadFlag = True

        'Source combo
        CMB_Source.BindStart()
        CMB_Source.BindEnd()

        'Fitting Category combo
        CMB_Category.BindStart()
        CMB_Category.BindEnd()

        'Fitting Type combo
        CMB_Type.BindStart()
        CMB_Type.BindEnd()

        'Fitting Sub Type combo
        CMB_SubType.BindStart()
        CMB_SubType.BindEnd()

        'Fitting Geometry Combo
        CMB_Geometry.BindStart()
        CMB_Geometry.BindEnd()

        'Geometry Text
        TXT_GeometryValue.Text = ""

        'Loss model combo
        CMB_LossModel.BindStart()
        CMB_LossModel.BindEnd()

        'Loss value text box
        TXT_LossValue.Text = ""

        'Reference/Notes text box
        TXT_Reference.Text = ""

        'Data Base Combo
        CMB_DataBase.BindStart()
        CMB_DataBase.BindEnd()

        'FileName label
        LBL_FileName.Text = ""

        'Label hdr and info text
        ShowInfoLables(False)

		' LoadFlag must be cleared before this method returns, or the category, type and geometry
		' handlers would stop responding.
		LoadFlag = False

		EnableControlsInContainer(Me, FRM_ItemInfo, False, ControlState, True)

	End Sub
	
	''' <summary>
	''' Returns the position among the top-level nodes whose tag holds the given loss index. Child
	''' nodes are not searched. When nothing matches, the function's default value of 0 is returned.
	''' </summary>
	Private Function GetNodeIndexForLossIndex(ByRef LossIndex As Integer) As Integer
        'Description:   Returns the node index for a given loss
        'Parameters:    LossIndex = Index to find

        'On error check skipped
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer


        'Find the node index using the loss index stored in the tag

        With TVW_AddLosses.Nodes
            For I = 0 To .Count - 1
                If GetAddLossIndex(CStr(.Item(I).Tag)) = LossIndex Then
                    GetNodeIndexForLossIndex = I
                    Exit For
                End If
            Next I
        End With
		
	End Function
	
	''' <summary>
	''' With DisplayDataOnly True, each combo holds only the item's own value and everything is
	''' disabled. With False, the combos are filled with the choices allowed for editing. LossIndex
	''' -1 means a new item, and a value greater than 0 means an existing library index.
	''' </summary>
	Private Sub LoadInfoArea(ByRef LossIndex As Integer, ByRef DisplayDataOnly As Boolean)
		'Description:   Loads the information area with the necessary controls for when an article is selected
		'Parameters:    LossIndex = Index to display
		'               DisplayDataOnly - when TRUE, the controls will not be populated and the data will just be displayed

        'On error check is skipped
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim iCategory As Integer
        Dim LossCategory As addlossCatEnum
        Dim iType As Integer
        Dim DataBaseIndex As Integer
        Dim Changed As Boolean
        Dim LossItem As FittingLossItem


        ' This suppresses the combo handlers while the controls are refilled. It is reset at the
        ' end of the method.
        LoadFlag = True

        If DisplayDataOnly = True Then

            'Get the added loss object
            LossItem = ComponentData.AddLossMgr.AddLossItem(LossIndex)

            'Data Base Combo
            If LossItem.DBSourceNum = 1 Then
                CMB_DataBase.BindStart()
                CMB_DataBase.RENVEVIAListAdd(ComponentData.DatabaseObj(LossItem.DBSourceNum).Description, 1)
                CMB_DataBase.BindEnd()
                LBL_FileName.Text = ComponentData.DatabaseObj(LossItem.DBSourceNum).FileName

            ElseIf LossItem.DBSourceNum > 1 Then
                LoadUserEngDBCombo(CMB_DataBase, 0, True)
                CMB_DataBase.RENVEVIAListSetSelectedItem(LossItem.DBSourceNum, True)
                LBL_FileName.Text = ComponentData.DatabaseObj(LossItem.DBSourceNum).FileName

            Else
                'User Data Base
                CMB_DataBase.BindStart()
                CMB_DataBase.BindEnd()
                LBL_FileName.Text = ""
            End If
            CMB_DataBase.Enabled = False

            'Source
            CMB_Source.BindStart()
            CMB_Source.RENVEVIAListAdd(ComponentData.AddLossMgr.GetSourceTextFromNumber(LossItem.Source), -1)
            CMB_Source.BindEnd()
            CMB_Source.SelectedItem = CMB_Source.RENVEVIAList(0)
            EnableComboBox(CMB_Source, False, False)

            'Loss Category
            CMB_Category.BindStart()
            CMB_Category.RENVEVIAListAdd(ComponentData.AddLossMgr.GetAddLossCatText(LossItem.Category, 0), LossItem.Category)
            CMB_Category.BindEnd()
            CMB_Category.SelectedItem = CMB_Category.RENVEVIAList(0)
            EnableComboBox(CMB_Category, False, False)

            'Type
            CMB_Type.BindStart()
            CMB_Type.RENVEVIAListAdd(LossItem.AddLossType, -1)
            CMB_Type.BindEnd()
            CMB_Type.SelectedItem = CMB_Type.RENVEVIAList(0)
            EnableComboBox(CMB_Type, False, False)

            'Sub Type
            If LossItem.AddLossSubType = "" = False Then
                CMB_SubType.BindStart()
                CMB_SubType.RENVEVIAListAdd(LossItem.AddLossSubType, -1)
                CMB_SubType.BindEnd()
                CMB_SubType.SelectedItem = CMB_SubType.RENVEVIAList(0)
            Else
                CMB_SubType.BindStart()
                CMB_SubType.BindEnd()
            End If
            EnableComboBox(CMB_SubType, False, False)

            'Geometry
            CMB_Geometry.BindStart()
            CMB_Geometry.RENVEVIAListAdd(ComponentData.AddLossMgr.GetGeometryTextFromNumber(LossItem.AddLossGeometry), LossItem.AddLossGeometry)
            CMB_Geometry.BindEnd()
            CMB_Geometry.SelectedItem = CMB_Geometry.RENVEVIAList(0)
            EnableComboBox(CMB_Geometry, False, False)

            If LossItem.AddLossGeometry = addlossGeometryEnum.addlossGeometryNone = True Then
                EnableTextBox(TXT_GeometryValue, False, False, True)
            Else
                TXT_GeometryValue.Text = ToSTR(LossItem.AddLossGeometryValue)
                EnableTextBox(TXT_GeometryValue, False, False, False)
            End If


            ' Flanges are always stored as K constant with a value of 0. Accept and Import force
            ' the same values, so the loss model controls are hidden here.
            If LossItem.Category = addlossCatEnum.addlossCatFlange = True Then
                'Flanges can only be K =0
                CMB_LossModel.BindStart()
                CMB_LossModel.RENVEVIAListAdd(ComponentData.AddLossMgr.GetLossModelTextFromNumber(lossModelEnum.lossModelKConstant), -1)
                CMB_LossModel.BindEnd()
                CMB_LossModel.SelectedItem = CMB_LossModel.RENVEVIAList(0)
                TXT_LossValue.Text = "0"

                'Flanges don't have a loss model or loss value
                LBL_LossModel.Visible = False
                CMB_LossModel.Visible = False
                LBL_LossValue.Visible = False
                TXT_LossValue.Visible = False
            Else
                'Loss Model
                CMB_LossModel.BindStart()
                CMB_LossModel.RENVEVIAListAdd(ComponentData.AddLossMgr.GetLossModelTextFromNumber(LossItem.LossModelType), -1)
                CMB_LossModel.BindEnd()
                CMB_LossModel.SelectedItem = CMB_LossModel.RENVEVIAList(0)
                EnableComboBox(CMB_LossModel, False, False)

                'Select the loss model type, based on loss type
                Select Case LossItem.LossModelType
                    'Non-Editable
                    Case lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelKConstant
                        TXT_LossValue.Text = ToSTR(LossItem.LossValue)
                        EnableTextBox(TXT_LossValue, False, False, False)
                    Case lossModelEnum.lossModelCraneSmthBend, lossModelEnum.lossModelKvsD, lossModelEnum.lossModelKvsDdivfT
                        EnableTextBox(TXT_LossValue, False, False, True)
                    Case lossModelEnum.lossModelKVariable, lossModelEnum.lossModelPolynomial
                        'Clear Any Data
                        EnableTextBox(TXT_LossValue, False, False, True)
                End Select
            End If

            'Reference/Notes
            TXT_Reference.Text = LossItem.Reference
            EnableTextBox(TXT_Reference, False, False, False)

            'Dereference the LossItem
            LossItem = Nothing
        Else
            '*********************** EDIT OR NEW ITEM *****************************
            'Loscat is a new item if LossIndex in negative 1

            'DATABASE
            'Load the list of DataBases
            LoadUserEngDBCombo(CMB_DataBase, 0, True)

            ' An existing item keeps its database, so the combo is locked. A new item may be saved
            ' to any database in the list.
            If LossIndex > 0 Then
                DataBaseIndex = ComponentData.AddLossMgr.AddLossItem(LossIndex).DBSourceNum
                CMB_DataBase.Enabled = False
            Else
                'Default is user database
                DataBaseIndex = 2
                CMB_DataBase.Enabled = True
            End If
            CMB_DataBase.RENVEVIAListSetSelectedItem(DataBaseIndex, True)
            LBL_FileName.Text = ComponentData.DatabaseObj(DataBaseIndex).FileName

            'Source
            CMB_Source.BindStart()
            If LossIndex > 0 Then
                CMB_Source.RENVEVIAListAdd(ComponentData.AddLossMgr.GetSourceTextFromNumber(ComponentData.AddLossMgr.AddLossItem(LossIndex).Source), -1)
            Else
                CMB_Source.RENVEVIAListAdd(ComponentData.AddLossMgr.GetSourceTextFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser), -1)
            End If
            CMB_Source.BindEnd()
            CMB_Source.SelectedItem = CMB_Source.RENVEVIAList(0)
            EnableComboBox(CMB_Source, False, False)

            'Loss Category
            CMB_Category.BindStart()
            If LossIndex > 0 Then
                CMB_Category.RENVEVIAListAdd(ComponentData.AddLossMgr.GetAddLossCatText(ComponentData.AddLossMgr.AddLossItem(LossIndex).Category, 0), ComponentData.AddLossMgr.AddLossItem(LossIndex).Category)
                EnableComboBox(CMB_Category, False, False)
            Else
                'Create the new and enable the values
                For LossCategory = addlossCatEnum.addlossCatElbow To addlossCatEnum.addlossCatFlange
                    CMB_Category.RENVEVIAListAdd(ComponentData.AddLossMgr.GetAddLossCatText(LossCategory, 0), LossCategory)
                Next LossCategory
                EnableComboBox(CMB_Category, True, False)
            End If
            CMB_Category.BindEnd()
            ' For a new item the first category, Elbow, is selected, and the type, sub type and
            ' geometry combos below are filled from it.
            CMB_Category.SelectedItem = CMB_Category.RENVEVIAList(0)

            'Fill the type combo but do not show it
            iCategory = CInt(CMB_Category.SelectedItem.value)
            ComponentData.AddLossMgr.AddLossCategory(iCategory).FillLossTypeCombo(CMB_Type, False)
            If LossIndex > 0 Then Changed = Change_ComboBox_ListIndex(CMB_Type, ComponentData.AddLossMgr.AddLossItem(LossIndex).AddLossType, False, False, False)

            'Enable the type combo
            EnableComboBox(CMB_Type, True, False)

            'Get the type of the current selected index from CMB_Type
            iType = CInt(CMB_Type.SelectedItem.value)
            ComponentData.AddLossMgr.AddLossCategory(iCategory).FillLossSubTypeCombo(CMB_SubType, iType, True)
            If LossIndex > 0 Then
                If Not String.IsNullOrEmpty(ComponentData.AddLossMgr.AddLossItem(LossIndex).AddLossSubType) Then
                    Changed = Change_ComboBox_ListIndex(CMB_SubType, ComponentData.AddLossMgr.AddLossItem(LossIndex).AddLossSubType, False, False, False)
                Else
                    ' An item with no sub type selects the first entry of the refilled list.
                    CMB_SubType.SelectedIndex = 0
                End If
            End If
            EnableComboBox(CMB_SubType, True, False)


            ''Fill the geometry combo but do not show it
            ComponentData.AddLossMgr.AddLossCategory(iCategory).FillGeometryComboForCategory(CMB_Geometry, False)

            'Enable the geometry combo
            EnableComboBox(CMB_Geometry, True, False)

            If LossIndex > 0 Then
                'Get the selected item
                I = CMB_Geometry.RENVEVIAListGetIndex(ComponentData.AddLossMgr.AddLossItem(LossIndex).AddLossGeometry)
                ' If the stored geometry is not offered for this category, the combo keeps its
                ' default selection.
                If I > -1 Then CMB_Geometry.SelectedIndex = I
                If ComponentData.AddLossMgr.AddLossItem(LossIndex).AddLossGeometry = addlossGeometryEnum.addlossGeometryNone = True Then
                    'Clear the Geometry Value text
                    EnableTextBox(TXT_GeometryValue, False, False, True)
                Else
                    TXT_GeometryValue.Text = ToSTR(ComponentData.AddLossMgr.AddLossItem(LossIndex).AddLossGeometryValue)
                    EnableTextBox(TXT_GeometryValue, True, False, False)
                End If
            Else
                ' A new item starts from the first geometry in the category's list.
                If CMB_Geometry.SelectedItem.value = addlossGeometryEnum.addlossGeometryNone Then
                    'Clear the Geometry Value text
                    EnableTextBox(TXT_GeometryValue, False, False, True)
                Else
                    EnableTextBox(TXT_GeometryValue, True, False, False)
                End If
            End If


            'Enable the loss model controls
            EnableComboBox(CMB_LossModel, True, False)

            'Fill it here
            With CMB_LossModel
                .BindStart()
                ' Only the two fixed-K models can be picked. The item values must equal the
                ' lossModelEnum values, because RENVEVIAListGetIndex below looks up the stored
                ' LossModelType and the Select Case compares against the enum.
                .RENVEVIAListAdd(ComponentData.AddLossMgr.GetLossModelTextFromNumber(lossModelEnum.lossModelKConstant), 1)
                .RENVEVIAListAdd(ComponentData.AddLossMgr.GetLossModelTextFromNumber(lossModelEnum.lossModelKdivfT), -3)
                .BindEnd()
                .SelectedItem = .RENVEVIAList(0)
            End With

            If LossIndex > 0 Then
                I = CMB_LossModel.RENVEVIAListGetIndex(ComponentData.AddLossMgr.AddLossItem(LossIndex).LossModelType)
                If I > -1 Then CMB_LossModel.SelectedIndex = I
            End If

            Select Case CMB_LossModel.SelectedItem.value
                Case lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelKConstant
                    If LossIndex > 0 Then
                        TXT_LossValue.Text = ToSTR(ComponentData.AddLossMgr.AddLossItem(LossIndex).LossValue)
                    Else
                        TXT_LossValue.Text = ""
                    End If
                    EnableTextBox(TXT_LossValue, True, False, False)

                Case lossModelEnum.lossModelCraneSmthBend, lossModelEnum.lossModelKvsD, lossModelEnum.lossModelKvsDdivfT
                    EnableTextBox(TXT_LossValue, False, False, True)
                Case lossModelEnum.lossModelKVariable, lossModelEnum.lossModelPolynomial
                    EnableTextBox(TXT_LossValue, False, False, True)
            End Select

            If LossIndex > 0 Then
                TXT_Reference.Text = ComponentData.AddLossMgr.AddLossItem(LossIndex).Reference
            Else
                TXT_Reference.Text = ""
            End If
            EnableTextBox(TXT_Reference, True, False, False)

        End If  'Finish load info area for edit or new item


		'Label hdr and info text visibility
		ShowInfoLables(False)

		LoadFlag = False

	End Sub
	
	''' <summary>
	''' Rebuilds the whole tree. Each category appends its own nodes in enum order from Elbow to
	''' Flange.
	''' </summary>
	Private Sub LoadLossTree()
		'Description:   Clears and loads the losses treeview
		'Parameters:    None

        Dim iCategory As Integer

		'On error check is skipped
        If EXE_Mode Then On Error Resume Next

		With TVW_AddLosses
			'Clear the node collection
			.Nodes.Clear()
			
			For iCategory = addlossCatEnum.addlossCatElbow To addlossCatEnum.addlossCatFlange
				ComponentData.AddLossMgr.AddLossCategory(iCategory).FillLossTree(TVW_AddLosses)
			Next iCategory
			
		End With

	End Sub
	
	''' <summary>
	''' Parses the library index from a node tag of the form "I" followed by digits. A null or empty
	''' tag returns -1. Callers treat any value of 0 or less as "not an item node".
	''' </summary>
	Private Function GetAddLossIndex(ByVal LossTagString As String) As Integer
		'Description:   Returns the loss index from a properly formatted string
		'Parameters:    LossTagString - formatted string to parse the loss index from

        Dim FoundPosition As Integer
        Dim TagString As String

		If String.IsNullOrEmpty(LossTagString) = True Then Return -1
		
		FoundPosition = LossTagString.IndexOf("I") + 1
		If FoundPosition = 0 Then Return -1
		
		TagString = RightX(LossTagString, FoundPosition)
		
		Return CInteger(TagString, False)

	End Function


    ''' <summary>
    ''' WorkingLossIndex -1 adds a new item; otherwise the item at WorkingLossIndex is changed. When
    ''' input fails validation, the method returns before the library or the custom database is
    ''' touched.
    ''' </summary>
    Private Sub BTN_Accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Accept.Click
        'Description:   Adds or modifies a fitting/loss
        'Parameters:    None


        'On error check is skipped
        If EXE_Mode Then On Error Resume Next


        Dim Message As String
        Dim InputError As Boolean
        Dim CategoryIndex As Integer
        Dim LossModelIndex As Integer
        Dim LossItemIndex As Integer
        Dim DataBaseIndex As Integer
        Dim CustomIndex As Integer
        Dim LossItemID As Integer
        Dim CurrentNode As TreeNode
        Dim Tag As String

        'Test to see if the edit is a new item.
        'If workingLossIndex = -1 Then this is a new item.
        If WorkingLossIndex = -1 Then
            'New item

            CategoryIndex = CInt(CMB_Category.SelectedItem.value)
            Dim NewLoss As New FittingLossItem
            'Assume that there are no input errors
            InputError = False

            With NewLoss
                'Get the ID
                .ID = ComponentData.AddLossMgr.GetNewID(CategoryIndex)
                ' An ID of zero or less means the category has no free ID (Import reports this as
                ' "Library Full"). Here the new item is dropped without a message and the form
                ' stays in edit mode.
                If .ID <= 0 Then
                    Exit Sub
                End If

                ' The target database is read from the combo now, because only a new item may
                ' choose one.
                DataBaseIndex = CMB_DataBase.RENVEVIAListSelectedValue
                .Source = FittingLossItem.addlossSourceEnum.addlossSourceUser
                .Category = CategoryIndex
                .AddLossType = CMB_Type.Text.Trim
                .AddLossSubType = CMB_SubType.Text.Trim
                .AddLossGeometry = CInt(CMB_Geometry.SelectedItem.value)
                If .AddLossGeometry = addlossGeometryEnum.addlossGeometryNone Then
                    .AddLossGeometryValue = 0
                Else
                    .AddLossGeometryValue = CSingle(TXT_GeometryValue.Text, False, False)
                End If
                If .Category = addlossCatEnum.addlossCatFlange Then
                    .LossModelType = lossModelEnum.lossModelKConstant
                    .LossValue = 0
                Else
                    .LossModelType = CInt(CMB_LossModel.SelectedItem.value)


                    Select Case .LossModelType
                        Case lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelKConstant
                            ' The negative-value check applies only to the fixed-K models. The
                            ' other models carry no loss value from this form.
                            .LossValue = CSingle(TXT_LossValue.Text, False, False)
                            If .LossValue < 0 Then
                                'Loss is less than zero problem
                                InputError = True
                                Message = "The loss cannot be less than zero. Please enter a new loss value."
                                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                TXT_LossValue.Focus()
                            End If

                        Case lossModelEnum.lossModelCraneSmthBend

                        Case lossModelEnum.lossModelKvsDdivfT

                        Case lossModelEnum.lossModelKvsD

                        Case lossModelEnum.lossModelKVariable
                        Case lossModelEnum.lossModelPolynomial

                    End Select
                End If
                .Reference = TXT_Reference.Text.Trim

            End With  'NewLoss

            'Is this a good input ?
            If InputError Then
                'Do not add the loss
                NewLoss = Nothing
                Exit Sub
            Else
                'Add the new item  - then add to the custom database
                LossItemIndex = ComponentData.AddLossMgr.ParseDatabaseLineAndAdd(NewLoss.BuildData, 1)

                'Add the item to the custom database
                AddCustomAddLoss(DataBaseIndex, LossItemIndex, CustomIndex, -1)

                'Dereference the New loss item
                NewLoss = Nothing
            End If
        Else
            'Edit

            CategoryIndex = CInt(CMB_Category.SelectedItem.value)
            'Assume that there are no input errors
            InputError = False

            'Models cannot change, so on issue here

            LossModelIndex = CInt(CMB_LossModel.SelectedItem.value)
            ' Validation runs on the text before anything is assigned, so a rejected edit leaves
            ' the stored item unchanged.
            Select Case LossModelIndex
                Case lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelKConstant
                    If CSingle(TXT_LossValue.Text, False, False) < 0 Then
                        'Loss is less than zero problem
                        InputError = True
                        Message = "The loss cannot be less than zero. Please enter a new loss value."
                        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        TXT_LossValue.Focus()
                    End If

                Case lossModelEnum.lossModelCraneSmthBend

                Case lossModelEnum.lossModelKvsDdivfT

                Case lossModelEnum.lossModelKvsD

                Case lossModelEnum.lossModelKVariable
                Case lossModelEnum.lossModelPolynomial

            End Select

            'Is this a good input ?
            If InputError = True Then
                'Do not modify the loss
                Exit Sub
            Else

                'Modify the existing item
                With ComponentData.AddLossMgr.AddLossItem(WorkingLossIndex)
                    .AddLossType = CMB_Type.Text.Trim
                    .AddLossSubType = CMB_SubType.Text.Trim
                    .AddLossGeometry = CInt(CMB_Geometry.SelectedItem.value)
                    If .AddLossGeometry = addlossGeometryEnum.addlossGeometryNone = True Then
                        .AddLossGeometryValue = 0
                    Else
                        .AddLossGeometryValue = CSingle(TXT_GeometryValue.Text, False, False)
                    End If

                    .LossModelType = CInt(CMB_LossModel.SelectedItem.Value)

                    Select Case .LossModelType
                        Case lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelKConstant
                            .LossValue = CSingle(TXT_LossValue.Text, False, False)

                        Case lossModelEnum.lossModelCraneSmthBend

                        Case lossModelEnum.lossModelKvsDdivfT

                        Case lossModelEnum.lossModelKvsD

                        Case lossModelEnum.lossModelKVariable
                        Case lossModelEnum.lossModelPolynomial
                    End Select
                    .Reference = TXT_Reference.Text.Trim

                End With


                'Modify the custom database
                LossItemIndex = WorkingLossIndex
                DataBaseIndex = ComponentData.AddLossMgr.AddLossItem(WorkingLossIndex).DBSourceNum

                'Delete the old ID and get a new one
                LossItemID = ComponentData.AddLossMgr.AddLossItem(WorkingLossIndex).ID
                ' The custom database record is replaced by deleting it by ID and then adding it
                ' again from the edited in-memory item. DBSourceNum and ID are read from that
                ' item, and the edit above never changes them.
                DelCstmAddLoss(DataBaseIndex, LossItemID)

                'Add a new custom record
                AddCustomAddLoss(DataBaseIndex, LossItemIndex, CustomIndex, -1)

            End If


        End If

        'Display the new list
        BTN_New.Enabled = True
        ' Nothing is selected after the tree is reloaded, so Edit and Delete stay off until
        ' AfterSelect enables them for a chosen node.
        BTN_Accept.Enabled = False
        BTN_Edit.Enabled = False
        BTN_CancelEdit.Enabled = False
        BTN_Delete.Enabled = False

        'Clear the working index
        WorkingLossIndex = 0

        'Set the display information
        ComponentData.AddLossMgr.AddLossCategory(CategoryIndex).SetTypeInfo()

        'Reload the area
        LoadLossTree()

        'Set the first node selected
        CurrentNode = New TreeNode
        ' This tag format must match what GetAddLossIndex parses: "I" followed by the library
        ' index. A node with any other tag gives an index of -1.
        Tag = "I" & LossItemIndex.ToString
        CurrentNode = FindTreeNodebyTag(TVW_AddLosses, Tag, True)
        Dim tmpCurrentNodeName As String = CurrentNode.Name
        HighlightCurrentNode(TVW_AddLosses, tmpCurrentNodeName)



    End Sub
	
	Private Sub BTN_CancelEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CancelEdit.Click
		'Description:   Cancels the fitting/loss edit/add
		'Parameters:    None
		
		If WorkingLossIndex > 0 Then
            LoadInfoArea(WorkingLossIndex, True)
        Else
            ClearInfoArea()
            LBL_ReadOnly.Visible = False
            WorkingLossIndex = 0
        End If

        BTN_New.Enabled = True
        BTN_Edit.Enabled = (WorkingLossIndex > 0)
        BTN_Accept.Enabled = False
        BTN_CancelEdit.Enabled = False
        BTN_Delete.Enabled = (WorkingLossIndex > 0)

	End Sub
	
	Private Sub BTN_CollapseTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree.Click
		
		'On error check is skipped
        If EXE_Mode Then On Error Resume Next
		
		ExpandEntireTree(False, TVW_AddLosses)
		
	End Sub


    Private Sub BTN_Delete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Delete.Click

        Dim Message As String
        Dim Continue_Renamed As Boolean
        Dim CatIndex As Integer
        Dim result As DialogResult

        Continue_Renamed = False

        If WorkingLossIndex > 0 Then
            Message = "Are you sure you want to delete this fitting/loss?"
            Message = Message & vbNewLine & vbNewLine & ComponentData.AddLossMgr.AddLossItem(WorkingLossIndex).GetDisplayName(1, True)
            ' The second button (No) is the default, so pressing Enter does not delete the item.
            result = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
            If result = System.Windows.Forms.DialogResult.Yes Then
                Continue_Renamed = True
            End If
        End If
        If Continue_Renamed Then

            'Get the category
            CatIndex = CInt(ComponentData.AddLossMgr.AddLossItem(WorkingLossIndex).Category)

            're-write the custom database
            With ComponentData.AddLossMgr.AddLossItem(WorkingLossIndex)
                DelCstmAddLoss(.DBSourceNum, .ID)
            End With

            'Lets Just delete the line IN the loss item lib
            ComponentData.AddLossMgr.DeleteAddLossItem(WorkingLossIndex)

            'Display the new list

            BTN_New.Enabled = True
            BTN_Accept.Enabled = False
            BTN_Edit.Enabled = False
            BTN_CancelEdit.Enabled = False
            BTN_Delete.Enabled = False

            'Clear the working index and info area
            WorkingLossIndex = 0

            'Set the display information
            ComponentData.AddLossMgr.AddLossCategory(CatIndex).SetTypeInfo()

            'Clear the info area
            ClearInfoArea()

            'Reload the tree
            LoadLossTree()

        End If
		
	End Sub
	
	Private Sub BTN_Edit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Edit.Click
		'Description:   Allows the editing of the fitting/loss
		'Parameters:    None
		
		'Load the information area
        LoadInfoArea(WorkingLossIndex, False)

        BTN_New.Enabled = False
        BTN_Edit.Enabled = False
        BTN_Accept.Enabled = True
        BTN_CancelEdit.Enabled = True
        BTN_Delete.Enabled = False

        'Show the info headers and info text
        ShowInfoLables(True)

    End Sub
	
	Private Sub BTN_ExpandNode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode.Click
		
		'On error check is skipped
        If EXE_Mode Then On Error Resume Next
		
		ExpandTreeView(True, TVW_AddLosses)
		
	End Sub

    Private Sub BTN_ExpandTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree.Click

        'On error check is skipped
        If EXE_Mode Then On Error Resume Next

        ExpandEntireTree(True, TVW_AddLosses)

    End Sub
	
	Private Sub BTN_New_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_New.Click
		'Description:   Clears the information area and sets it up so that loscat data can be entered
		'               Loscat new item is indicated by the working loss index being -1
		'Parameters:    None

		WorkingLossIndex = -1

		EnableControlsInContainer(Me, FRM_ItemInfo, True, False, True)
		
		'Load the information area
		LoadInfoArea(WorkingLossIndex, False)
		
		'No loscat is selected
		LBL_ReadOnly.Visible = False
		
		If Not TVW_AddLosses.SelectedNode Is Nothing Then
			TVW_AddLosses.SelectedNode = Nothing
		End If
		
		'Display the new list
		
		BTN_New.Enabled = False
		BTN_Edit.Enabled = False
		' Once Accept is enabled, AfterSelect ignores tree clicks until the new item is accepted
		' or cancelled.
		BTN_Accept.Enabled = True
		BTN_CancelEdit.Enabled = True
		BTN_Delete.Enabled = False
		
		'Show the info headers and info text
		ShowInfoLables(True)
		
	End Sub
	
    Private Sub CMB_Category_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Category.SelectedIndexChanged
        Dim CategoryIndex As Integer

		' The type and geometry combos are refilled only when the user changes the category during
		' an add or edit, not while the form loads values.
		If LoadFlag = False And BTN_Accept.Enabled = True Then

            'Get the new category index
            CategoryIndex = CInt(CMB_Category.SelectedItem.Value)

            'When changing the category, fill the type combo but do not show it
            ComponentData.AddLossMgr.AddLossCategory(CategoryIndex).FillLossTypeCombo(CMB_Type, False)
            ComponentData.AddLossMgr.AddLossCategory(CategoryIndex).FillGeometryComboForCategory(CMB_Geometry, False)

        End If


        ' Outside editing, CategoryIndex keeps its default of 0 for this comparison.
        If CategoryIndex = addlossCatEnum.addlossCatFlange = True Then
            LBL_LossModel.Visible = False
            CMB_LossModel.Visible = False
            LBL_LossValue.Visible = False
            TXT_LossValue.Visible = False
            ' Index 0 is K constant, the first model listed in LoadInfoArea, which matches the
            ' model Accept stores for flanges.
            CMB_LossModel.SelectedIndex = 0
            TXT_LossValue.Text = "0"
        Else
            LBL_LossModel.Visible = True
            CMB_LossModel.Visible = True
            LBL_LossValue.Visible = True
            TXT_LossValue.Visible = True
            ' Switching away from a flange clears the "0" that was forced for flanges.
            TXT_LossValue.Text = ""
        End If

    End Sub
	
	Private Sub CMB_Geometry_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Geometry.SelectedIndexChanged
		
		If LoadFlag = False Then
			' The list can be empty while the combo is being rebound. In that case nothing is
			' selected and there is no value to test.
			If CMB_Geometry.RENVEVIAList.Count = 0 Then Exit Sub
			
			If CMB_Geometry.SelectedItem Is Nothing Then
				CMB_Geometry.SelectedItem = CMB_Geometry.RENVEVIAList(0)
			End If
			If CMB_Geometry.SelectedItem.Value = addlossGeometryEnum.addlossGeometryNone Then
				EnableTextBox(TXT_GeometryValue, False, False, True)
			Else
				' The old value is cleared because a number entered for one geometry does not
				' apply to another.
				TXT_GeometryValue.Text = ""
				EnableTextBox(TXT_GeometryValue, True, False, False)
			End If
		End If
		
	End Sub
	
    Private Sub CMB_Type_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Type.SelectedIndexChanged

        Dim CategoryIndex As Integer
        Dim TypeIndex As Integer

        'On error check is skipped
        If EXE_Mode Then On Error Resume Next

        'Exit if there are no items in the list
        If CMB_Category.RENVEVIAList.Count = 0 Then Exit Sub

        'Compensate for default selection
        If CMB_Category.SelectedItem Is Nothing Then
            CMB_Category.SelectedItem = CMB_Category.RENVEVIAList(0)
        End If
        If CMB_Type.SelectedItem Is Nothing Then
            CMB_Type.SelectedItem = CMB_Type.RENVEVIAList(0)
        End If

        If LoadFlag = False Then
            CategoryIndex = CInt(CMB_Category.SelectedItem.value)
            TypeIndex = CInt(CMB_Type.SelectedItem.value)

            ' A value of -1 means there is no real category or type to fill sub types from.
            If CategoryIndex = -1 Or TypeIndex = -1 Then
                Exit Sub
            End If

            'Fill the subtype combo and show it
            ComponentData.AddLossMgr.AddLossCategory(CategoryIndex).FillLossSubTypeCombo(CMB_SubType, TypeIndex, True)
        End If
		
	End Sub
	
	Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Try
            ' Exceptions from disposing the controls are ignored so they cannot stop the form from
            ' closing.
            DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub
	
	Private Sub AddLossEditForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		If ComponentData.GeneralPref.EnterToCloseForm Then
			' With this preference on, Enter triggers Import.
			Me.AcceptButton = BTN_Import
		Else
			Me.AcceptButton = Nothing
		End If

		SetFonts(Me)
		
		AddOrRemoveControlBox(Me, False)
		
		'Fill the tree
		LoadLossTree()
		
		'Clear and label the info area
		ClearInfoArea()
		
	End Sub
	
	Private Sub TVW_AddLosses_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_AddLosses.AfterSelect

		Dim LossIndex As Integer

        'On error check is skipped
        If EXE_Mode Then On Error Resume Next
		
		' While Accept is enabled a new item or an edit is in progress. Returning here keeps a
		' tree click from overwriting the form's contents.
		If BTN_Accept.Enabled = True Then Exit Sub
		
		'Get the fitting/loss index
		LossIndex = GetAddLossIndex(CStr(e.Node.Tag))
		' Category and grouping nodes have no item index in their tag. Selecting one of them
		' clears the form.
		If LossIndex <= 0 Then
			
			'Not a fitting/loss node
			ClearInfoArea()
			LBL_ReadOnly.Visible = False
			
			'Set the working index to zero
			WorkingLossIndex = 0
			
			Exit Sub
		End If

        'Set the working loss index
        WorkingLossIndex = LossIndex

        EnableControlsInContainer(Me, FRM_ItemInfo, True, False, True)

        'Load the information area
        LoadInfoArea(LossIndex, True)

        BTN_New.Enabled = True
        BTN_Accept.Enabled = False
        BTN_CancelEdit.Enabled = False

        'Mark the sales and custom libraries as read only
        If ComponentData.AddLossMgr.AddLossItem(LossIndex).ReadOnly_AddLoss = True Then
            LBL_ReadOnly.Visible = True
            BTN_Edit.Enabled = False
            BTN_Delete.Enabled = False
        Else
            LBL_ReadOnly.Visible = False
            BTN_Edit.Enabled = True
            BTN_Delete.Enabled = True
        End If


	End Sub
	
	''' <summary>
	''' Returns the geometries an imported row may use for its category. None is always allowed, and
	''' a category not listed here (such as Flange) allows only None.
	''' </summary>
	Private Function Get_Valid_Geometry_Options_For_Category(ByVal Category As FittingLossItem.addlossCatEnum) As List(Of FittingLossItem.addlossGeometryEnum)
		
		Dim functionReturnValue As List(Of FittingLossItem.addlossGeometryEnum)
		
		functionReturnValue = New List(Of FittingLossItem.addlossGeometryEnum)
		
        Select Case Category
            Case addlossCatEnum.addlossCatElbow
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryAngle)
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryPipeSize)

            Case addlossCatEnum.addlossCatValve
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryAngle)
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryPctOpen)
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryL_D)
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryPipeSize)

            Case addlossCatEnum.addlossCatChkValve
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryAngle)
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryPipeSize)

            Case addlossCatEnum.addlossCatOrifice
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryAreaRatio)
            Case addlossCatEnum.addlossCatEntExit
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryR_D)
            Case addlossCatEnum.addlossCatOther
                functionReturnValue.Add(addlossGeometryEnum.addlossGeometryAreaRatio)
        End Select

        functionReturnValue.Add(addlossGeometryEnum.addlossGeometryNone)
		
		Return functionReturnValue
		
	End Function
	
	Private Sub BTN_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Import.Click
        'Description:   Allows to load addloss data from a .csv file. Similar to 
        '               DB_UserPipes.CMD_LOAD_Click, with some vital differences.
        '               Added ability to put notes in .csv file. Also changed order of items
        '               indluded in .csv file

		Dim AddLossItemCollection As New List(Of FittingLossItem)
		Dim LineStringCollection As New List(Of String)
		Dim ErrorCollection As New List(Of String)
		Dim ErrString As String
		Dim I As Integer = 0
		Dim iLineString As String
		Dim ComponentDataInput() As String
		Dim Notes As String = ""
		Dim iNotePosition As Integer
		' Imported items always go to database 2, the same default that LoadInfoArea uses for a
		' new item.
		Dim DBIndex As Integer = 2
		Dim NewLibIndex As Integer = -1
		Dim NewID As Integer
		Dim CustomIndex As Integer
		Dim nFilePath As Integer
		Dim AddLossItem As FittingLossItem
		Dim Message_Result As DialogResult
		Dim GenInfoForm As New General_Info_Form
		Dim SpaceWidth As Single
		Dim ButtonSpace As Single
		Dim X As Integer
		
		'open file
		Try
			Const Title As String = "Import Fittings & Losses"
            Const Filter As String = "Excel CSV (*.csv)|*.csv|All Files (*.*)|*.*"
            Const LibExtDefault As String = "csv"
			Const DefaultExt As String = "*.csv"
			
            Message_Result = DisplayOpenFileDialog(Title, Filter, LibExtDefault, DefaultExt, Me, Nothing)
			If Message_Result = DialogResult.Cancel Then
				'canceling the add operation
				Exit Sub
			End If
			
			If Err.Number <> 0 Then
				ErrString = "The following error occured while opening Excel file:" & vbNewLine & vbNewLine & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
			End If
			
			Dim FilePathString As String
            ' The path is taken from FORMMDI.CMDialogOpen, not from DIAG_Open.
            FilePathString = FORMMDI.CMDialogOpen.FileName
			
			'Open the file
			nFilePath = FreeFile()
            FileOpen(nFilePath, FilePathString, OpenMode.Input)
		Catch ex As Exception
			ShowMessage(ex, Nothing, "There was a problem opening the file.")
			Exit Sub
		End Try
		
		Try
		Do Until EOF(nFilePath)
			'Get a line from the file
            I = I + 1
			FORMMDI.displayStatus("Reading Row " & ToSTR(I))
            iLineString = LineInput(nFilePath)

            'Strip out any non-ASCII bytes. ("?" in beginning of file)
            iLineString = iLineString.Replace("ï»¿", "")

            If String.IsNullOrEmpty(iLineString) Then
                'Skip blank lines
            Else
                'Parse the comma delimited .csv data line into an addloss object
                'unless this section of the .csv is Notes with a comma in it.
                'in which case you should remove it and save it to be added to the addloss
                'object
                iNotePosition = GetPosOfNthCharacter(iLineString, ",", 7)

                If iNotePosition <> -1 Then
                    'Save Notes to be added later
                    Notes = iLineString.Substring(iNotePosition + 1).Replace("""", "").Trim
                    ComponentDataInput = iLineString.Substring(0, iNotePosition).Trim.Split(",")
                Else
                    'Note not in .csv file
                    Notes = ""
                    ComponentDataInput = iLineString.Trim.Split(",")
                End If

                AddLossItem = New FittingLossItem

                'Here there are two possible formats of data.
                'I) The current .csv file -  the format is :
                '  Category, Type, Sub-Type, Geometry, Geom Value, Model Type, Model Value, Reference/Notes
                '   1           2       3         4           5           6           7           8
                'Padding with commas should remove the .csv file version number as is it unneeded.
                'II)  The "old" .cst file format -  the format is:
                '  addlosscatindex & addlosstype & addlossSubType & addlosssource & addlossGeometry & addlossGeometryValue & _
                '  addlossModelIndx & addlossValue & reference
                '  1.1                2                3               4               5               6                       7                       8               9
                'This fomat is OBSOLETE. I put it in here with "&" tags in the header of the .cst file to make sure it doesn't get used
                'by accident.

                'determine the addloss type from the first column.

                With AddLossItem
                    ' A row is rejected as soon as one check fails. Continue Do skips adding it,
                    ' and the reason is logged with the file line number.
                    .Category = ComponentData.AddLossMgr.GetAddLossCatIndexFromText(ComponentDataInput(0).Trim)
                    If .Category = addlossCatEnum.addlossIndeterminate Then
                        ErrString = "Line " & ToSTR(I) & ": Unknown Category - """ & ComponentDataInput(0).Trim & """. Cannot Add"
                        ErrorCollection.Add(ErrString)
                        Continue Do
                    End If

                    'Get a new ID for a new item while we are at it
                    .ID = ComponentData.AddLossMgr.GetNewID(.Category)
                    If .ID <= 0 Then
                        ErrString = "Line " & ToSTR(I) & ": Library Full. Cannot Add"
                        ErrorCollection.Add(ErrString)
                        Continue Do
                    End If

                    Dim ValidGeoOptions As List(Of FittingLossItem.addlossGeometryEnum) = Get_Valid_Geometry_Options_For_Category(.Category)

                    If ComponentDataInput.Length < 7 Then
                        ErrString = "Line " & ToSTR(I) & ": Missing Fields. Cannot Add"
                        ErrorCollection.Add(ErrString)
                        Continue Do
                    End If

                    .Source = FittingLossItem.addlossSourceEnum.addlossSourceUser
                    .AddLossType = ComponentDataInput(1).Trim
                    .AddLossSubType = ComponentDataInput(2).Trim
                    .AddLossGeometry = ComponentData.AddLossMgr.GetGeometryIndexFromText(ComponentDataInput(3).Trim)

                    'Check for improper geometry setup.
                    If .AddLossGeometry = addlossGeometryEnum.addlossIndeterminate Then
                        ErrString = "Line " & ToSTR(I) & ": Unknown Geometry - """ & ComponentDataInput(3).Trim & """. Cannot Add"
                        ErrorCollection.Add(ErrString)
                        Continue Do
                    End If

                    'Check for invalid geometry
                    If Not ValidGeoOptions.Contains(.AddLossGeometry) Then
                        ErrString = "Line " & ToSTR(I) & ": Invalid Geometry - """ & ComponentDataInput(3).Trim & """ For Category - """ & ComponentDataInput(0).Trim & """. Cannot Add"
                        ErrorCollection.Add(ErrString)
                        Continue Do
                    End If

                    If .AddLossGeometry = addlossGeometryEnum.addlossGeometryNone Then
                        .AddLossGeometryValue = 0
                    ' Pipe size values may be written as fractions and are converted by
                    ' ConvertFractionalNumberToDecimal. Other geometry values are read with
                    ' CSingle.
                    ElseIf .AddLossGeometry = addlossGeometryEnum.addlossGeometryPipeSize Then
                        .AddLossGeometryValue = ConvertFractionalNumberToDecimal(ComponentDataInput(4).Trim)
                    Else
                        .AddLossGeometryValue = CSingle(ComponentDataInput(4).Trim, False, False)
                    End If

                    ' Flange rows ignore the model columns and are stored as K constant with a
                    ' value of 0, as Accept does.
                    If .Category = addlossCatEnum.addlossCatFlange Then
                        .LossModelType = lossModelEnum.lossModelKConstant
                        .LossValue = 0
                    Else
                        .LossModelType = ComponentData.AddLossMgr.GetModelTypeIndexFromText(ComponentDataInput(5).Trim)

                        Select Case .LossModelType
                            Case lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelKConstant
                                .LossValue = CSingle(ComponentDataInput(6).Trim, False, False)
                                If .LossValue < 0 Then
                                    ErrString = "Line " & ToSTR(I) & ": Loss Less Than Zero. Cannot Add"
                                    ErrorCollection.Add(ErrString)
                                    Continue Do
                                End If

                            Case lossModelEnum.lossModelCraneSmthBend
                            Case lossModelEnum.lossModelKvsDdivfT
                            Case lossModelEnum.lossModelKVariable
                            Case lossModelEnum.lossModelPolynomial
                            Case lossModelEnum.lossModelKvsD
                            Case Else
                                ErrString = "Line " & ToSTR(I) & ": Unknown Model Type - """ & ComponentDataInput(5).Trim & """. Cannot Add"
                                ErrorCollection.Add(ErrString)
                                Continue Do
                        End Select
                    End If

                    .Reference = Notes
                End With
                ' Only rows that pass every check reach this point. Each is logged with its line
                ' number and raw text.
                ErrString = "Line " & ToSTR(I) & ": " & iLineString
                LineStringCollection.Add(ErrString)
                AddLossItemCollection.Add(AddLossItem)

                AddLossItem = Nothing
            End If
        Loop
		
		Finally
			'Close the file
			FileClose(nFilePath)
		End Try

        With GenInfoForm
            If ErrorCollection.Count > 0 Then
                .LBL_Question.Text = "Errors found. Do you wish to add valid loss items?"
            Else
                .LBL_Question.Text = "No Errors found. Continue Import?"
            End If
            .Text = "Add Loss Log"
            .LBL_Header.Text = ""

            ' Errors are listed before the rows that were read, so the user sees the problems
            ' before answering the question.
            If ErrorCollection.Count > 0 Then
                If .LST_Info.Items.Count > 0 Then .LST_Info.RENVEVIAListAdd(" ")
                .LST_Info.RENVEVIAListAdd("The following " & ToSTR(ErrorCollection.Count) & " ERROR(S) occurred reading the loss items.")
                .LST_Info.RENVEVIAListAdd(" ")
                For X = 0 To ErrorCollection.Count - 1
                    .LST_Info.RENVEVIAListAdd(ErrorCollection(X))
                Next
                .LST_Info.RENVEVIAListAdd(" ")
            End If

            .LST_Info.RENVEVIAListAdd("The following " & ToSTR(LineStringCollection.Count) & " loss item(s) were successfully read.")
            .LST_Info.RENVEVIAListAdd(" ")
            If LineStringCollection.Count = 0 Then
                .LST_Info.RENVEVIAListAdd("***** NONE *****")
            End If

            For X = 0 To LineStringCollection.Count - 1
                .LST_Info.RENVEVIAListAdd(LineStringCollection(X))
            Next

            .ShowData(0, 0, True)
            .FRM_QuestionControls.Visible = True

            .ShowYesNoCancel()
            'Set the secondary button panel to bottom - just for this form
            .PNL_SecondayButtons.Dock = DockStyle.Bottom
            ' Only Yes and No are offered. Cancel is hidden, and the two remaining buttons are
            ' re-centred below.
            .BTN_Cancel.Enabled = False
            .BTN_Cancel.Visible = False
            ' This centres the Yes/No pair on the panel's middle with the gap between them kept.
            ' For example, with a panel width of 400, Yes.Left 100, Yes width 75 and No.Left 200:
            ' ButtonSpace is 25, No.Left becomes 212 and Yes.Left becomes 112, so the gap runs
            ' from 187 to 212 around 200.
            SpaceWidth = .PNL_YesNoOkCancel.Width / 2
            ButtonSpace = .BTN_No.Left - .BTN_Yes.Left - .BTN_Yes.Width
            .BTN_No.Left = SpaceWidth + ButtonSpace / 2
            .BTN_Yes.Left = .BTN_No.Left - ButtonSpace - .BTN_Yes.Width
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		' Nothing is written to the library until the user answers Yes in the log. Answering No
		' throws away every row that was read.
		Message_Result = GenInfoForm.ShowDialog(FORMMDI)
		GenInfoForm.Dispose()
		
		'Ask if wanted to add these loss items to the database
		If Message_Result = DialogResult.Yes Then
			'Add the loss items to the database
			For Each AddLossItem In AddLossItemCollection
				' NewLibIndex keeps the library index of the first item added and NewID ends up
				' holding the last one. AddCustomAddLoss is given both, so only this batch is
				' written to the custom database. If the batch is empty, NewLibIndex stays -1.
				NewID = ComponentData.AddLossMgr.ParseDatabaseLineAndAdd(AddLossItem.BuildData, 1)
				If NewLibIndex = -1 Then NewLibIndex = NewID
			Next
			
			'Now that only the new loss items were added to the database save only the new ones in the custom database
			AddCustomAddLoss(DBIndex, NewLibIndex, CustomIndex, NewID)
			
			'reconstitute the indexes - just in case the drawing has a loss id in it that is currently assigned to another menu or table item
			RebuildIndexes()
			
			'Reinitialize and show the lists
			LoadLossTree()
			
			ClearInfoArea()
			
		End If
		
    End Sub
    ''' <summary>
    ''' Selects the item node found by exact text along the path Category, Type, Sub Type, Geometry,
    ''' then opens it for editing. The first match is used. If no path matches, the form is left
    ''' unchanged.
    ''' </summary>
    Friend Overloads Sub EditFitting(ByVal Category As String, ByVal Type As String, ByVal SubType As String, ByVal Geometry As String)
        'Description:   Loads the editor with selected fitting item


        For Each caategoryNode As System.Windows.Forms.TreeNode In TVW_AddLosses.Nodes
            If caategoryNode.Text = Category Then
                For Each typeNode As System.Windows.Forms.TreeNode In caategoryNode.Nodes
                    If typeNode.Text = Type Then
                        For Each SubTypeNode As System.Windows.Forms.TreeNode In typeNode.Nodes
                            If SubTypeNode.Text = SubType Then
                                For Each geometryNode As System.Windows.Forms.TreeNode In SubTypeNode.Nodes
                                    If geometryNode.Text = Geometry Then
                                        TVW_AddLosses.SelectedNode = geometryNode
                                        ' Setting SelectedNode raises AfterSelect, which sets
                                        ' WorkingLossIndex. BTN_Edit_Click then loads that index.
                                        ' If an edit is already in progress, AfterSelect returns
                                        ' early and the previous WorkingLossIndex is used.
                                        If WorkingLossIndex > 0 AndAlso ComponentData.AddLossMgr.AddLossItem(WorkingLossIndex).ReadOnly_AddLoss = True Then Exit Sub
                                        BTN_Edit_Click(Nothing, Nothing)
                                        Exit Sub
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next

    End Sub
	
	Private Sub CMB_DataBase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_DataBase.SelectedIndexChanged
		'Change the file name
		Dim Index As Integer
		
		Index = CMB_DataBase.RENVEVIAListSelectedValue
		' A value of 0 or less has no database entry, so the file name is left as it is.
		If Index > 0 Then
			LBL_FileName.Text = ComponentData.DatabaseObj(Index).FileName
		End If
		
	End Sub

	''' <summary>
	''' The hint labels are shown only while adding or editing and are hidden when an item is only
	''' being viewed.
	''' </summary>
	Private Sub ShowInfoLables(ByVal ShowState As Boolean)
		'Description:   Shows or hides the info text beside the entry fields

		LBL_InfoCategory.Visible = ShowState
		LBL_InfoType.Visible = ShowState
		LBL_InfoSubType.Visible = ShowState
		LBL_InfoGeometry.Visible = ShowState
		LBL_InfoGeometryText.Visible = ShowState
		LBL_InfoLossModel.Visible = ShowState
		LBL_InfoLossValueText.Visible = ShowState

	End Sub
	
End Class
