' Edits design alert groups: a tree lists the existing groups, and an editor area shows the
' selected group's first parameter and a checklist of the objects it covers. Selecting a tree node
' copies the group into FormDesignAlertSet and fills the editor. LoadFlag and
' PreventParamUpdateFlag are held True meanwhile, so the fill is not written back. A user edit
' toggles CHK_UpdateParam, and its handler writes the parameter into both the form copy and the
' manager's group at CurrentDASetIndex, then refreshes the node text. SearchTypedFlag and
' ParamUpdateFlag make the node handler skip reloading while a search or a write-back runs. Option
' Compare Text makes string comparisons with = case-insensitive.
Option Compare Text

Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.ViewInfo
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraBars

Partial Class DesignAlertMgr_Form
    Inherits System.Windows.Forms.Form

    'The following sub handles automatic checking of the Update Parameters checkbox if any of the parameters
    'are dynamically changed.

    Private Sub CHK_UpdateParams_Changed(sender As Object, e As EventArgs) Handles CHK_UpdateParam.CheckedChanged
        ' While True, Tree_ExistingDAs_FocusedNodeChanged skips its reload, so the editor is not
        ' refilled partway through this write-back.
        ParamUpdateFlag = True
        'update the current design alert object and list item.
        If Not FormDesignAlertSet Is Nothing And Not NewAlertFlag And Not LoadFlag Then
            ' Only the first parameter is edited here, and DesignAlertParam is indexed from 1.
            Dim tempNewDA As DesignAlert = FormDesignAlertSet.DesignAlertParam(1)
            'then update the alert.
            If tempNewDA.ObjType = objtypesEnum.objtypeForceSet Then
                ' Force sets always get -3 whatever the range combo shows. For other types, range
                ' index 0 maps to 1 and index 1 maps to 0. On reload, 1 selects index 0 and
                ' anything else, -3 included, selects index 1.
                tempNewDA.MinMax = -3
            Else
                If CMB_ParamRange.SelectedIndex = 0 Then
                    tempNewDA.MinMax = 1
                Else
                    tempNewDA.MinMax = 0
                End If
            End If
            tempNewDA.Parameter = CMB_AvailableDA.RENVEVIAListSelectedValue
            'Add this one to param array and update the node
            tempNewDA.Units = CMB_DAUnits.Text.Trim
            ' An empty value box stores 0 rather than leaving the old value.
            ' Text that is not a number leaves the old value.
            If TXT_DAValue.Text.Length > 0 Then
                Dim parsedValue As Single
                If Single.TryParse(TXT_DAValue.Text, parsedValue) Then tempNewDA.Value = parsedValue
            Else
                tempNewDA.Value = 0
            End If

            ' Stored in both the form's working copy and the manager's group, so later reads from
            ' either see the same parameter.
            FormDesignAlertSet.DesignAlertParam(1) = tempNewDA
            DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).DesignAlertParam(1) = tempNewDA
            DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).DesignAlertParam(1).ObjType = CMB_DAObjectType.RENVEVIAListSelectedValue 'this is a special block to deal with design alerts that are applied to more than one type of object (heat exchangers or pumps)

            'also update the necessary information in the tree view.
            Tree_ExistingDAs.FocusedNode.SetValue(cl_AlertParam, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).DesignAlertParam(1).GetDisplayString)
        End If
        ParamUpdateFlag = False
    End Sub
    'Give the response message for any change in design alert parameters

    Private Sub UpdateParams(sender As Object, e As EventArgs) Handles CMB_AvailableDA.SelectedIndexChanged,
        TXT_DAValue.LostFocus, CMB_ParamRange.SelectedIndexChanged,
        CMB_DAUnits.SelectedIndexChanged

        ' PreventParamUpdateFlag is True while FocusedNodeChanged fills these controls, so
        ' programmatic changes raise no write-back.
        If Not PreventParamUpdateFlag Then
            ' Toggling instead of setting True makes CheckedChanged fire on every edit. The
            ' checkbox state itself means nothing; only the event matters.
            If CHK_UpdateParam.Checked Then CHK_UpdateParam.Checked = False Else CHK_UpdateParam.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Enter is swallowed and focus jumps to the units combo. Leaving the box raises
    ''' TXT_DAValue.LostFocus, which runs UpdateParams and commits the typed value.
    ''' </summary>
    Private Sub TXT_DAValue_Enter(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TXT_DAValue.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            CMB_DAUnits.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the object checklist from AllObjArray, filtered by the search text. When
    ''' OPT_DisplayPipes_Selected is on, it also keeps only objects the current group already uses.
    ''' Every listed item is then checked or unchecked from the group's membership.
    ''' </summary>
    Private Sub Search_LSTShowPipesJcts_TextChanged(sender As Object, e As System.EventArgs) Handles Search_LSTShowPipesJcts.TextChanged
        Dim PipeIndex As Integer
        ' Makes FocusedNodeChanged skip its reload while the list is rebuilt.
        SearchTypedFlag = True
        Dim CurrentSearchText As String = CType(Search_LSTShowPipesJcts, DevExpress.XtraEditors.TextEdit).Text
        Dim SearchedItems As New List(Of AFTListItem)
        LST_ShowPipesJcts.BindStart()
        LST_ShowPipesJcts.BindEnd()
        If CurrentSearchText = "" Then
            For Each RetrievedItem As AFTListItem In AllObjArray
                If OPT_DisplayPipes_Selected.Checked = True Then
                    Dim tempDA As DesignAlertGroup = DesignAlertMgr.DesignAlertSet(CurrentDASetIndex)
                    If tempDA.IsObjectIndexUsed(RetrievedItem.Value) Then LST_ShowPipesJcts.RENVEVIAListAdd(RetrievedItem.Name, RetrievedItem.Value)
                Else
                    LST_ShowPipesJcts.RENVEVIAListAdd(RetrievedItem.Name, RetrievedItem.Value)
                End If
            Next
        Else
            'separately gather the searched items into the list
            For Each RetrievedItem As AFTListItem In AllObjArray
                ' Both sides are upper-cased, so "p12" matches an item named "Pipe P12". An empty
                ' search takes the other branch and lists everything.
                If RetrievedItem.Name.ToUpper.Contains(CurrentSearchText.ToUpper) Then SearchedItems.Add(RetrievedItem)
            Next
            For Each SearchItem As AFTListItem In SearchedItems
                If OPT_DisplayPipes_Selected.Checked = True Then
                    Dim tempDA As DesignAlertGroup = DesignAlertMgr.DesignAlertSet(CurrentDASetIndex)
                    If tempDA.IsObjectIndexUsed(SearchItem.Value) Then LST_ShowPipesJcts.RENVEVIAListAdd(SearchItem.Name, SearchItem.Value)
                Else
                    LST_ShowPipesJcts.RENVEVIAListAdd(SearchItem.Name, SearchItem.Value)
                End If
            Next
            SearchTypedFlag = True
        End If
        ' Check marks come from the group, not from the previous list, so an item hidden and shown
        ' again by the filter keeps its true state.
        For ItemNumber As Integer = 0 To LST_ShowPipesJcts.Items.Count - 1
            PipeIndex = CType(LST_ShowPipesJcts.Items(ItemNumber), AFTListItem).Value
            If DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).IsObjectIndexUsed(PipeIndex) Then LST_ShowPipesJcts.SetItemChecked(ItemNumber, True) Else LST_ShowPipesJcts.SetItemChecked(ItemNumber, False)
        Next
        UpdateObjTotalLabel()
        ' Cleared on every path, so later node changes load normally.
        SearchTypedFlag = False
        ' Puts focus back in the search box so typing can continue after the list is rebuilt.
        CType(Search_LSTShowPipesJcts, DevExpress.XtraEditors.TextEdit).Focus()


    End Sub

    Private Sub Tree_ExistingDAs_NodeCellStyle(sender As Object, e As GetCustomNodeCellStyleEventArgs) Handles Tree_ExistingDAs.NodeCellStyle
        ' Only the focused node gets the highlight colours; other nodes keep the default
        ' appearance.
        If e.Node Is Tree_ExistingDAs.FocusedNode Then
            e.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            e.Appearance.ForeColor = Color.Black
        End If
    End Sub

    Private Sub Tree_ExistingDAs_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles Tree_ExistingDAs.FocusedNodeChanged
        ' Both flags are raised before any control changes, because filling the combos and text
        ' box raises the UpdateParams handlers.
        LoadFlag = True
        PreventParamUpdateFlag = True
        Dim counter As Integer
        If Not SearchTypedFlag And Not ParamUpdateFlag Then
            ' No focused node, for example after the tree is cleared, disables editing and the
            ' object list.
            If Tree_ExistingDAs.FocusedNode Is Nothing Then
                FRM_EditDA.Enabled = False
                LST_ShowPipesJcts.Enabled = False
                Search_LSTShowPipesJcts.Enabled = False
            Else
                'change the value of the current index.
                Dim tempDAGroup As DesignAlertGroup = CType(Tree_ExistingDAs.FocusedNode.GetValue(cl_AlertObject), DesignAlertGroup)
                Dim NumDAs As Integer = ComponentData.DesignAlertMgr.DesignAlertSet.Count
                ' Looks up the manager's 1-based index by DASetID. If no set matches,
                ' CurrentDASetIndex keeps its previous value.
                For counter = 1 To NumDAs

                    If ComponentData.DesignAlertMgr.DesignAlertSet(counter).DASetID = tempDAGroup.DASetID Then
                        CurrentDASetIndex = counter
                        Exit For
                    End If
                Next counter
                'Now that we have the proper index, load the necessary info into the tree and form.
                'first set the movement buttons properly
                SetMovementButtonStates()
                BTN_DeleteDesignAlert.Enabled = True
                BTN_DuplicateAlert.Enabled = True
                ' The editor works on a fresh copy of the node's group rather than on the group
                ' object stored in the node.
                FormDesignAlertSet = New DesignAlertGroup
                FormDesignAlertSet.CopyMeFrom(tempDAGroup, False, False)
                EnableControlsInContainer(Me, FRM_EditDA, True, False, True)
                FillDAEditArea(CurrentDASetIndex)
                LST_ShowPipesJcts.Enabled = True
                Search_LSTShowPipesJcts.Enabled = True

                PreventParamUpdateFlag = True
                CMB_DAObjectType.RENVEVIAListSetSelectedItem(CInt(FormDesignAlertSet.DASetObjType), True)
                ' Parameter controls are filled only when the group has at least one parameter.
                ' Otherwise they keep whatever the previous selection left in them.
                If tempDAGroup.NumDesignAlertParams > 0 Then
                    Dim tempAlert As DesignAlert = FormDesignAlertSet.DesignAlertParam(1)
                    If tempAlert.MinMax = 1 Then
                        CMB_ParamRange.SelectedIndex = 0
                    Else
                        CMB_ParamRange.SelectedIndex = 1
                    End If

                    TXT_DAValue.Text = CType(tempAlert.Value, String)
                    CMB_AvailableDA.RENVEVIAListSetSelectedItem(tempAlert.Parameter, True)

                    'This ensures that the unit combo box is updated properly.
                    CMB_DAUnits.RENVEVIAListSetSelectedItem(tempAlert.Units, True)
                End If
            End If
        End If
        ' Both flags are cleared on every path, including when the reload was skipped.
        PreventParamUpdateFlag = False
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Builds a SuperToolTip for the tree cell under the mouse; its text depends on the column hit.
    ''' </summary>
    Private Sub Tree_ExistingDAs_ToolTipController_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles Tree_ExistingDAs_ToolTipController.GetActiveObjectInfo
        Dim toolTipText As String = Nothing
        If e.SelectedControl Is Tree_ExistingDAs Then
            Dim hitinfo As TreeListHitInfo = Tree_ExistingDAs.CalcHitInfo(e.ControlMousePosition)
            Dim info As Object = New TreeListCellToolTipInfo(hitinfo.Node, hitinfo.Column, Nothing)
            ' info is declared as Object, so .Node is resolved late-bound. The handler leaves
            ' without a tooltip when the cursor is not over a node.
            If info.Node Is Nothing Then Exit Sub
            Select Case hitinfo.Column.Name

                Case cl_AlertName.Name
                    toolTipText = CStr(hitinfo.Node.GetValue(cl_AlertName))
                Case cl_AlertParam.Name
                    toolTipText = CStr(hitinfo.Node.GetValue(cl_AlertParam))
                Case cl_ObjPic.Name
                    ' For example, a pump group listing 3 objects shows "Alert applied to 3
                    ' pumps."
                    toolTipText = "Alert applied to " & hitinfo.Node.GetValue(cl_NumObjs) & " " & GetToolTipObjTypeString(hitinfo) & "."
            End Select

            'the following code generates the tooltip box
            Dim st As New SuperToolTip()
            Dim item As New ToolTipItem()
            item.Text = toolTipText
            st.Items.Add(item)
            st.MaxWidth = 450
            Dim ContInfo As New ToolTipControlInfo(info, "")
            ContInfo.SuperTip = st
            ContInfo.ToolTipType = ToolTipType.SuperTip
            e.Info = ContInfo
        End If

    End Sub

    ''' <summary>
    ''' Maps the group's object type to a noun, then adds "s" unless exactly one object is listed: 0
    ''' gives "pipes", 1 gives "pipe", 2 gives "pipes".
    ''' </summary>
    Private Function GetToolTipObjTypeString(hitinfo As TreeListHitInfo) As String
        Dim tempDAGroup As DesignAlertGroup = CType(hitinfo.Node.GetValue(cl_AlertObject), DesignAlertGroup)
        'First, get the base object type string
        Select Case tempDAGroup.DASetObjType
            Case objtypesEnum.objtypePipe
                GetToolTipObjTypeString = "pipe"
            Case objtypesEnum.objtypeJct
                GetToolTipObjTypeString = "junction"
            Case objtypesEnum.objtypePumpSummary
                GetToolTipObjTypeString = "pump"
            Case objtypesEnum.objtypeValveSummary
                GetToolTipObjTypeString = "valve"
            Case objtypesEnum.objtypeHexSummary
                GetToolTipObjTypeString = "heat exchanger"
            Case objtypesEnum.objtypeTankSummary
                GetToolTipObjTypeString = "tank"
            Case objtypesEnum.objtypeForceSet
                GetToolTipObjTypeString = "force"
        End Select
        'check if plural - i.e. number of listed objects 0 or >1
        If tempDAGroup.NumObjectsListed > 1 Or tempDAGroup.NumObjectsListed = 0 Then GetToolTipObjTypeString = GetToolTipObjTypeString & "s"

    End Function

    ''' <summary>
    ''' Returns the toolbar icon for an object type; types not listed return Nothing.
    ''' </summary>
    Private Function GetObjTypePic(objtype As objtypesEnum) As Image
        Select Case objtype
            Case objtypesEnum.objtypePipe
                GetObjTypePic = My.Resources.toolboxDrawpipe
            Case objtypesEnum.objtypeJct
                GetObjTypePic = My.Resources.OptSumry_Junction_2
            Case objtypesEnum.objtypePumpSummary
                GetObjTypePic = My.Resources.ocPumps32
            Case objtypesEnum.objtypeValveSummary
                GetObjTypePic = My.Resources.ocValve32
            Case objtypesEnum.objtypeHexSummary
                GetObjTypePic = My.Resources.ocHEX32
            Case objtypesEnum.objtypeTankSummary
                GetObjTypePic = My.Resources.ocRes32
            Case objtypesEnum.objtypeForceSet
                GetObjTypePic = My.Resources.ocForce32
        End Select
    End Function

    Private Sub BTN_DeleteAllAlerts_Click(sender As Object, e As EventArgs) Handles BTN_DeleteAllAlerts.Click
        ' DeleteFlag stays True for the whole bulk delete and is cleared only after the tree and
        ' controls are reset.
        DeleteFlag = True
        Dim returnval As System.Windows.Forms.DialogResult
        Dim Message As String
        ' With no sets, this only shows a warning and the tree is left as it is.
        If DesignAlertMgr.NumDesignAlertSets < 1 Then
            Message = "There are no Design Alerts to delete."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            Message = "You are about to delete all existing Design Alerts. Are you sure you want to do this?"
            returnval = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, 0)
            ' The confirm dialog defaults to Button2 (No), so pressing Enter does not delete
            ' everything.
            If returnval = DialogResult.No Then Exit Sub
            ' The count is read once before the loop, so the loop bound does not change as sets
            ' are deleted.
            Dim NumAlerts As Integer = DesignAlertMgr.NumDesignAlertSets
            Dim counter As Integer
            For counter = 1 To NumAlerts
                DesignAlertMgr.DeleteDesignAlert(counter)
            Next counter
            ' Index 0 marks that no set is current.
            CurrentDASetIndex = 0
            Tree_ExistingDAs.ClearNodes()
            ' The editor area is disabled and the object list emptied, since no group remains to
            ' edit.
            EnableControlsInContainer(Me, FRM_EditDA, False, False, True)
            LST_ShowPipesJcts.BindStart()
            LST_ShowPipesJcts.BindEnd()
            BTN_DeleteDesignAlert.Enabled = False
            BTN_MoveDownInList.Enabled = False
            BTN_MoveUpInList.Enabled = False
            BTN_DuplicateAlert.Enabled = False
            DeleteFlag = False
        End If

    End Sub

    Private Sub BTN_DuplicateAlert_Click(sender As Object, e As EventArgs) Handles BTN_DuplicateAlert.Click
        DuplicateFlag = True
        ' The create handler gets a dummy sender and Nothing event args, so DuplicateFlag is the
        ' only sign it receives that this is a copy.
        BTN_CreateDesignAlert_Click(New Object, Nothing)
    End Sub

    ''' <summary>
    ''' Two form-usage values with fixed integers 0 and 1.
    ''' </summary>
    Private Enum DAFormUsageEnum As Integer
        formusageNormal = 0
        formusageFromOutputWindow = 1
    End Enum
End Class
