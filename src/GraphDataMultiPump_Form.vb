' Drives a tree-list panel where the user picks pumps to graph and, for each pump, which curve
' categories to plot (catalog, corrected, correction, full, min, AOR, POR). AddPumps rebuilds the
' rows from a tag-to-name dictionary and carries each pump's earlier check states over through
' GetPumps. EnableCheckboxes decides which category cells apply to a row, with Nothing marking a
' cell as not applicable, and which columns are shown. In multi-select mode rows carry checkboxes
' and a composite row tagged 99999999 is appended; in single mode CheckMulti makes the row checks
' follow the selection. Callers read choices through GetPumps, GetPump or GetCompositeItem,
' restore saved ones with loadPumps and check them with ValidateMe, and Changed is raised after
' clicks, focus moves, validation and mode changes.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraTreeList.Nodes

Friend Class GraphDataMultiPump_Form
    ''' <summary>
    ''' Raised after the checked pumps or plot options may have changed, so the owner can redraw the
    ''' graph.
    ''' </summary>
    Friend Event Changed()
    Private bSelectMultiple As Boolean
    ''' <summary>
    ''' Tag of the last selected row, recorded by CheckMulti so that AddPumps can select the same
    ''' pump again after it rebuilds the rows.
    ''' </summary>
    Private SelectedTag As Integer
    ''' <summary>
    ''' True only while AddPumps is rebuilding the rows; CheckMulti returns at once while it is set,
    ''' so focus changes during the rebuild do not reset checks or raise Changed.
    ''' </summary>
    Private Adding As Boolean
    ''' <summary>
    ''' Switches between checkbox mode, where many rows can be ticked, and single mode, where one
    ''' focused row is the choice. Tree multi-select stays off in both modes, because the row
    ''' checkboxes carry the multiple choice.
    ''' </summary>
    Friend Property SelectMultiple() As Boolean
        Get
            Return bSelectMultiple
        End Get
        Set(ByVal value As Boolean)
            bSelectMultiple = value
            ' Multi mode clears every row check and turns off the focused-row highlight, so only
            ' the checkboxes show what is chosen.
            If bSelectMultiple Then
                tvw.OptionsSelection.MultiSelect = False
                tvw.OptionsView.ShowCheckBoxes = True
                For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
                    Node.Checked = False
                Next
                tvw.OptionsSelection.EnableAppearanceFocusedRow = False
                tvw.OptionsSelection.EnableAppearanceFocusedCell = False
                tvw.Appearance.FocusedCell.BackColor = Nothing
                tvw.Appearance.FocusedCell.ForeColor = Nothing
            Else
                tvw.OptionsSelection.MultiSelect = False
                tvw.OptionsView.ShowCheckBoxes = False
                ' Single mode checks and focuses the first row, if there is one, so that a choice
                ' exists at once; the focus move also runs CheckMulti through FocusedNodeChanged.
                If tvw.Nodes.Count > 0 Then
                    tvw.Nodes(0).Checked = True
                    tvw.FocusedNode = tvw.Nodes(0)
                    tvw.Nodes(0).Selected = True
                End If
                tvw.OptionsSelection.EnableAppearanceFocusedRow = False
                tvw.OptionsSelection.EnableAppearanceFocusedCell = True
                tvw.Appearance.FocusedCell.BackColor = SystemColors.Highlight
                tvw.Appearance.FocusedCell.ForeColor = SystemColors.HighlightText
            End If
            RaiseEvent Changed()
        End Set
    End Property
    ''' <summary>
    ''' Returns the tag of the focused row. If no row is focused it focuses the first row first,
    ''' which is a visible side effect of reading the property. With no rows it returns Nothing,
    ''' which an Integer receives as 0.
    ''' </summary>
    Friend ReadOnly Property SelectedPumpTag() As Integer
        Get
            If tvw.FocusedNode Is Nothing Then
                If tvw.Nodes.Count > 0 Then
                    tvw.FocusedNode = tvw.Nodes(0)
                    Return tvw.FocusedNode.GetValue(clTag)
                Else
                    Return Nothing
                End If
            Else
                Return tvw.FocusedNode.GetValue(clTag)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The composite row is found by its tag on the last row. It sits last because AddPumps walks a
    ''' SortedDictionary in ascending key order and 99999999 is larger than the other tags.
    ''' </summary>
    Friend Sub SetCompositeText(ByVal txt As String)
        If tvw.Nodes.Count > 0 Then
            If tvw.Nodes(tvw.Nodes.Count - 1).GetValue(clTag) = 99999999 Then
                tvw.Nodes(tvw.Nodes.Count - 1).SetValue(clPump, "Composite  (All)  (" & txt & ")")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Skipped in the designer, so the owner's handlers do not run while the form is being
    ''' designed.
    ''' </summary>
    Public Sub RaiseChangedEvent()
        If Me.DesignMode Then Exit Sub
        RaiseEvent Changed()
    End Sub
    Friend Enum GetPumpsEnum
        Selected
        Checked
        All
    End Enum
    ''' <summary>
    ''' The outer test admits only checked rows unless All is asked for, so Selected and Checked
    ''' return the same rows. Cells holding Nothing (not applicable) are read as False. With
    ''' ExcludeComposite, any row tagged 99999999 or with index 0 is left out. Example: three
    ''' checked rows plus a checked composite row with ExcludeComposite True gives three pumps.
    ''' </summary>
    Friend Function GetPumps(ByVal Selection As GetPumpsEnum, Optional ByVal ExcludeComposite As Boolean = False) As GraphMultiPumps
        Dim oReturn As New GraphMultiPumps
        For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
            If Node.Checked Or Selection = GetPumpsEnum.All Then
                Dim oPump As New GraphMultiPump
                oPump.Tag = Node.GetValue(clTag)
                oPump.index = Node.GetValue(clIndex)
                oPump.show = Node.Checked
                oPump.showCatalog = If(Node.GetValue(clCatalog) Is Nothing, False, Node.GetValue(clCatalog))
                oPump.showCorrected = If(Node.GetValue(clCorrected) Is Nothing, False, Node.GetValue(clCorrected))
                oPump.showCorrection = If(Node.GetValue(clCorrection) Is Nothing, False, Node.GetValue(clCorrection))
                oPump.showFull = If(Node.GetValue(clFull) Is Nothing, False, Node.GetValue(clFull))
                oPump.ShowMin = If(Node.GetValue(clMin) Is Nothing, False, Node.GetValue(clMin))
                oPump.showAOR = If(Node.GetValue(clAOR) Is Nothing, False, Node.GetValue(clAOR))
                oPump.showPOR = If(Node.GetValue(clPOR) Is Nothing, False, Node.GetValue(clPOR))
                If ExcludeComposite And (oPump.Tag = 99999999 Or oPump.index = 0) Then
                    'dont add
                ElseIf Selection = GetPumpsEnum.All Or Selection = GetPumpsEnum.Checked Then
                    oReturn.Add(oPump)
                ElseIf Selection = GetPumpsEnum.Selected And (Node.Selected Or Node.Checked) Then
                    oReturn.Add(oPump)
                Else
                    'dont add
                End If
            End If
        Next
        Return oReturn
    End Function
    ''' <summary>
    ''' Reads the first row whose tag matches, copying its cells as they are, without the
    ''' Nothing-to-False mapping that GetPumps uses. If no row matches, it returns a pump with tag
    ''' 0, index 0 and every flag False, so callers never receive Nothing.
    ''' </summary>
    Friend Function GetPump(ByVal tag As Integer) As GraphMultiPump
        For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
            If Node.GetValue(clTag) = tag Then
                Dim oPump As New GraphMultiPump
                oPump.Tag = Node.GetValue(clTag)
                oPump.index = Node.GetValue(clIndex)
                oPump.show = Node.Checked
                oPump.showCatalog = Node.GetValue(clCatalog)
                oPump.showCorrected = Node.GetValue(clCorrected)
                oPump.showCorrection = Node.GetValue(clCorrection)
                oPump.showFull = Node.GetValue(clFull)
                oPump.ShowMin = Node.GetValue(clMin)
                oPump.showAOR = Node.GetValue(clAOR)
                oPump.showPOR = Node.GetValue(clPOR)
                Return oPump
            End If
        Next
        Dim oReturn As New GraphMultiPump
        oReturn.Tag = 0
        oReturn.index = 0
        oReturn.show = False
        oReturn.showAOR = False
        oReturn.showCatalog = False
        oReturn.showCorrected = False
        oReturn.showCorrection = False
        oReturn.showFull = False
        oReturn.ShowMin = False
        oReturn.showPOR = False
        Return oReturn
    End Function
    ''' <summary>
    ''' Only the catalog and corrected cells are read from the composite row; index is forced to 0
    ''' and the other flags to False, since EnableCheckboxes never makes those cells selectable on
    ''' that row. Without a composite row, it returns the same all-False pump that GetPump uses.
    ''' </summary>
    Friend Function GetCompositeItem() As GraphMultiPump
        For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
            If Node.GetValue(clTag) = 99999999 Then
                Dim oPump As New GraphMultiPump
                oPump.Tag = Node.GetValue(clTag)
                oPump.index = 0
                oPump.show = Node.Checked
                oPump.showCatalog = Node.GetValue(clCatalog)
                oPump.showCorrected = Node.GetValue(clCorrected)
                oPump.showCorrection = False
                oPump.showFull = False
                oPump.ShowMin = False
                oPump.showAOR = False
                oPump.showPOR = False
                Return oPump
            End If
        Next
        Dim oReturn As New GraphMultiPump
        oReturn.Tag = 0
        oReturn.index = 0
        oReturn.show = False
        oReturn.showAOR = False
        oReturn.showCatalog = False
        oReturn.showCorrected = False
        oReturn.showCorrection = False
        oReturn.showFull = False
        oReturn.ShowMin = False
        oReturn.showPOR = False
        Return oReturn
    End Function
    ''' <summary>
    ''' Rebuilds every row. The current choices are taken with GetPumps(All) before the clear, so a
    ''' pump that stays in the list keeps its checks and a new pump starts with all of its options
    ''' on.
    ''' </summary>
    Friend Function AddPumps(ByVal lst As Generic.SortedDictionary(Of Integer, String))
        Me.SuspendLayout()
        Adding = True
        Dim SelNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            Dim ActivePumps = GetPumps(GetPumpsEnum.All)
            tvw.Nodes.Clear()
            tvw.BeginUpdate()
            If SelectMultiple Then
                ' This adds the composite entry into the caller's dictionary itself. Its large key
                ' puts it last in the loop below.
                lst.Add(99999999, "Composite (All)")
            End If
            For Each number In lst.Keys
                Dim tag As Integer = number
                ' This local is not used afterwards; the row index stored in the tree comes from
                ' JctIndexFromTag.
                Dim index As Integer = tvw.Nodes.Count
                Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tvw.Nodes.Add(lst(tag))
                If tag = SelectedTag Then SelNode = newNode
                newNode.SetValue(clTag, tag)
                newNode.SetValue(clIndex, Workspace_Mod.JctIndexFromTag(tag))
                newNode.SetValue(clPump, lst(tag))
                Dim Existing As Boolean = False
                Dim ExistingPump As GraphMultiPump = Nothing
                ' When tags repeat in the snapshot, the last match wins.
                For Each ActivePump In ActivePumps
                    If ActivePump.Tag = tag Then
                        ExistingPump = ActivePump
                    End If
                Next
                ' New pumps start checked with every option True. EnableCheckboxes then replaces
                ' options that do not apply with Nothing and sets the column visibility.
                If ExistingPump Is Nothing Then
                    newNode.Checked = True
                    newNode.SetValue(clAOR, True)
                    newNode.SetValue(clCatalog, True)
                    newNode.SetValue(clCorrected, True)
                    newNode.SetValue(clCorrection, True)
                    newNode.SetValue(clFull, True)
                    newNode.SetValue(clMin, True)
                    newNode.SetValue(clPOR, True)
                    EnableCheckboxes(Workspace_Mod.JctIndexFromTag(tag), newNode)
                Else
                    EnableCheckboxes(Workspace_Mod.JctIndexFromTag(tag), newNode)
                    newNode.Checked = ExistingPump.show
                    ' EnableCheckboxes runs before the restore; restored values go only into
                    ' visible cells it left applicable (not Nothing).
                    RestoreCell(newNode, clAOR, ExistingPump.showAOR)
                    RestoreCell(newNode, clCatalog, ExistingPump.showCatalog)
                    RestoreCell(newNode, clCorrected, ExistingPump.showCorrected)
                    RestoreCell(newNode, clCorrection, ExistingPump.showCorrection)
                    RestoreCell(newNode, clFull, ExistingPump.showFull)
                    RestoreCell(newNode, clMin, ExistingPump.ShowMin)
                    RestoreCell(newNode, clPOR, ExistingPump.showPOR)
                End If
            Next
        Catch ex As Exception
        Finally
            tvw.EndUpdate()
            Adding = False
            ' Selects the row whose tag matches SelectedTag again. If that pump is gone, nothing
            ' is selected.
            If SelNode Is Nothing Then
            Else
                SelNode.Selected = True
            End If
            CheckMulti()
            Me.ResumeLayout()
        End Try
    End Function
    ''' <summary>
    ''' Writes a restored value only into a cell that is applicable (not Nothing) and in a visible
    ''' column, so hidden or not-applicable options are left as EnableCheckboxes set them.
    ''' </summary>
    Private Sub RestoreCell(ByVal nd As TreeListNode, ByVal col As DevExpress.XtraTreeList.Columns.TreeListColumn, ByVal value As Boolean)
        If nd.GetValue(col) IsNot Nothing AndAlso col.Visible Then nd.SetValue(col, value)
    End Sub
    ''' <summary>
    ''' Sets up one row's option cells. For a real pump (idx &gt; 0) it reads the pump's settings: a
    ''' piping group of "None" makes corrected and correction not applicable, a Speed of 1 makes
    ''' full not applicable, and a positive MinPumpSpeed enables min. Rows with idx 0 or less are
    ''' set up as the composite row. Column visibility is shared by the whole tree, so the row set
    ''' up last decides which columns show.
    ''' </summary>
    Public Sub EnableCheckboxes(ByVal idx As Integer, ByVal nd As DevExpress.XtraTreeList.Nodes.TreeListNode)
        If idx > 0 Then
            Dim oJct As JunctionCommon = JctObj(idx)
            nd.SetValue(clCatalog, True)
            If oJct.JPump.PipingGroup = "None" Then
                nd.SetValue(clCorrected, Nothing)
                nd.SetValue(clCorrection, Nothing)
            Else
                nd.SetValue(clCorrected, True)
                nd.SetValue(clCorrection, True)
            End If
            If oJct.JPump.Speed = 1 Then
                nd.SetValue(clFull, Nothing)
            Else
                nd.SetValue(clFull, True)
            End If
            If oJct.JPump.MinPumpSpeed > 0 Then
                nd.SetValue(clMin, True)
            Else
                nd.SetValue(clMin, Nothing)
            End If
        Else
            ' The composite row starts with exactly one of catalog and corrected ticked, chosen by
            ' EnableMisaVoFeatures.
            If EnableMisaVoFeatures Then
                nd.SetValue(clCatalog, False)
                nd.SetValue(clCorrected, True)
            Else
                nd.SetValue(clCatalog, True)
                nd.SetValue(clCorrected, False)
            End If
            nd.SetValue(clCorrection, Nothing)
            nd.SetValue(clFull, Nothing)
            nd.SetValue(clMin, Nothing)
            nd.SetValue(clAOR, Nothing)
            nd.SetValue(clPOR, Nothing)
        End If
        ' Selected index 3 of the graph form's curve-type combo shows only the catalog column,
        ' captioned CRV. Writing False into the hidden cells also replaces any Nothing there, so
        ' those cells become applicable with value False.
        If FORMGraphData.cmb_PvSCurveType.SelectedIndex = 3 Then
            clCatalog.Visible = True
            clCatalog.Caption = "CRV"
            clCatalog.ToolTip = "Plot Pump Curve"
            clCorrected.Visible = False
            nd.SetValue(clCorrected, False)
            clCorrection.Visible = False
            nd.SetValue(clCorrection, False)
            clFull.Visible = False
            nd.SetValue(clFull, False)
            clMin.Visible = False
            nd.SetValue(clMin, False)
            clAOR.Visible = False
            nd.SetValue(clAOR, False)
            clPOR.Visible = False
            nd.SetValue(clPOR, False)
        Else
            ' Without the index-3 choice, EnableMisaVoFeatures decides between the full
            ' CAT/corrected/correction layout and the CRV layout, which hides corrected and
            ' correction.
            If EnableMisaVoFeatures Then
                clCatalog.Visible = True
                clCatalog.Caption = "CAT"
                clCatalog.ToolTip = "Plot Catalog"
                clCorrected.Visible = True
                clCorrection.Visible = True
                clFull.Visible = True
                clMin.Visible = True
                clAOR.Visible = True
                clPOR.Visible = True
            Else
                clCatalog.Visible = True
                clCatalog.Caption = "CRV"
                clCatalog.ToolTip = "Plot Curve"
                clCorrected.Visible = False
                nd.SetValue(clCorrected, False)
                clCorrection.Visible = False
                nd.SetValue(clCorrection, False)
                clFull.Visible = True
                clMin.Visible = True
                clAOR.Visible = True
                clPOR.Visible = True
            End If
        End If
        ' Runs for every row and every layout, so AOR and POR are always hidden and False on exit.
        ' This overrides the visibility set above and also replaces the composite row's Nothing in
        ' these two cells.
        clAOR.Visible = False
        nd.SetValue(clAOR, False)
        clPOR.Visible = False
        nd.SetValue(clPOR, False)
    End Sub
    ''' <summary>
    ''' Posts the check editor's value into the cell as soon as it changes, then moves focus to the
    ''' pump column so the editor closes and the next click on a check cell starts a new edit.
    ''' </summary>
    Private Sub chkEditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPOR.EditValueChanged, chkCatalog.EditValueChanged, chkCorrected.EditValueChanged, chkCorrection.EditValueChanged, chkFull.EditValueChanged, chkMin.EditValueChanged, chkAOR.EditValueChanged
        Me.tvw.PostEditor()
        Me.tvw.FocusedColumn = clPump
    End Sub
    ''' <summary>
    ''' Runs before an option cell changes. A cell whose old value is Nothing keeps Nothing, so
    ''' not-applicable options cannot be ticked.
    ''' </summary>
    Private Sub chkAOR_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles chkAOR.EditValueChanging, chkCatalog.EditValueChanging, chkCorrected.EditValueChanging, chkCorrection.EditValueChanging, chkFull.EditValueChanging, chkMin.EditValueChanging, chkPOR.EditValueChanging
        Dim chk As DevExpress.XtraEditors.CheckEdit = sender
        If e.OldValue Is Nothing Then
            e.NewValue = Nothing
            Me.tvw.FocusedColumn = clPump
        Else
            ' On the composite row (index 0), catalog and corrected act as a pair where exactly
            ' one is ticked: clicking either one always leaves it True and clears the other. For
            ' example, clicking a ticked catalog cell keeps catalog True instead of clearing it.
            If Me.tvw.FocusedColumn.Name = Me.clCatalog.Name And tvw.FocusedNode.GetValue(clIndex) = 0 Then
                e.NewValue = True
                tvw.FocusedNode.SetValue(clCatalog, True)
                tvw.FocusedNode.SetValue(clCorrected, False)
            ElseIf Me.tvw.FocusedColumn.Name = Me.clCorrected.Name And tvw.FocusedNode.GetValue(clIndex) = 0 Then
                e.NewValue = True
                tvw.FocusedNode.SetValue(clCorrected, True)
                tvw.FocusedNode.SetValue(clCatalog, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies saved choices to the current rows by matching tags; saved pumps with no row are
    ''' ignored. Cells that are Nothing are not written, so saved values never turn on an option
    ''' that does not apply.
    ''' </summary>
    Friend Function loadPumps(ByVal lst As List(Of GraphMultiPump))
        For Each Node As TreeListNode In tvw.Nodes
            Dim tag As Integer = Node.GetValue(clTag)
            For Each item In lst
                If tag = item.Tag Then
                    Node.Checked = item.show
                    If Node.GetValue(clAOR) IsNot Nothing Then
                        Node.SetValue(clAOR, item.showAOR)
                    End If
                    If Node.GetValue(clCatalog) IsNot Nothing Then
                        Node.SetValue(clCatalog, item.showCatalog)
                    End If
                    If Node.GetValue(clCorrected) IsNot Nothing Then
                        Node.SetValue(clCorrected, item.showCorrected)
                    End If
                    If Node.GetValue(clCorrection) IsNot Nothing Then
                        Node.SetValue(clCorrection, item.showCorrection)
                    End If
                    If Node.GetValue(clFull) IsNot Nothing Then
                        Node.SetValue(clFull, item.showFull)
                    End If
                    If Node.GetValue(clMin) IsNot Nothing Then
                        Node.SetValue(clMin, item.ShowMin)
                    End If
                    If Node.GetValue(clPOR) IsNot Nothing Then
                        Node.SetValue(clPOR, item.showPOR)
                    End If
                    ' In single mode (checkboxes hidden) the checked row is also focused, which
                    ' through FocusedNodeChanged and CheckMulti makes it the selection.
                    If Node.Checked And Not tvw.OptionsView.ShowCheckBoxes Then tvw.FocusedNode = Node
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Returns True when the choices can be plotted and otherwise sets an error icon on the tree.
    ''' When multi mode is on and the composite row (the last row) is checked, it only asks that at
    ''' least one other row is checked. Every other case goes to the per-row plot check below.
    ''' </summary>
    Public Function ValidateMe() As Boolean
        Dim HasChecked As Boolean = False
        If SelectMultiple Then
            If tvw.Nodes.Count > 0 Then
                HasChecked = tvw.Nodes(tvw.Nodes.Count - 1).Checked
            End If
        End If
        Dim hasCategory As Boolean = False
        Dim hasPlot As Boolean = False
        ErrorProvider1.Clear()
        ' The negative padding draws the error icon inside the tree's top-left corner.
        Me.ErrorProvider1.SetIconAlignment(tvw, ErrorIconAlignment.TopLeft)
        Me.ErrorProvider1.SetIconPadding(tvw, -20)
        Me.tvw.ClearColumnErrors()
        If SelectMultiple And HasChecked Then
            If tvw.Nodes(tvw.Nodes.Count - 1).Checked Then
                Dim HasCheckedRows As Boolean = False
                ' Stops at Count - 2 so that the composite row, which is last, is not counted.
                For i As Integer = 0 To tvw.Nodes.Count - 2
                    If tvw.Nodes(i).Checked Then
                        HasCheckedRows = True
                    End If
                Next
                If HasCheckedRows Then
                    'good to go
                    Return True
                Else
                    Dim ErrMessage As String = "Pump selection required."
                    Me.ErrorProvider1.SetError(tvw, ErrMessage)
                    Return False
                End If
            End If
        Else
            ' Each checked row with a nonzero index needs at least one ticked option; unchecked
            ' rows pass. The loop stops at the first failing row with hasCategory False. Otherwise
            ' hasCategory holds the result for the last row it tested. Option cells holding
            ' Nothing are read as not ticked.
            For Each node As TreeListNode In tvw.Nodes
                If node.GetValue(clIndex) = 0 Then
                    'any selection okay ...
                Else
                    If node.Checked Then
                        hasCategory = False
                        If node.GetValue(clCatalog) Then hasCategory = True
                        If node.GetValue(clCorrected) Then hasCategory = True
                        If node.GetValue(clCorrection) Then hasCategory = True
                        If node.GetValue(clAOR) Then hasCategory = True
                        If node.GetValue(clPOR) Then hasCategory = True
                        If node.GetValue(clFull) Then hasCategory = True
                        If node.GetValue(clMin) Then hasCategory = True
                    Else
                        hasCategory = True
                    End If

                    If hasCategory Then
                        'okay
                    Else
                        Exit For
                    End If
                End If
            Next
            ' With no checked row at all, validation fails even when every row passed the loop.
            If tvw.GetAllCheckedNodes.Count = 0 Then hasCategory = False
            If hasCategory Then
                'okay
            Else
                Dim ErrMessage As String = "Pump selection and plot selection required."
                Me.ErrorProvider1.SetError(tvw, ErrMessage)
                ' hasPlot is set True only on failure, so the return value is its negation.
                hasPlot = True
            End If
            Return Not hasPlot
        End If
    End Function
    Private Sub tvw_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles tvw.AfterCheckNode
        If e.Node.GetValue(clIndex) = 0 Then
            If EnableMisaVoFeatures Then
                'Skip ( both catalog and corrected must or can be selected)
            Else
                ' Checking the composite row also ticks catalog unless EnableMisaVoFeatures is
                ' set; unchecking it leaves catalog as it is.
                If e.Node.Checked Then
                    e.Node.SetValue(clCatalog, e.Node.Checked)
                End If
            End If
        Else
            'allow
        End If
    End Sub
    Private Sub tvw_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles tvw.CellValueChanged
        tvw.PostEditor()
    End Sub
    ''' <summary>
    ''' A click can change checks or focus, so the tree is resized and the owner is told.
    ''' </summary>
    Private Sub tvw_Click(sender As Object, e As System.EventArgs) Handles tvw.Click
        ResizeTree()
        RaiseChangedEvent()
    End Sub
    ''' <summary>
    ''' Sizes the tree to show at most six rows with no scrolling. It adds the heights of visible
    ''' rows 0 to 5, using 18 pixels for a row without row info, then the column header height and 2
    ''' more, with a minimum of 40. Example: three 18-pixel rows and a 20-pixel header give 54 + 20
    ''' + 2 = 76. With ten rows only six are counted, and the rest scroll. The form's client height
    ''' is then set to match the tree.
    ''' </summary>
    Public Sub ResizeTree()
        ' Without a parent there is no layout to suspend, so nothing is resized.
        If Me.Parent Is Nothing Then Exit Sub
        Me.Parent.SuspendLayout()
        Dim iPadding As Integer = 0
        Dim iHeight As Integer = 0
        Dim iLastIdx As Integer = tvw.Nodes.Count - 1
        If iLastIdx > 5 Then iLastIdx = 5
        For i As Integer = 0 To iLastIdx
            Dim nd As TreeListNode = tvw.GetNodeByVisibleIndex(i)
            Dim ri As RowInfo = tvw.ViewInfo.RowsInfo.Item(nd)
            If ri Is Nothing Then
                iHeight += 18
            Else
                iHeight += ri.Bounds.Height
            End If
        Next
        iHeight += (tvw.ViewInfo.ViewRects.ColumnPanel.Height + iPadding)
        If Not tvw.Height = iHeight + 2 Then
            tvw.Height = iHeight + 2
        End If
        If tvw.Height < 40 Then tvw.Height = 40
        Me.ClientSize = New System.Drawing.Size(Me.ClientRectangle.Width, tvw.Height)
        Me.Parent.ResumeLayout()
    End Sub
    Friend Sub tvw_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles tvw.Layout
        ' Layout passes for the tree's own scroll bars, recognised by type name, do not trigger a
        ' resize; nor does the designer.
        If TypeName(e.AffectedControl) = "VTLScrollBar" Or TypeName(e.AffectedControl) = "HTLScrollBar" Then Exit Sub
        If Me.DesignMode Then
            Exit Sub
        End If
        ResizeTree()
    End Sub
    ''' <summary>
    ''' Gives a tooltip only on pump-name cells. Real pumps show their name and piping group, and
    ''' the composite row shows its text. The cell-based key makes the tooltip update when the mouse
    ''' moves to another cell. Any other column returns without setting e.Info, so no tooltip shows.
    ''' </summary>
    Friend Sub toolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        If TypeOf e.SelectedControl Is TreeList Then
            Dim tree As TreeList = CType(e.SelectedControl, TreeList)
            Dim info As TreeListHitInfo = tree.CalcHitInfo(e.ControlMousePosition)
            If info.HitInfoType = HitInfoType.Cell Then
                Dim objectKey As Object = New TreeListCellToolTipInfo(info.Node, info.Column, Nothing)
                Dim sText As String = ""
                Select Case info.Column.Name
                    Case clPump.Name
                        Dim idx As Integer = info.Node.GetValue(clIndex)
                        If idx > 0 Then
                            sText = "Pump: " & info.Node.GetValue(clPump).ToString & vbNewLine & _
                                    "Group: " & JctObj(idx).JPump.PipingGroup
                        Else
                            sText = info.Node.GetValue(clPump).ToString
                        End If
                    Case Else
                        Exit Sub
                End Select
                e.Info = New ToolTipControlInfo(objectKey, sText)
            End If
        End If
    End Sub
    ''' <summary>
    ''' In single mode the checks are rebuilt to match the selection: all rows are unchecked first,
    ''' then the selected row is checked, so exactly the selected row ends up checked. In both modes
    ''' the selected row's tag is saved in SelectedTag, the last selected row winning, for the next
    ''' AddPumps.
    ''' </summary>
    Public Sub CheckMulti()
        If Adding Then Exit Sub
        If Not SelectMultiple Then
            For Each nd As TreeListNode In tvw.Nodes
                nd.Checked = False
            Next
            For Each nd As TreeListNode In tvw.Nodes
                If nd.Selected Then nd.Checked = True
            Next
        End If
        For Each nd As TreeListNode In tvw.Nodes
            If nd.Selected Then SelectedTag = nd.GetValue(clTag)
        Next
        RaiseChangedEvent()
    End Sub
    Private Sub tvw_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvw.FocusedNodeChanged
        Me.CheckMulti()
    End Sub

    Private Sub tvw_Validated(sender As Object, e As System.EventArgs) Handles tvw.Validated
        RaiseChangedEvent()
    End Sub

    ''' <summary>
    ''' A click on a column header (not on a cell) toggles that whole column through CheckRows.
    ''' </summary>
    Private Sub tvw_MouseClick(sender As Object, e As MouseEventArgs) Handles tvw.MouseClick
        Dim hitinfo As TreeListHitInfo = tvw.CalcHitInfo(e.Location)
        If hitinfo.HitInfoType = DevExpress.XtraTreeList.HitInfoType.Column Then
            CheckRows(hitinfo.Column)
        End If
    End Sub
    ''' <summary>
    ''' Toggles a whole option column by majority. Only applicable cells are counted; if more than
    ''' half of them are ticked all are cleared, otherwise all are ticked. Example: five rows, one
    ''' Nothing, gives cntAll = 4; three ticked (3 &gt; 2) clears them, two ticked (2 &gt; 2 is
    ''' false) ticks them all. The composite row's catalog and corrected cells are skipped to keep
    ''' their one-ticked pair.
    ''' </summary>
    Public Sub CheckRows(ByVal column As DevExpress.XtraTreeList.Columns.TreeListColumn)
        If column Is Me.clCatalog Or column Is Me.clCorrected Or column Is Me.clAOR Or column Is Me.clPOR Or column Is Me.clCorrection Or column Is Me.clFull Or column Is Me.clMin Then
            Dim cntAll = 0
            Dim cntChecked = 0
            Dim bSelectAll As Boolean = False
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
                cntAll += 1
                If node.GetValue(column) = True Then
                    cntChecked += 1
                ElseIf node.GetValue(column) Is Nothing Then
                    cntAll -= 1
                End If
            Next
            If cntChecked > cntAll / 2 Then
                bSelectAll = False
            Else
                bSelectAll = True
            End If
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
                If node.GetValue(column) Is Nothing Or (node.GetValue(clIndex) = 0 And (column Is Me.clCatalog Or column Is Me.clCorrected)) Then

                Else
                    node.SetValue(column, bSelectAll)
                End If
            Next
        ElseIf column Is Me.clPump And SelectMultiple Then
            Dim cntAll = 0
            Dim cntChecked = 0
            Dim bSelectAll As Boolean = False
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
                cntAll += 1
                If node.Checked Then
                    cntChecked += 1
                End If
            Next
            If cntChecked > cntAll / 2 Then
                bSelectAll = False
            Else
                bSelectAll = True
            End If
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.Nodes
                If node.GetValue(clIndex) = 0 Then
                Else
                    node.Checked = bSelectAll
                End If
            Next
            RaiseEvent Changed()
        End If
    End Sub

    Private Sub tvw_CustomDrawNodeCell(sender As Object, e As CustomDrawNodeCellEventArgs) Handles tvw.CustomDrawNodeCell
        ' On checked rows, not-applicable cells use the standard check style, and ticked composite
        ' cells use UnCheck or Empty depending on EnableMisaVoFeatures. On unchecked rows every
        ' check cell uses the standard style. e.Handled is not set, so the grid still paints the
        ' cell with the changed style.
        If e.Node.Checked Then
            If e.Column.Name = Me.clCatalog.Name Or e.Column.Name = Me.clCorrected.Name Or e.Column.Name = Me.clCorrection.Name Or e.Column.Name = Me.clFull.Name Or e.Column.Name = Me.clMin.Name Or e.Column.Name = Me.clAOR.Name Or e.Column.Name = Me.clPOR.Name Then

                If IsNothing(e.CellValue) Then
                    Dim vi As CheckEditViewInfo = e.EditViewInfo
                    Dim ci As CheckObjectInfoArgs = vi.CheckInfo
                    ci.Graphics = e.Graphics
                    ci.CheckStyle = CheckStyles.Standard
                Else
                    ' Only composite-row cells holding a value get a custom style here; other
                    ' applicable cells on checked rows keep the grid's default look.
                    If e.Node.GetValue(clIndex) = 0 Then
                        Dim vi As CheckEditViewInfo = e.EditViewInfo
                        Dim ci As CheckObjectInfoArgs = vi.CheckInfo
                        ci.Graphics = e.Graphics
                        If EnableMisaVoFeatures Then
                            'OK
                            ci.CheckStyle = CheckStyles.UnCheck
                        Else
                            'NOT OK ...
                            ci.CheckStyle = CheckStyles.Empty
                        End If
                    End If
                End If
            End If
        Else
            If e.Column.Name = Me.clCatalog.Name Or e.Column.Name = Me.clCorrected.Name Or e.Column.Name = Me.clCorrection.Name Or e.Column.Name = Me.clFull.Name Or e.Column.Name = Me.clMin.Name Or e.Column.Name = Me.clAOR.Name Or e.Column.Name = Me.clPOR.Name Then
                Dim vi As CheckEditViewInfo = e.EditViewInfo
                Dim ci As CheckObjectInfoArgs = vi.CheckInfo
                ci.Graphics = e.Graphics
                ci.CheckStyle = CheckStyles.Standard
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the pump column header text at load time, which replaces any caption from the designer.
    ''' </summary>
    Private Sub tvw_Load(sender As Object, e As System.EventArgs) Handles tvw.Load
        clPump.Caption = "Compressor/Fan"
    End Sub

    ''' <summary>
    ''' Applies the program's shared font settings to this form and its controls when it loads.
    ''' </summary>
    Private Sub GraphDatMultiPump_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
    End Sub


End Class
