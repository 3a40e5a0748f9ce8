' Shows a parametric study's variables in a tree and edits them, along with the study's run mode
' and run time limit. The selected study's independents are either single entries or groups with
' children, and it also has dependents. They are flattened into _treeData as ParameterDataViewItem
' rows linked by ID and ParentID, and bound to a DevExpress TreeList under two fixed root rows.
' Toolbar actions change the study model and store which entry to focus in the study's LastFocused
' values. They then call LoadTreeData, which rebuilds the rows and restores scroll, focus, the
' parameter controls and the run-count label. Drag-over checks which row types may be dropped onto
' which.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.ViewInfo
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports VB = Microsoft.VisualBasic

Partial Friend Class AS_ParametricStudyUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds the heat exchanger link manager that OPT_ModeRun_CheckedChanged reads and switches
    ''' off. It must be set before that handler runs outside a study load, because the handler
    ''' dereferences it without a check.
    ''' </summary>
    Friend Property SolutionUtilitiesData As AnalysisSetup.SolutionUtilitiesData

#Region " ** CONTROL EVENTS ** "

    ''' <summary>
    ''' Writes the run time limit to the selected study only when the text parses, under the current
    ''' culture, as a Single greater than zero. For example "0", "-2" or "abc" leave the stored
    ''' limit unchanged and show the undefined icon with a tooltip. The _loadingStudy check keeps
    ''' the handler from writing while the control is being filled from a study.
    ''' </summary>
    Private Sub TXT_TimeLimit_TextChanged(sender As Object, e As System.EventArgs) Handles TXT_TimeLimit.TextChanged
        If _loadingStudy Then Exit Sub
        Dim f As Single
        If Single.TryParse(TXT_TimeLimit.Text, f) AndAlso f > 0 Then
            HideControlUndefinedIcon(TXT_TimeLimit)
            _paramManager.SelectedStudy.RunTimeLimit = f
        Else
            ShowControlUndefinedIcon(TXT_TimeLimit, System.Windows.Forms.ArrowDirection.Right, ToolTip, "Run Time Limit must be a positive number.")
        End If
    End Sub

    ''' <summary>
    ''' If cross-app heat exchanger linking is active when Run is turned on, the user is asked
    ''' first. Yes enables the parametric run and switches linking off. No keeps the run disabled
    ''' and checks the Ignore option instead. Any other change, including Run being unchecked, just
    ''' copies OPT_ModeRun.Checked into RunParametric.
    ''' </summary>
    Private Sub OPT_ModeRun_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_ModeRun.CheckedChanged
        If _loadingStudy Then Exit Sub
        If SolutionUtilitiesData.HeatExchangerLinkManager.RunCrossAppHXLinking AndAlso OPT_ModeRun.Checked Then
            If ShowMessage("Heat Exchanger Linking is currently enabled. Running a Parametric Study will disable it. Do you want to continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                _paramManager.RunParametric = True
                SolutionUtilitiesData.HeatExchangerLinkManager.RunCrossAppHXLinking = False
            Else
                _paramManager.RunParametric = False
                OPT_ModeIgnore.Checked = True
            End If
        Else
            _paramManager.RunParametric = OPT_ModeRun.Checked
        End If
    End Sub

    ''' <summary>
    ''' Stores the unit as the combo's displayed text, not its index.
    ''' </summary>
    Private Sub CMB_TimeLimitUnits_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_TimeLimitUnits.SelectedIndexChanged
        If _loadingStudy Then Exit Sub
        _paramManager.SelectedStudy.RunTimeLimitUnits = CMB_TimeLimitUnits.Text
    End Sub
#End Region


