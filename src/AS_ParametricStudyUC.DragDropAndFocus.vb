' Handles drag and drop inside the variables tree, the drop indicator shown while dragging, the
' expanded state of collections, and the settings panel for whichever tree node has focus. A drop
' looks up the dragged and target records, checks IsDragAllowed, then MoveTreeItem maps each pair
' of drag type, target type and Shift state to a move on the selected study, stores the target as
' last focused and reloads the tree. While dragging, GetDragImageIndex picks the indicator image
' and shows or hides the Shift hint note. A focus change fills the shared focused-collection,
' focused-independent and focused-dependent fields, then FocusChange loads the panel and records
' the focused position on the study.
Partial Class AS_ParametricStudyUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' True only when an Independent or IndependentChild is dragged onto an IndependentCollection,
    ''' the one case where Shift chooses between joining that collection and becoming a new one; for
    ''' example a Dependent dragged onto a collection gives False.
    ''' </summary>
    Private Function IsInsertAllowed(dragItem As ParameterDataViewItem, targetItem As ParameterDataViewItem) As Boolean
        Dim dragType As ParameterDataViewItem.ParametricTypes = dragItem.ParametricType
        Dim targetType As ParameterDataViewItem.ParametricTypes = targetItem.ParametricType

        Return ((dragType = ParameterDataViewItem.ParametricTypes.Independent OrElse
          dragType = ParameterDataViewItem.ParametricTypes.IndependentChild) AndAlso
          targetType = ParameterDataViewItem.ParametricTypes.IndependentCollection)
    End Function

    ''' <summary>
    ''' The dragged node is taken to be the focused node, because a drag starts from the row the
    ''' user has selected.
    ''' </summary>
    Private Sub TREE_Variables_DragDrop(sender As Object, e As DragEventArgs) Handles TREE_Variables.DragDrop
        Dim dragNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TREE_Variables.FocusedNode
        ' The drop event gives screen coordinates, so they are converted to tree client
        ' coordinates before the hit test that finds the node under the pointer.
        Dim p As System.Drawing.Point = TREE_Variables.PointToClient(New System.Drawing.Point(e.X, e.Y))
        Dim targetNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TREE_Variables.CalcHitInfo(p).Node

        Dim dragParamType As ParameterDataViewItem = DirectCast(TREE_Variables.GetDataRecordByNode(dragNode), ParameterDataViewItem)
        Dim targetParamType As ParameterDataViewItem = DirectCast(TREE_Variables.GetDataRecordByNode(targetNode), ParameterDataViewItem)

        ' KeyState bit 4 is Shift; on drop the mouse button is already released, so the value is
        ' exactly 4 when only Shift is held, and Shift together with Ctrl or another key gives
        ' False.
        Dim shiftPressed As Boolean = (e.KeyState = 4)
        ' Refused drops end here with no effect, so MoveTreeItem only receives pairs that passed
        ' IsDragAllowed.
        If Not IsDragAllowed(dragParamType, targetParamType) Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        Me.MoveTreeItem(dragParamType, targetParamType, shiftPressed)
    End Sub

    ''' <summary>
    ''' Turns one drag type and target type pair into a single move on the selected study; any pair
    ''' not listed throws, so callers must filter with IsDragAllowed first.
    ''' </summary>
    Private Sub MoveTreeItem(dragItem As ParameterDataViewItem, targetItem As ParameterDataViewItem, shiftPressed As Boolean)
        Dim dragType As ParameterDataViewItem.ParametricTypes = dragItem.ParametricType
        Dim targetType As ParameterDataViewItem.ParametricTypes = targetItem.ParametricType

        ' Indices are read before any move, because the move changes the study and these values
        ' would no longer match it once the tree is rebuilt.
        Dim dragPrimaryIndex As Integer = dragItem.PrimaryIndex
        Dim dragChildIndex As Integer = dragItem.ChildIndex
        Dim targetPrimaryIndex As Integer = targetItem.PrimaryIndex
        Dim targetChildIndex As Integer = targetItem.ChildIndex

        ' Root nodes throw rather than being ignored, so a root reaching this point shows that the
        ' earlier allow check let it through.
        Select Case dragType
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                Throw New InvalidOperationException() 'these should not be droppable

            ' A whole collection can be dropped on another collection or on one of the Independent
            ' rows; both go through the same reorder by primary index.
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                If targetType = ParameterDataViewItem.ParametricTypes.IndependentCollection Then
                    _paramManager.SelectedStudy.MoveIndependentCollection(dragPrimaryIndex, targetPrimaryIndex)

                ElseIf targetType = ParameterDataViewItem.ParametricTypes.Independent Then
                    _paramManager.SelectedStudy.MoveIndependentCollection(dragPrimaryIndex, targetPrimaryIndex)

                Else
                    Throw New InvalidOperationException()
                End If

                _paramManager.SelectedStudy.LastFocusedIsIndependent = True

            Case ParameterDataViewItem.ParametricTypes.Independent
                If targetType = ParameterDataViewItem.ParametricTypes.Independent Then
                    'switch order of two independent collections, targeting the first child
                    _paramManager.SelectedStudy.MoveIndependentCollection(dragPrimaryIndex, targetPrimaryIndex)

                ElseIf targetType = ParameterDataViewItem.ParametricTypes.IndependentCollection Then
                    ' With Shift held the dragged parameter keeps its own collection and is only
                    ' reordered; without Shift it is added as the last child of the target, e.g. a
                    ' target collection with 3 children gets insertion index 3.
                    If shiftPressed Then
                        'drop the param onto a new, independent collection (so target primary index will be last entry + 1)
                        _paramManager.SelectedStudy.MoveIndependentCollection(dragPrimaryIndex, targetPrimaryIndex)

                    Else
                        'drop the param into an existing independent collection (appended to end of children)
                        _paramManager.SelectedStudy.MoveChildlessCollectionParamIntoExistingCollectionWithChildren(dragPrimaryIndex, targetPrimaryIndex,
                                                                                                           _paramManager.SelectedStudy.Independents(targetPrimaryIndex).Children.Count)
                    End If

                ElseIf targetType = ParameterDataViewItem.ParametricTypes.IndependentChild Then
                    'drop the param into an existing independent collection into specific index
                    _paramManager.SelectedStudy.MoveChildlessCollectionParamIntoExistingCollectionWithChildren(dragPrimaryIndex, targetPrimaryIndex, targetChildIndex)

                Else
                    Throw New InvalidOperationException()
                End If

                _paramManager.SelectedStudy.LastFocusedIsIndependent = True

            Case ParameterDataViewItem.ParametricTypes.IndependentChild
                ' Dropping a child onto an Independent row pulls it out of its collection into a
                ' new childless collection placed at the target primary index.
                If targetType = ParameterDataViewItem.ParametricTypes.Independent Then
                    'drop the param onto a new, independent collection (so target primary index will be last entry + 1)
                    _paramManager.SelectedStudy.MoveChildParamOutOfCollectionIntoNewChildlessCollection(dragPrimaryIndex, targetPrimaryIndex, dragChildIndex)

                ElseIf targetType = ParameterDataViewItem.ParametricTypes.IndependentCollection Then
                    ' Same Shift rule as for an Independent: Shift splits the child off into a new
                    ' collection, otherwise it is appended at the target's current child count.
                    If shiftPressed Then
                        'drop the param onto a new, independent collection (so target primary index will be last entry + 1)
                        _paramManager.SelectedStudy.MoveChildParamOutOfCollectionIntoNewChildlessCollection(dragPrimaryIndex, targetPrimaryIndex, dragChildIndex)

                    Else
                        'drop the param into an existing independent collection (appended to end of children)
                        _paramManager.SelectedStudy.MoveChildBetweenCollectionsWithChildren(dragPrimaryIndex, targetPrimaryIndex, dragChildIndex, _paramManager.SelectedStudy.Independents(targetPrimaryIndex).Children.Count)
                    End If

                ElseIf targetType = ParameterDataViewItem.ParametricTypes.IndependentChild Then
                    'drop the param into an existing independent collection into specific index
                    If dragPrimaryIndex = targetPrimaryIndex Then
                        'reorder within the collection
                        _paramManager.SelectedStudy.Independents(dragPrimaryIndex).MoveChildParam(dragChildIndex, targetChildIndex)
                    Else
                        ' Between two collections the child moves to the target child slot; e.g.
                        ' dragging child 1 of collection 2 onto child 0 of collection 0 inserts it
                        ' at index 0 of collection 0.
                        _paramManager.SelectedStudy.MoveChildBetweenCollectionsWithChildren(dragPrimaryIndex, targetPrimaryIndex, dragChildIndex, targetChildIndex)
                    End If

                Else
                    Throw New InvalidOperationException()
                End If

                _paramManager.SelectedStudy.LastFocusedIsIndependent = True

            ' Dependents are a flat list, so they can only be reordered by primary index among
            ' other dependents.
            Case ParameterDataViewItem.ParametricTypes.Dependent
                If targetType = ParameterDataViewItem.ParametricTypes.Dependent Then
                    _paramManager.SelectedStudy.MoveDependent(dragItem.PrimaryIndex, targetItem.PrimaryIndex)
                Else
                    Throw New InvalidOperationException()
                End If

                _paramManager.SelectedStudy.LastFocusedIsIndependent = False

            Case Else
                Throw New NotImplementedException()
        End Select

        ' The target position, not the dragged item's old position, is stored as the last focus,
        ' and it is set before the tree is rebuilt.
        _paramManager.SelectedStudy.LastFocusedPrimaryIndex = targetPrimaryIndex
        _paramManager.SelectedStudy.LastFocusedChildIndex = targetChildIndex

        ' The tree is reloaded from the study after every successful move, so the displayed rows
        ' and their indices match the new order.
        Me.LoadTreeData()
    End Sub

    Private Sub TREE_Variables_CalcNodeDragImageIndex(sender As Object, e As DevExpress.XtraTreeList.CalcNodeDragImageIndexEventArgs) Handles TREE_Variables.CalcNodeDragImageIndex
        Dim dragNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TREE_Variables.FocusedNode
        Dim targetNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TREE_Variables.CalcHitInfo(e.PtClient).Node

        Dim dragItem As ParameterDataViewItem = DirectCast(TREE_Variables.GetDataRecordByNode(dragNode), ParameterDataViewItem)
        Dim targetItem As ParameterDataViewItem = DirectCast(TREE_Variables.GetDataRecordByNode(targetNode), ParameterDataViewItem)

        ' During a drag the left mouse button is still down, so Shift with the left button gives
        ' KeyState 5 (1 for the button plus 4 for Shift).
        Dim shiftPressed As Boolean = (e.DragArgs.KeyState = 5)
        e.ImageIndex = GetDragImageIndex(dragItem, targetItem, shiftPressed)
    End Sub

    ''' <summary>
    ''' Returns -1 when no drop indicator is to be shown, 0 for an insert into the collection, and 1
    ''' or 2 by drag direction for a reorder; it also shows or hides the hint note as a side effect.
    ''' </summary>
    Private Function GetDragImageIndex(dragItem As ParameterDataViewItem, targetItem As ParameterDataViewItem, shiftPressed As Boolean) As Integer
        ' Either node lookup can yield Nothing, for example while the tree is still loading or the
        ' pointer is over empty space.
        If (dragItem Is Nothing) OrElse (targetItem Is Nothing) Then Return -1 'can be null during initialization

        ' Compares the row IDs of dragged and target items: dragging a row with ID 7 onto ID 3
        ' gives True and image 1, onto ID 9 gives False and image 2, so the image changes only
        ' when the pointer crosses the start row.
        Dim leftShift As Boolean = (dragItem.ID > targetItem.ID) 'keep track of the direction the drag is initiated so as not to invert the behavior when the mouse crosses over its starting point

        If IsDragAllowed(dragItem, targetItem) Then
            If IsInsertAllowed(dragItem, targetItem) Then
                ' The note is moved each time because the tree may have been resized since the
                ' last drag event.
                _dragNote.Location = New Point(TREE_Variables.Left + 10, TREE_Variables.Bottom - _dragNote.Height - 10) 'put the note in the bottom left of the tree
                If (dragItem.ParametricType = ParameterDataViewItem.ParametricTypes.Independent) OrElse (dragItem.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild) Then
                    _dragNote.Visible = True
                    _dragNote.Text = "Hold SHIFT to prevent inserting this independent into the group"
                End If

                ' Holding Shift turns an insert into a reorder, so the directional image replaces
                ' the insert image 0.
                If shiftPressed Then
                    Return If(leftShift, 1, 2)
                End If
                Return 0
            Else
                ' The note is only useful for inserts, so it is hidden for every other allowed
                ' drop and for refused drops.
                _dragNote.Visible = False
                Return If(leftShift, 1, 2)
            End If

        Else
            _dragNote.Visible = False
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Records the collapsed state on the study's independent collection at this row's primary
    ''' index, so the state is kept when the tree is reloaded.
    ''' </summary>
    Private Sub TREE_Variables_AfterCollapse(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles TREE_Variables.AfterCollapse
        If e.Node Is Nothing Then Return
        Dim viewItem As ParameterDataViewItem = DirectCast(TREE_Variables.GetDataRecordByNode(e.Node), ParameterDataViewItem)
        Dim index As Integer = viewItem.PrimaryIndex
        ' Rows with a negative primary index are skipped, so they never index into Independents.
        If index >= 0 Then
            _paramManager.SelectedStudy.Independents(index).ShowExpanded = False
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of the collapse handler: marks the collection at this primary index as expanded.
    ''' </summary>
    Private Sub TREE_Variables_AfterExpand(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles TREE_Variables.AfterExpand
        If e.Node Is Nothing Then Return
        Dim viewItem As ParameterDataViewItem = DirectCast(TREE_Variables.GetDataRecordByNode(e.Node), ParameterDataViewItem)
        Dim index As Integer = viewItem.PrimaryIndex
        If index >= 0 Then
            _paramManager.SelectedStudy.Independents(index).ShowExpanded = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the focused fields from the new node: each branch clears the fields that do not apply
    ''' to its type, then FocusChange loads the panel.
    ''' </summary>
    Private Sub TREE_Variables_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles TREE_Variables.FocusedNodeChanged
        ' The flag stays raised while the focused fields and controls are refilled and is lowered
        ' at the end of this handler.
        _focusChanging = True

        Dim focusedRow As DevExpress.XtraTreeList.Nodes.TreeListNode = TREE_Variables.FocusedNode
        ' No focused node or no data record leaves the previous focus fields unchanged.
        If focusedRow Is Nothing Then Exit Sub

        Dim focusedData As ParameterDataViewItem = CType(TREE_Variables.GetDataRecordByNode(focusedRow), ParameterDataViewItem)
        If focusedData Is Nothing Then Exit Sub

        _focusedItem = focusedData

        Select Case _focusedItem.ParametricType
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                _focusedIndependentCollection = Nothing
                _focusedIndependent = Nothing
                _focusedDependent = Nothing
                PIC_ObjUndefined.Visible = False
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                ' A primary index past the end of the list, e.g. index 3 with three collections,
                ' has no study object behind it, so the collection field is cleared.
                If _paramManager.SelectedStudy.Independents.Count > focusedData.PrimaryIndex Then
                    _focusedIndependentCollection = _paramManager.SelectedStudy.Independents(focusedData.PrimaryIndex)
                Else
                    'no real item to focus on, this may be a drop row
                    _focusedIndependentCollection = Nothing
                End If

                _focusedIndependent = Nothing
                _focusedDependent = Nothing
                PIC_ObjUndefined.Visible = False
            Case ParameterDataViewItem.ParametricTypes.Independent, ParameterDataViewItem.ParametricTypes.IndependentChild
                If _paramManager.SelectedStudy.Independents.Count > focusedData.PrimaryIndex Then
                    _focusedIndependentCollection = _paramManager.SelectedStudy.Independents(focusedData.PrimaryIndex)
                    ' A child index at or past the collection's child count leaves the focused
                    ' independent as Nothing, while the collection stays set.
                    If _focusedIndependentCollection.Children.Count > focusedData.ChildIndex Then
                        _focusedIndependent = _paramManager.SelectedStudy.Independents(focusedData.PrimaryIndex).Children(focusedData.ChildIndex)
                    Else
                        'no real item to focus on, this may be a drop row
                        _focusedIndependent = Nothing
                    End If
                Else
                    'no real item to focus on, this may be a drop row
                    _focusedIndependentCollection = Nothing
                End If

                _focusedDependent = Nothing
            Case ParameterDataViewItem.ParametricTypes.Dependent
                _focusedIndependentCollection = Nothing
                _focusedIndependent = Nothing

                ' Same bounds check as for independents, using the dependent list.
                If _paramManager.SelectedStudy.Dependents.Count > focusedData.PrimaryIndex Then
                    _focusedDependent = _paramManager.SelectedStudy.Dependents(focusedData.PrimaryIndex)
                Else
                    'no real item to focus on, this may be a drop row
                    _focusedDependent = Nothing
                End If
            Case Else
                Throw New NotImplementedException()
        End Select

        ' Runs after all focused fields are set, because the panel loaders read those fields and
        ' not the node.
        Me.FocusChange()

        _focusChanging = False
    End Sub

    ''' <summary>
    ''' Fills the parameter panel for the focused item and records its type and indices as the
    ''' study's last focus.
    ''' </summary>
    Private Sub FocusChange()
        ' Skipped while the tree is being loaded, so focus events raised by the rebuild neither
        ' refill the panel nor overwrite the stored last focus.
        If _loadingTree Then Exit Sub

        LoadParameterControls(_focusedItem)

        ' Every type other than Dependent, including both root types, is stored as independent.
        _paramManager.SelectedStudy.LastFocusedIsIndependent = (_focusedItem.ParametricType <> ParameterDataViewItem.ParametricTypes.Dependent)
        _paramManager.SelectedStudy.LastFocusedPrimaryIndex = _focusedItem.PrimaryIndex
        _paramManager.SelectedStudy.LastFocusedChildIndex = _focusedItem.ChildIndex
    End Sub

    ''' <summary>
    ''' Sets which panel groups and fields are visible for the item type, calls the matching data
    ''' loader, and then runs the layout methods that apply to every type.
    ''' </summary>
    Private Sub LoadParameterControls(paramView As ParameterDataViewItem)
        If paramView Is Nothing Then Exit Sub

        'widen the dropdown lists
        CMB_ParamObjectType.DropDownWidth = 200
        ' Widths are set on every call; the parameter list is wider than the object type list.
        CMB_ParamParameter.DropDownWidth = 300

        'set the visibility of the parameter settings layout group
        Select Case paramView.ParametricType
            ' Root rows carry no parameter, so both the settings group and the distribution group
            ' are hidden.
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                LAYOUT_ParameterSettings.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LAYOUT_Distribution.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Case ParameterDataViewItem.ParametricTypes.Independent, ParameterDataViewItem.ParametricTypes.IndependentChild
                LAYOUT_ParameterSettings.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LAYOUT_Distribution.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LBL_ParamType.Visible = True
                CMB_ParamObjectType.Visible = True
                LBL_ParamParameter.Visible = True
                CMB_ParamParameter.Visible = True
                CMB_ParamUnits.Visible = True
                LBL_ParamObjectIdentifier.Visible = True
                CMB_ParamObjectIdentifier.Visible = True
                LBL_ParamAux1.Visible = False
                TXT_ParamAux1.Visible = False
                LBL_ParamAux2.Visible = False
                TXT_ParamAux2.Visible = False

                ' Distribution display is configured before LoadIndependentData fills the
                ' distribution combo and its data.
                Me.ConfigureDistributionDisplay()

                Me.LoadIndependentData()
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                LAYOUT_ParameterSettings.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LAYOUT_Distribution.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LBL_ParamType.Visible = False
                CMB_ParamObjectType.Visible = False
                LBL_ParamParameter.Visible = False
                CMB_ParamParameter.Visible = False
                CMB_ParamUnits.Visible = False
                LBL_ParamObjectIdentifier.Visible = False
                CMB_ParamObjectIdentifier.Visible = False
                LBL_ParamAux1.Visible = False
                TXT_ParamAux1.Visible = False
                LBL_ParamAux2.Visible = False
                TXT_ParamAux2.Visible = False

                ' A collection shows only the settings group with its name; the type, parameter,
                ' units, identifier and aux fields are hidden.
                Me.LoadIndependentCollectionData()
            Case ParameterDataViewItem.ParametricTypes.Dependent
                LAYOUT_ParameterSettings.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LAYOUT_Distribution.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LBL_ParamType.Visible = True
                CMB_ParamObjectType.Visible = True
                LBL_ParamParameter.Visible = True
                CMB_ParamParameter.Visible = True
                CMB_ParamUnits.Visible = True
                LBL_ParamObjectIdentifier.Visible = True
                CMB_ParamObjectIdentifier.Visible = True
                LBL_ParamAux1.Visible = False
                TXT_ParamAux1.Visible = False
                LBL_ParamAux2.Visible = False
                TXT_ParamAux2.Visible = False

                Me.LoadDependentData()
            Case Else
                Throw New NotImplementedException()
        End Select


        'essentially just used to control if/what parameter object identifier is displayed
        Me.LayoutMinMax()
        ' These run after the type-specific loader, so they see the combos and fields it just
        ' filled.
        Me.LayoutRawDataRowCol()
        Me.LayoutAnalysisParam()
        Me.ParameterObjectIdentifierChanged()
    End Sub

    ''' <summary>
    ''' Fills the panel from the focused independent: object type, identifier label, aux row and
    ''' column, parameter, units, object identifier and distribution, in that order, because each
    ''' list depends on the object type chosen earlier.
    ''' </summary>
    Private Sub LoadIndependentData()
        ' The flag is raised before filling the combos, so their selection change events occur
        ' while it is True.
        _focusChanging = True

        ' Exits when the focused row had no real independent behind it, leaving the flag raised.
        If _focusedIndependent Is Nothing Then Exit Sub
        TXT_ParamName.Text = _focusedIndependent.Name
        ' Independents ask for the object type list with False, dependents with True; the list is
        ' sorted by display text and the current type is selected by its key.
        _apiParamObjComboEnumItems = ComboEnumItem.GetAPIObjComboEnumItems(False)
        CMB_ParamObjectType.DataSource = _apiParamObjComboEnumItems.Values.OrderBy(Function(x)
                                                                                       Return x.Text
                                                                                   End Function).ToList()
        CMB_ParamObjectType.DisplayMember = "Text"
        ' The selection is a lookup by the independent's object type key, so that type must be
        ' among the entries returned by the False call.
        CMB_ParamObjectType.SelectedItem = _apiParamObjComboEnumItems(_focusedIndependent.APIParameter.ObjectType)

        ' The identifier label follows the object category; a category other than analysis, pipe
        ' or junction throws.
        Select Case AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).ParamObjCategory
            Case AFTAPIParameters.APIParamObjCategory.Analysis
                LBL_ParamObjectIdentifier.Text = "Analysis ID"
            Case AFTAPIParameters.APIParamObjCategory.Pipe
                LBL_ParamObjectIdentifier.Text = "Pipe Number"
            Case AFTAPIParameters.APIParamObjCategory.Junction
                LBL_ParamObjectIdentifier.Text = "Junction Number"
            Case Else
                Throw New NotImplementedException()
        End Select

        ' Only transient event data points use the row and column fields; for other types the aux
        ' text boxes keep their previous text.
        If _focusedIndependent.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.TransientEventDataPoint Then
            TXT_ParamAux1.Text = CStr(_focusedIndependent.APIParameter.TransientDataSetRow)
            TXT_ParamAux2.Text = CStr(_focusedIndependent.APIParameter.TransientDataSetCol)
        End If

        ' The check runs after the object type combo and label are already set, so a type that
        ' does not support set leaves those filled when the exception is thrown.
        If Not AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).SupportsSet Then
            Throw New ArgumentException("Given independent does not support input API ops", "_focusedIndependent")
        End If

        ' The parameter list depends on the object type, so it is rebuilt for each focus change
        ' and must be filled before the units are loaded.
        _paramParameterComboEnumItems = ComboEnumItem.GetAPIParameterComboEnumItems(_focusedIndependent.APIParameter.ObjectType)
        CMB_ParamParameter.DataSource = _paramParameterComboEnumItems.Values.OrderBy(Function(x)
                                                                                         Return x.Text
                                                                                     End Function).ToList()
        CMB_ParamParameter.DisplayMember = "Text"
        CMB_ParamParameter.SelectedItem = _paramParameterComboEnumItems(_focusedIndependent.APIParameter.ParameterId)

        Me.LoadParameterUnits()

        ' The identifier list may be Nothing, in which case the identifier combo keeps its
        ' previous data source.
        _paramObjectIdentifier = GetObjectIdentifiers(_focusedIndependent.APIParameter)
        ' Identifiers are sorted by their Index rather than by name, and the current object is
        ' selected by its tag.
        If _paramObjectIdentifier IsNot Nothing Then
            CMB_ParamObjectIdentifier.DataSource = _paramObjectIdentifier.Values.ToList().OrderBy(Function(x)
                                                                                                      Return x.Index
                                                                                                  End Function).ToList()
            CMB_ParamObjectIdentifier.DisplayMember = "Name"
            CMB_ParamObjectIdentifier.SelectedItem = _paramObjectIdentifier(_focusedIndependent.APIParameter.ObjectTag)
        End If

        _distributionComboEnumItems = ComboEnumItem.GetDistributionComboEnumItems()
        CMB_Distribution.DataSource = _distributionComboEnumItems.Values.OrderBy(Function(x)
                                                                                     Return x.Text
                                                                                 End Function).ToList()
        CMB_Distribution.DisplayMember = "Text"
        ' The distribution list is sorted by text and the current type selected, before
        ' LoadDistributionData loads the rest of the distribution fields.
        CMB_Distribution.SelectedItem = _distributionComboEnumItems(_focusedIndependent.Distribution.DistributionType)
        Me.LoadDistributionData()

        _focusChanging = False
    End Sub

    ''' <summary>
    ''' Collections only have a name to show; a drop row without a collection leaves the name box
    ''' unchanged.
    ''' </summary>
    Private Sub LoadIndependentCollectionData()
        If _focusedIndependentCollection Is Nothing Then Exit Sub
        TXT_ParamName.Text = _focusedIndependentCollection.Name
    End Sub

    ''' <summary>
    ''' Same order as for independents, but with no set support check, no aux or distribution
    ''' fields, and with the min or max option set for transient results.
    ''' </summary>
    Private Sub LoadDependentData()
        _focusChanging = True
        If _focusedDependent Is Nothing Then Exit Sub
        TXT_ParamName.Text = _focusedDependent.Name
        ' True selects the object type list used for dependents, so its entries can differ from
        ' those shown for independents.
        _apiParamObjComboEnumItems = ComboEnumItem.GetAPIObjComboEnumItems(True)
        CMB_ParamObjectType.DataSource = _apiParamObjComboEnumItems.Values.OrderBy(Function(x)
                                                                                       Return x.Text
                                                                                   End Function).ToList()

        CMB_ParamObjectType.DisplayMember = "Text"
        CMB_ParamObjectType.SelectedItem = _apiParamObjComboEnumItems(_focusedDependent.APIParameter.ObjectType)

        Select Case AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).ParamObjCategory
            Case AFTAPIParameters.APIParamObjCategory.Analysis
                LBL_ParamObjectIdentifier.Text = "Analysis ID"
            Case AFTAPIParameters.APIParamObjCategory.Pipe
                LBL_ParamObjectIdentifier.Text = "Pipe Number"
            Case AFTAPIParameters.APIParamObjCategory.Junction
                LBL_ParamObjectIdentifier.Text = "Junction Number"
            Case Else
                Throw New NotImplementedException()
        End Select

        ' Only transient parameters use the min or max choice; Maximum checks the Max option and
        ' any other value checks Min.
        If AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).IsTransientParameter Then
            If _focusedDependent.APIParameter.ParameterMinMax = AFTAPIParameters.APISimpleTransientGetResult.MinMax.Maximum Then
                OPT_Max.Checked = True
            Else
                OPT_Min.Checked = True
            End If
        End If

        _paramParameterComboEnumItems = ComboEnumItem.GetAPIParameterComboEnumItems(_focusedDependent.APIParameter.ObjectType)
        CMB_ParamParameter.DataSource = _paramParameterComboEnumItems.Values.OrderBy(Function(x)
                                                                                         Return x.Text
                                                                                     End Function).ToList()
        CMB_ParamParameter.DisplayMember = "Text"
        CMB_ParamParameter.SelectedItem = _paramParameterComboEnumItems(_focusedDependent.APIParameter.ParameterId)

        Me.LoadParameterUnits()

        ' Unlike the independent path, the values are sorted directly without copying to a list
        ' first; the result is the same ordering by Index.
        _paramObjectIdentifier = GetObjectIdentifiers(_focusedDependent.APIParameter)
        If _paramObjectIdentifier IsNot Nothing Then
            CMB_ParamObjectIdentifier.DataSource = _paramObjectIdentifier.Values.OrderBy(Function(x)
                                                                                             Return x.Index
                                                                                         End Function).ToList()
            CMB_ParamObjectIdentifier.DisplayMember = "Name"
            CMB_ParamObjectIdentifier.SelectedItem = _paramObjectIdentifier(_focusedDependent.APIParameter.ObjectTag)
        End If
        _focusChanging = False
    End Sub


End Class