#Region " ** TREE METHODS ** "

    ''' <summary>
    ''' Binds _treeData as a self-referencing list. KeyFieldName and ParentFieldName turn the flat
    ''' rows into a hierarchy, and RootValue makes rows whose ParentID equals ROOT_ID the top level.
    ''' </summary>
    Private Sub ConfigureTree()
        ' Images are picked by position in TREE_Variables_GetStateImage: 0 for independent, 1 for
        ' dependent, and 2 for the linked icon used for groups. The select list holds only the
        ' undefined marker at index 0.
        TREE_Variables.StateImageList = New ImageCollection()
        TREE_Variables.SelectImageList = New ImageCollection()
        CType(TREE_Variables.StateImageList, ImageCollection).AddImage(My.Resources.independent_variable)
        CType(TREE_Variables.StateImageList, ImageCollection).AddImage(My.Resources.dependent_variable)
        CType(TREE_Variables.StateImageList, ImageCollection).AddImage(My.Resources.independent_linked_variable)
        CType(TREE_Variables.SelectImageList, ImageCollection).AddImage(My.Resources.aft16_AnalysisSetup_Undefined)

        TREE_Variables.KeyFieldName = "ID"
        TREE_Variables.ParentFieldName = "ParentID"
        TREE_Variables.DataSource = _treeData
        TREE_Variables.ViewStyle = TreeListViewStyle.TreeList

        TREE_Variables.OptionsBehavior.ReadOnly = True
        TREE_Variables.OptionsBehavior.Editable = False
        TREE_Variables.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.CellFocus Or DevExpress.XtraTreeList.DrawFocusRectStyle.RowFocus
        TREE_Variables.RootValue = ROOT_ID

        ' Columns are looked up by field name after DataSource is set above. Only Name stays
        ' visible; the other fields stay bound for the image and style handlers, which read them
        ' through GetValue.
        Dim colName = TREE_Variables.Columns("Name")
        Dim colParamType = TREE_Variables.Columns("ParametricType")
        Dim colIsDefined = TREE_Variables.Columns("IsDefined")
        Dim colPrimaryIndex = TREE_Variables.Columns("PrimaryIndex")
        Dim colChildIndex = TREE_Variables.Columns("ChildIndex")
        Dim colShowExpanded = TREE_Variables.Columns("ShowExpanded")

        colName.Visible = True
        colParamType.Visible = False
        colIsDefined.Visible = False
        colPrimaryIndex.Visible = False
        colChildIndex.Visible = False
        colShowExpanded.Visible = False
    End Sub

    ''' <summary>
    ''' Updates one row's Name and IsDefined from the study model without rebuilding the tree, then
    ''' refreshes the run count and the bound data. _focusChanging is saved first and restored at
    ''' the end.
    ''' </summary>
    Private Sub RefreshTreeDataItem(item As ParameterDataViewItem)
        Dim wasFocChanging = _focusChanging
        _loadingTree = True
        ' Root rows have no model entry, so they return before anything is read.
        Select Case item.ParametricType
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                Return

            Case ParameterDataViewItem.ParametricTypes.Independent, ParameterDataViewItem.ParametricTypes.IndependentChild
                ' LoadTreeData gives a single independent row ChildIndex 0, so both single and
                ' child rows resolve to a child parameter of the collection at PrimaryIndex.
                Dim p = _paramManager.SelectedStudy.Independents(item.PrimaryIndex).Children(item.ChildIndex)
                item.Name = p.Name
                item.IsDefined = p.IsDefined
                ' Editing a child can change whether its group is defined, so the parent group
                ' row, found through the child's ParentID key, is refreshed too.
                If item.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild Then
                    Dim pc = _paramManager.SelectedStudy.Independents(item.PrimaryIndex)
                    Dim pitem = CType(TREE_Variables.GetDataRecordByNode(TREE_Variables.FindNodeByKeyID(item.ParentID)), ParameterDataViewItem)
                    pitem.IsDefined = pc.IsDefined
                End If

            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                Dim p = _paramManager.SelectedStudy.Independents(item.PrimaryIndex)
                item.Name = p.Name
                item.IsDefined = p.IsDefined

            Case ParameterDataViewItem.ParametricTypes.Dependent
                Dim p = _paramManager.SelectedStudy.Dependents(item.PrimaryIndex)
                item.Name = p.Name
                item.IsDefined = p.IsDefined

            Case Else
                Throw New NotImplementedException()
        End Select

        RefreshRunCountLabel()
        TREE_Variables.RefreshDataSource()

        _loadingTree = False
        _focusChanging = wasFocChanging
    End Sub

    ''' <summary>
    ''' The run count is the product of each independent entry's first-child evaluation count;
    ''' entries with 3 and 5 evaluations give 3 × 5 = 15 runs. With no independents the product
    ''' stays 1. The label is blank when no study is selected or the study is not defined.
    ''' </summary>
    Private Sub RefreshRunCountLabel()
        If _paramManager.SelectedStudy IsNot Nothing AndAlso _paramManager.SelectedStudy.IsDefined(False) Then
            Dim totalCount = 1
            For Each param In _paramManager.SelectedStudy.Independents
                totalCount *= param.Children(0).Distribution.ActualEvalCount
            Next
            LBL_RunsRequired.Text = "This study requires " & totalCount.ToString & " model runs."
        Else
            LBL_RunsRequired.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Callers change the model and the LastFocused values first, then call this to rebuild every
    ''' row. Nothing happens while _focusChanging is set. _loadingTree stays True until the rebuild
    ''' has finished.
    ''' </summary>
    Private Sub LoadTreeData()
        If _focusChanging Then Exit Sub
        _loadingTree = True
        ' The top visible row is captured before Clear so the view can scroll back to the same
        ' place after the rebuild.
        Dim topNode As Integer = TREE_Variables.TopVisibleNodeIndex

        _treeData.Clear()

        ' The two root rows use keys -1 and -2, which every independent and dependent row names as
        ' its ParentID. They are added in this order, and SelectLastFocusedNode relies on it when
        ' it reads Nodes(0) as the independents and Nodes(1) as the dependents.
        _treeData.Add(New ParameterDataViewItem() With {
            .ID = -1,
            .PrimaryIndex = -1,
            .ParentID = ROOT_ID,
            .Name = "Independent Variables",
            .ParametricType = ParameterDataViewItem.ParametricTypes.RootIndependent
        })

        _treeData.Add(New ParameterDataViewItem() With {
            .ID = -2,
            .PrimaryIndex = -2,
            .ParentID = ROOT_ID,
            .Name = "Dependent Variables",
            .ParametricType = ParameterDataViewItem.ParametricTypes.RootDependent
        })

        ' Keys for real rows count up from 0 across independents, group children and then
        ' dependents. For a single independent A, a group B with two children and one dependent D:
        ' A=0, B=1, B's children 2 and 3 with ParentID 1, and D=4 with ParentID -2.
        Dim i As Integer = 0
        For index = 0 To _paramManager.SelectedStudy.Independents.Count - 1
            Dim item = _paramManager.SelectedStudy.Independents(index)
            ' An entry flagged ShowOnlyFirstChild becomes one Independent row built from its first
            ' child. Otherwise it becomes a group row followed by one row per child.
            If item.ShowOnlyFirstChild Then
                _treeData.Add(New ParameterDataViewItem() With {
                    .ID = i,
                    .ParentID = -1,
                    .PrimaryIndex = index,
                    .ChildIndex = 0,
                    .Name = item.Children(0).Name,
                    .ParametricType = ParameterDataViewItem.ParametricTypes.Independent,
                    .IsDefined = item.Children(0).IsDefined()
                })
                i += 1
            Else
                _treeData.Add(New ParameterDataViewItem() With {
                    .ID = i,
                    .ParentID = -1,
                    .PrimaryIndex = index,
                    .ChildIndex = -1,
                    .Name = item.Name,
                    .ParametricType = ParameterDataViewItem.ParametricTypes.IndependentCollection,
                    .IsDefined = item.IsDefined,
                    .ShowExpanded = item.ShowExpanded
                })

                ' The group's key is kept before incrementing so each child row can point back to
                ' it.
                Dim parentID = i
                i += 1

                For childIndex = 0 To item.Children.Count - 1
                    _treeData.Add(New ParameterDataViewItem() With {
                        .ID = i,
                        .ParentID = parentID,
                        .PrimaryIndex = index,
                        .ChildIndex = childIndex,
                        .Name = item.Children(childIndex).Name,
                        .ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild,
                        .IsDefined = item.Children(childIndex).IsDefined()
                    })
                    i += 1
                Next
            End If
        Next

        For index = 0 To _paramManager.SelectedStudy.Dependents.Count - 1
            Dim item = _paramManager.SelectedStudy.Dependents(index)
            _treeData.Add(New ParameterDataViewItem() With {
                .ID = i,
                .ParentID = -2,
                .PrimaryIndex = index,
                .ChildIndex = -1,
                .Name = item.Name,
                .ParametricType = ParameterDataViewItem.ParametricTypes.Dependent,
                .IsDefined = item.IsDefined
            })
            i += 1
        Next

        ' ConfigureTree runs after the rows exist so its column lookups find the bound fields.
        ConfigureTree()
        TREE_Variables.DataSource = _treeData
        TREE_Variables.RefreshDataSource()

        TREE_Variables.Refresh()
        TREE_Variables.TopVisibleNodeIndex = topNode

        ' SelectLastFocusedNode sets _focusedItem, so it must run before LoadParameterControls
        ' reads it.
        SelectLastFocusedNode()
        LoadParameterControls(_focusedItem)
        RefreshRunCountLabel()

        _loadingTree = False
    End Sub

    ''' <summary>
    ''' Focuses the row that matches the study's LastFocusedIsIndependent, LastFocusedPrimaryIndex
    ''' and LastFocusedChildIndex, and re-expands groups whose ShowExpanded is set. flag records a
    ''' match so later rows cannot take focus.
    ''' </summary>
    Private Sub SelectLastFocusedNode()
        Dim flag = False

        If TREE_Variables.Nodes.Count > 0 Then
            ' Every row under the independents root is visited even after a match, so each
            ' expanded group is restored.
            For Each n As TreeListNode In TREE_Variables.Nodes(0).Nodes
                Dim item = CType(TREE_Variables.GetDataRecordByNode(n), ParameterDataViewItem)
                If item IsNot Nothing AndAlso item.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentCollection AndAlso item.ShowExpanded Then
                    n.Expand(False)
                End If

                If Not flag AndAlso _paramManager.SelectedStudy.LastFocusedIsIndependent Then
                    If item IsNot Nothing AndAlso item.PrimaryIndex = _paramManager.SelectedStudy.LastFocusedPrimaryIndex Then
                        ' Inside the matching entry, the child with the stored ChildIndex is
                        ' preferred. A single independent has no child nodes, so it, and a group
                        ' with no matching child, get the entry row itself.
                        For Each c As TreeListNode In n.Nodes
                            Dim cItem = CType(TREE_Variables.GetDataRecordByNode(c), ParameterDataViewItem)
                            If cItem IsNot Nothing AndAlso cItem.ChildIndex = _paramManager.SelectedStudy.LastFocusedChildIndex Then
                                TREE_Variables.FocusedNode = c
                                flag = True
                                Exit For
                            End If
                        Next

                        If Not flag Then
                            TREE_Variables.FocusedNode = n
                            flag = True
                        End If
                    End If
                End If
            Next

            ' Dependents are matched on PrimaryIndex alone, and the scan stops at the first hit.
            For Each n As TreeListNode In TREE_Variables.Nodes(1).Nodes
                Dim item = CType(TREE_Variables.GetDataRecordByNode(n), ParameterDataViewItem)
                If Not flag AndAlso Not _paramManager.SelectedStudy.LastFocusedIsIndependent Then
                    If item IsNot Nothing AndAlso item.PrimaryIndex = _paramManager.SelectedStudy.LastFocusedPrimaryIndex Then
                        TREE_Variables.FocusedNode = n
                        flag = True
                        Exit For
                    End If
                End If
            Next
        End If

        If Not flag Then
            ' The fallback when no stored index matches, for example after a delete: the
            ' Independent Variables row, whose key (not node Id) is -1.
            TREE_Variables.FocusedNode = TREE_Variables.FindNodeByKeyID(-1)
        End If

        ' _focusedItem is left unchanged when the focused node has no data record.
        Dim focusedItem = CType(TREE_Variables.GetDataRecordByNode(TREE_Variables.FocusedNode), ParameterDataViewItem)
        If focusedItem Is Nothing Then Exit Sub
        _focusedItem = focusedItem
    End Sub

    ''' <summary>
    ''' The index picks from the StateImageList filled in ConfigureTree; root rows get -1 and show
    ''' no state image.
    ''' </summary>
    Private Sub TREE_Variables_GetStateImage(sender As Object, e As DevExpress.XtraTreeList.GetStateImageEventArgs) Handles TREE_Variables.GetStateImage
        Select Case CType(e.Node.GetValue("ParametricType"), ParameterDataViewItem.ParametricTypes)
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                e.NodeImageIndex = 2
            Case ParameterDataViewItem.ParametricTypes.Dependent
                e.NodeImageIndex = 1
            Case ParameterDataViewItem.ParametricTypes.Independent
                e.NodeImageIndex = 0
            Case ParameterDataViewItem.ParametricTypes.IndependentChild
                e.NodeImageIndex = 0
            Case Else
                e.NodeImageIndex = -1
        End Select
    End Sub

    ''' <summary>
    ''' Shows the undefined marker, SelectImageList index 0, on any non-root row whose IsDefined is
    ''' False. Root rows and defined rows get no image.
    ''' </summary>
    Private Sub TREE_Variables_GetSelectImage(sender As Object, e As DevExpress.XtraTreeList.GetSelectImageEventArgs) Handles TREE_Variables.GetSelectImage
        Dim isDefined As Boolean = CBool(e.Node.GetValue("IsDefined"))
        Dim pType = CType(e.Node.GetValue("ParametricType"), ParameterDataViewItem.ParametricTypes)
        If (pType = ParameterDataViewItem.ParametricTypes.IndependentCollection OrElse pType = ParameterDataViewItem.ParametricTypes.Dependent OrElse pType = ParameterDataViewItem.ParametricTypes.Independent OrElse pType = ParameterDataViewItem.ParametricTypes.IndependentChild) AndAlso Not isDefined Then
            e.NodeImageIndex = 0
        Else
            e.NodeImageIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Level 0 holds only the two root rows, so their names are drawn bold; the selected row gets a
    ''' light blue background.
    ''' </summary>
    Private Sub TREE_Variables_NodeCellStyle(sender As Object, e As GetCustomNodeCellStyleEventArgs) Handles TREE_Variables.NodeCellStyle
        If e.Column.FieldName = "Name" AndAlso e.Node.Level = 0 Then
            e.Appearance.FontStyleDelta = FontStyle.Bold
        End If

        If e.Node.IsSelected Then
            e.Appearance.BackColor = Color.LightBlue
        End If
    End Sub

    Private Sub TSB_NewIndependent_Click(sender As Object, e As System.EventArgs) Handles TSB_NewIndependent.Click
        AddIndependent()
    End Sub

    Private Sub TSB_NewGroup_Click(sender As Object, e As System.EventArgs) Handles TSB_NewGroup.Click
        AddIndependentGroup()
    End Sub

    Private Sub TSB_NewDependent_Click(sender As Object, e As System.EventArgs) Handles TSB_NewDependent.Click
        AddDependent()
    End Sub

    ''' <summary>
    ''' Blanks the auxiliary, start, stop, count and distribution-control boxes; AddIndependent
    ''' calls it before creating its entry.
    ''' </summary>
    Private Sub ClearParameterTextboxes()
        TXT_ParamAux1.Text = ""
        TXT_ParamAux2.Text = ""
        TXT_Start.Text = ""
        TXT_Stop.Text = ""
        TXT_Count.Text = ""
        TXT_DistributionControlValue.Text = ""
    End Sub

    ''' <summary>
    ''' Duplicates the focused entry in the model, stores where the copy should be focused, then
    ''' rebuilds the tree. The name box is focused with its text selected so the copy can be renamed
    ''' straight away. Root rows are ignored.
    ''' </summary>
    Private Sub TSB_Duplicate_Click(sender As Object, e As System.EventArgs) Handles TSB_Duplicate.Click
        Dim item = CType(TREE_Variables.GetDataRecordByNode(TREE_Variables.FocusedNode), ParameterDataViewItem)
        Select Case item.ParametricType
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                Exit Sub
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                _paramManager.SelectedStudy.DuplicateCollection(item.PrimaryIndex, False)
                _paramManager.SelectedStudy.LastFocusedIsIndependent = True
                _paramManager.SelectedStudy.LastFocusedPrimaryIndex = item.PrimaryIndex + 1 '+----Focuses on the duplicated param by index
            Case ParameterDataViewItem.ParametricTypes.Independent
                _paramManager.SelectedStudy.DuplicateCollection(item.PrimaryIndex, True)
                _paramManager.SelectedStudy.LastFocusedIsIndependent = True
                _paramManager.SelectedStudy.LastFocusedPrimaryIndex = item.PrimaryIndex + 1 '+----Focuses on the duplicated param by index
            ' A duplicated child stays inside the same group, so the primary index is kept and
            ' only the child index moves on by one.
            Case ParameterDataViewItem.ParametricTypes.IndependentChild
                _paramManager.SelectedStudy.Independents(item.PrimaryIndex).DuplicateChildParam(item.ChildIndex)
                _paramManager.SelectedStudy.LastFocusedIsIndependent = True
                _paramManager.SelectedStudy.LastFocusedPrimaryIndex = item.PrimaryIndex
                _paramManager.SelectedStudy.LastFocusedChildIndex = item.ChildIndex + 1 '+----Focuses on the duplicated param by index
            Case ParameterDataViewItem.ParametricTypes.Dependent
                _paramManager.SelectedStudy.DuplicateDependent(item.PrimaryIndex)
                _paramManager.SelectedStudy.LastFocusedIsIndependent = False
                _paramManager.SelectedStudy.LastFocusedPrimaryIndex = item.PrimaryIndex + 1 '+----Focuses on the duplicated param by index
            Case Else
                Throw New System.NotImplementedException
        End Select

        LoadTreeData()

        TXT_ParamName.Focus()
        TXT_ParamName.SelectAll()
    End Sub

    ''' <summary>
    ''' Removes the focused entry from the model and rebuilds. Focus is first set on a root row. The
    ''' rebuild then refocuses from the unchanged LastFocused values, which can land on the entry
    ''' that moved into the removed slot, or fall back to the Independent Variables row when nothing
    ''' matches.
    ''' </summary>
    Private Sub TSB_Delete_Click(sender As Object, e As System.EventArgs) Handles TSB_Delete.Click
        Dim item = CType(TREE_Variables.GetDataRecordByNode(TREE_Variables.FocusedNode), ParameterDataViewItem)
        Select Case item.ParametricType
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                Exit Sub
            ' A single independent and a group are each one element of Independents, so removing a
            ' group removes all its children with it.
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection, ParameterDataViewItem.ParametricTypes.Independent
                _paramManager.SelectedStudy.Independents.RemoveAt(item.PrimaryIndex)
                TREE_Variables.FocusedNode = TREE_Variables.FindNodeByKeyID(-1)
            Case ParameterDataViewItem.ParametricTypes.IndependentChild
                _paramManager.SelectedStudy.Independents(item.PrimaryIndex).Children.RemoveAt(item.ChildIndex)
                TREE_Variables.FocusedNode = TREE_Variables.FindNodeByKeyID(-1)
            Case ParameterDataViewItem.ParametricTypes.Dependent
                _paramManager.SelectedStudy.Dependents.RemoveAt(item.PrimaryIndex)
                TREE_Variables.FocusedNode = TREE_Variables.FindNodeByKeyID(-2)
            Case Else
                Throw New System.NotImplementedException
        End Select

        LoadTreeData()
    End Sub

    ''' <summary>
    ''' After confirmation both lists are emptied, and the rebuilt tree holds only the two root
    ''' rows.
    ''' </summary>
    Private Sub TSB_DeleteAll_Click(sender As Object, e As EventArgs) Handles TSB_DeleteAll.Click
        If ShowMessage("Are you sure you want to delete all parameters?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _paramManager.SelectedStudy.Independents.Clear()
            _paramManager.SelectedStudy.Dependents.Clear()
            LoadTreeData()
        End If
    End Sub

    ''' <summary>
    ''' The new entry is expected at the end of Independents, so the last index is stored as the
    ''' focus target before LoadTreeData reads it.
    ''' </summary>
    Private Sub AddIndependent()
        ClearParameterTextboxes()
        _paramManager.SelectedStudy.AddNewChildlessIndependent(GetNextAvailableParamName(ParameterDataViewItem.ParametricTypes.Independent))
        _paramManager.SelectedStudy.LastFocusedIsIndependent = True
        _paramManager.SelectedStudy.LastFocusedPrimaryIndex = _paramManager.SelectedStudy.Independents.Count - 1
        LoadTreeData()
        TXT_ParamName.Focus()
        TXT_ParamName.SelectAll()
    End Sub

    ''' <summary>
    ''' Creates an empty group and stores the last independent index as the focus target before the
    ''' rebuild.
    ''' </summary>
    Private Sub AddIndependentGroup()
        _paramManager.SelectedStudy.AddNewEmptyIndependentCollection(GetNextAvailableParamName(ParameterDataViewItem.ParametricTypes.IndependentCollection))
        _paramManager.SelectedStudy.LastFocusedIsIndependent = True
        _paramManager.SelectedStudy.LastFocusedPrimaryIndex = _paramManager.SelectedStudy.Independents.Count - 1
        LoadTreeData()
        TXT_ParamName.Focus()
        TXT_ParamName.SelectAll()
    End Sub

    ''' <summary>
    ''' LastFocusedIsIndependent is False, so SelectLastFocusedNode searches the dependents root for
    ''' the last dependent index.
    ''' </summary>
    Private Sub AddDependent()
        _paramManager.SelectedStudy.AddNewDependent(GetNextAvailableParamName(ParameterDataViewItem.ParametricTypes.Dependent))
        _paramManager.SelectedStudy.LastFocusedIsIndependent = False
        _paramManager.SelectedStudy.LastFocusedPrimaryIndex = _paramManager.SelectedStudy.Dependents.Count - 1
        LoadTreeData()
        TXT_ParamName.Focus()
        TXT_ParamName.SelectAll()
    End Sub

    ''' <summary>
    ''' Builds a default name that does not clash within the scope of the requested type. Group
    ''' names are compared with other groups, single independents with the first-child names of
    ''' single entries, children within the group given by collectionIndex, and dependents with all
    ''' dependents. List.Contains makes the comparison case-sensitive.
    ''' </summary>
    Private Function GetNextAvailableParamName(viewItemType As ParameterDataViewItem.ParametricTypes, Optional collectionIndex As Integer = -1) As String
        Dim proposedName As String
        Dim existingNames As New List(Of String)
        Select Case viewItemType
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                Throw New InvalidOperationException
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                proposedName = "New Independent Group"
                For Each paramCollection In _paramManager.SelectedStudy.Independents
                    If Not paramCollection.ShowOnlyFirstChild Then existingNames.Add(paramCollection.Name)
                Next
            Case ParameterDataViewItem.ParametricTypes.Independent
                proposedName = "New Independent"
                For Each paramCollection In _paramManager.SelectedStudy.Independents
                    If paramCollection.ShowOnlyFirstChild Then existingNames.Add(paramCollection.Children(0).Name)
                Next
            Case ParameterDataViewItem.ParametricTypes.IndependentChild
                ' Child names are compared only within their group, so a group index is required.
                If collectionIndex < 0 Then Throw New ArgumentException("collectionIndex")
                proposedName = "New Independent Child"
                For Each param In _paramManager.SelectedStudy.Independents(collectionIndex).Children
                    existingNames.Add(param.Name)
                Next
            Case ParameterDataViewItem.ParametricTypes.Dependent
                proposedName = "New Dependent"
                For Each param In _paramManager.SelectedStudy.Dependents
                    existingNames.Add(param.Name)
                Next
            Case Else
                Throw New NotImplementedException
        End Select

        ' The base name is tried first, then suffixes 1 to 99. With "New Dependent" and "New
        ' Dependent 1" taken, pass 1 rejects the base name, pass 2 rejects "New Dependent 1", and
        ' pass 3 returns "New Dependent 2". If every tried name is taken, the base name is
        ' returned as is.
        Dim newName = proposedName
        For i As Integer = 1 To 100
            If Not existingNames.Contains(newName) Then
                Return newName
            End If
            newName = proposedName & " " & i.ToString
        Next

        Return proposedName
    End Function

#End Region

    ''' <summary>
    ''' Sets the drag effect from the tree node carried in the drag data; data that is not a
    ''' TreeListNode gives no drop.
    ''' </summary>
    Private Sub TREE_Variables_DragOver(sender As Object, e As DragEventArgs) Handles TREE_Variables.DragOver
        Dim dragNode = TryCast(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
        e.Effect = GetDragOverEffect(dragNode)
    End Sub

    ''' <summary>
    ''' Hit-tests the current mouse position, converted from screen to tree coordinates, to find the
    ''' row under the cursor. Empty space or a missing drag node means no drop; otherwise
    ''' IsDragAllowed chooses between Move and None.
    ''' </summary>
    Private Function GetDragOverEffect(dragNode As TreeListNode) As DragDropEffects
        If dragNode Is Nothing Then Return DragDropEffects.None

        Dim targetNode As TreeListNode
        Dim hitPoint As Point = TREE_Variables.PointToClient(MousePosition)
        Dim info As TreeListHitInfo = TREE_Variables.CalcHitInfo(hitPoint)

        targetNode = info.Node
        If targetNode Is Nothing Then Return DragDropEffects.None

        Dim dragItem = CType(TREE_Variables.GetDataRecordByNode(dragNode), ParameterDataViewItem)
        Dim targetItem = CType(TREE_Variables.GetDataRecordByNode(targetNode), ParameterDataViewItem)

        ' IIf returns Object, so the chosen value is converted back to DragDropEffects on return.
        Return IIf(IsDragAllowed(dragItem, targetItem), DragDropEffects.Move, DragDropEffects.None)
    End Function

    ''' <summary>
    ''' A row can never be dropped on itself, and root rows cannot be dragged. A group may go onto a
    ''' single independent or another group but not onto a child row. Single independents and
    ''' children may go onto any independent row, and dependents only onto dependents. Root rows are
    ''' never valid targets, since no case accepts their types.
    ''' </summary>
    Private Function IsDragAllowed(dragItem As ParameterDataViewItem, targetItem As ParameterDataViewItem) As Boolean
        Dim dragType = dragItem.ParametricType
        Dim targetType = targetItem.ParametricType

        If dragItem.ID = targetItem.ID Then
            Return False
        End If

        Select Case dragType
            Case ParameterDataViewItem.ParametricTypes.RootDependent, ParameterDataViewItem.ParametricTypes.RootIndependent
                Return False
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                Return targetType = ParameterDataViewItem.ParametricTypes.Independent OrElse targetType = ParameterDataViewItem.ParametricTypes.IndependentCollection
            Case ParameterDataViewItem.ParametricTypes.Independent, ParameterDataViewItem.ParametricTypes.IndependentChild
                Return targetType = ParameterDataViewItem.ParametricTypes.Independent OrElse targetType = ParameterDataViewItem.ParametricTypes.IndependentCollection OrElse targetType = ParameterDataViewItem.ParametricTypes.IndependentChild
            Case ParameterDataViewItem.ParametricTypes.Dependent
                Return targetType = ParameterDataViewItem.ParametricTypes.Dependent
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

End Class
