' Sets up and fills the DevExpress tree lists that show design alerts, warnings and event
' messages, and declares grid subclasses that each hold an integer index. Setup routines add
' columns and lock down sorting, editing, moving and filtering; load routines fill the trees from
' MessageManager. Mouse-down handlers select the node under a right-click and rebuild a context
' menu wired to the copy handlers. Double-click handlers walk from the selected row to the first
' row with an object ID and locate that object on the workspace, reading the type, ID and scenario
' from columns 1, 2 and 3 by position. Option Strict Off is what lets the ID text convert to
' Integer and the sender Object convert to TreeList without casts.
Option Strict Off
Option Explicit On

Imports CodeBase.GlobalDeclarations
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports AFT

Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid that carries an integer index beside its base grid behaviour; the property only stores
    ''' and returns the value, with no range check.
    ''' </summary>
    Friend Class SummaryGrid
        Inherits RENVEVIAGrid

        Private mvarSummaryGridIndex As Integer

        Friend Property SummaryGridIndex() As Integer
            Get
                Return mvarSummaryGridIndex
            End Get
            Set(ByVal value As Integer)
                mvarSummaryGridIndex = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same pattern as SummaryGrid: a grid with a stored integer index and no validation.
    ''' </summary>
    Friend Class JunctionConstraintsGrid
        Inherits RENVEVIAGrid

        Private mvarConstraintsGridIndex As Integer

        Friend Property ConstraintsGridIndex() As Integer
            Get
                Return mvarConstraintsGridIndex
            End Get
            Set(ByVal value As Integer)
                mvarConstraintsGridIndex = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same pattern again: the index is held as given, so any integer, including negatives, is
    ''' accepted.
    ''' </summary>
    Friend Class JunctionOutputGrid
        Inherits RENVEVIAGrid

        Private mvarOutputGridIndex As Integer

        Friend Property OutputGridIndex() As Integer
            Get
                Return mvarOutputGridIndex
            End Get
            Set(ByVal value As Integer)
                mvarOutputGridIndex = value
            End Set
        End Property
    End Class

    'Summary Grid Lines
    Friend Enum summarygridEnum
        ''' <summary>
        ''' Numbering starts at 1 and each line is followed by its Trans partner, giving Pump=1
        ''' through BalanceSum=11.
        ''' </summary>
        summarygridPump = 1
        summarygridPumpTrans
        summarygridValve
        summarygridValveTrans
        summarygridHex
        summarygridHexTrans
        summarygridTank
        summarygridTankTrans
        summarygridJctDelta
        summarygridJctDeltaTrans
        summarygridBalanceSum
        ''' <summary>
        ''' Max aliases the last member (11), so a loop from 1 to summarygridMax covers every line;
        ''' a new line added after BalanceSum also needs this alias moved.
        ''' </summary>
        summarygridMax = summarygridBalanceSum
    End Enum

#Region " Warnings and Design Alerts Trees"

    ''' <summary>
    ''' The four columns are added in a fixed order, so they sit at indices 0 to 3, which the
    ''' double-click handler reads by number. Columns are not cleared first, so calling this twice
    ''' would add a second set.
    ''' </summary>
    Friend Sub SetUpDesignAlertsTree()
        TREE_DesignAlerts.BeginInit()
        Dim daCol As TreeListColumn = TREE_DesignAlerts.Columns.AddVisible("Design Alerts")
        Dim warningtypeCol As TreeListColumn = TREE_DesignAlerts.Columns.AddVisible("Type")
        Dim warningidCol As TreeListColumn = TREE_DesignAlerts.Columns.AddVisible("ID")
        Dim warningscenarionameCol As TreeListColumn = TREE_DesignAlerts.Columns.AddVisible("Scenario")
        ' With AutoWidth off, the fill column absorbs any spare width, so only the visible alert
        ' text column stretches.
        TREE_DesignAlerts.AutoFillColumn = daCol
        TREE_DesignAlerts.OptionsSelection.UseIndicatorForSelection = False
        TREE_DesignAlerts.OptionsSelection.EnableAppearanceFocusedRow = False
        TREE_DesignAlerts.OptionsView.ShowIndicator = False
        TREE_DesignAlerts.OptionsView.AutoWidth = False
        TREE_DesignAlerts.OptionsMenu.EnableColumnMenu = False
        TREE_DesignAlerts.OptionsView.ShowHorzLines = False
        TREE_DesignAlerts.OptionsView.ShowVertLines = False
        ' The lock-down loop runs before the hiding below, so the hidden navigation columns get
        ' the same restrictions.
        For Each aColumn As TreeListColumn In TREE_DesignAlerts.Columns
            With aColumn
                .OptionsColumn.AllowSort = False
                .OptionsColumn.AllowEdit = False
                .OptionsColumn.AllowMove = False
                .OptionsColumn.AllowMoveToCustomizationForm = False
                .OptionsFilter.AllowFilter = False
            End With
        Next

        'Turn off the warning type, id and scenario columns.  They are used for navigation, but need not be shown to the user
        warningtypeCol.Visible = False
        warningidCol.Visible = False
        warningscenarionameCol.Visible = False

        TREE_DesignAlerts.EndInit()

    End Sub
    ''' <summary>
    ''' A right-click first moves the selection to the node under the cursor. If the click hits
    ''' empty space and nothing is selected, the first root node is selected, so the copy-selected
    ''' item always has a target.
    ''' </summary>
    Private Sub TREE_DesignAlerts_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            'find the clicked node 
            Dim info As TreeListHitInfo = TREE_DesignAlerts.CalcHitInfo(e.Location)
            If info.Node IsNot Nothing Then
                TREE_DesignAlerts.Selection.UnselectAll()
                TREE_DesignAlerts.Selection.SelectNode(info.Node)
            End If
            If TREE_DesignAlerts.Selection.Count = 0 Then
                TREE_DesignAlerts.Selection.SelectNode(TREE_DesignAlerts.Nodes.Item(0))
            End If

            ' make context menu
            Dim aContextMenu As New ContextMenu
            If MessageManager.NumDesignAlerts > 0 Then
                Dim aMenuItem As New MenuItem
                aMenuItem.Text = "Copy All Design Alerts"
                ' Both items share CopyDATree; the Tag of -1 for all and 0 for selected is what
                ' sets them apart.
                aMenuItem.Tag = -1
                AddHandler aMenuItem.Click, AddressOf CopyDATree
                aContextMenu.MenuItems.Add(aMenuItem)
            End If
            Dim CopySelectedRowMenuItem As New MenuItem
            CopySelectedRowMenuItem.Text = "Copy Selected Design Alert"
            CopySelectedRowMenuItem.Tag = 0
            AddHandler CopySelectedRowMenuItem.Click, AddressOf CopyDATree
            aContextMenu.MenuItems.Add(CopySelectedRowMenuItem)
            TREE_DesignAlerts.ContextMenu = aContextMenu

        End If
    End Sub
    ''' <summary>
    ''' Placeholder text, the help hint, separator rows containing "====" and blank rows are drawn
    ''' bold black; every other row is an alert and is drawn in violet-red. Each check compares
    ''' column 0 against the localised string, so the strings must match the ones the load routines
    ''' append.
    ''' </summary>
    Private Sub DesignAlertCellStyle(ByVal sender As Object, ByVal e As GetCustomNodeCellStyleEventArgs)

        If e.Node.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Design Alerts Exist") Or _
           e.Node.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Design Alerts Defined") Or _
           e.Node.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "For an explanation of Design Alerts, click an item in this list and press F1 or search for 'Warnings' in the Help system.") Or _
                                       e.Node.GetDisplayText(0).Contains("====") Or
                                       e.Node.GetDisplayText(0) = "" Then
            e.Appearance.FontStyleDelta = FontStyle.Bold
            e.Appearance.ForeColor = Color.Black
        Else
            e.Appearance.ForeColor = Color.MediumVioletRed
        End If
    End Sub
    ''' <summary>
    ''' With no alerts, one placeholder row is added: "No Design Alerts Defined" if no alert sets
    ''' exist, otherwise "No Design Alerts Exist". The tree is not cleared here, so rows from an
    ''' earlier call stay.
    ''' </summary>
    Friend Sub loadDesingAlertMessages()


        Dim aParentNode As TreeListNode = Nothing
        If MessageManager.NumDesignAlerts = 0 Then
            Dim msg As String = "No Design Alerts Exist"
            If DesignAlertMgr.NumDesignAlertSets = 0 Then msg = "No Design Alerts Defined"
            TREE_DesignAlerts.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, msg)}, aParentNode)
        Else
            MessageManager.displayMsgs(TREE_DesignAlerts, Nothing, "", True)
        End If
    End Sub
    ''' <summary>
    ''' The tree is cleared first, then either a single "No Warnings" row or the help hint followed
    ''' by the messages is added. Placeholder rows get empty type and ID cells, so double-click
    ''' navigation ignores them.
    ''' </summary>
    Friend Sub loadAPIMessages()
        ' Init the warning tree
        TREE_Warnings.ClearNodes()

        Dim aParentNode As TreeListNode = Nothing
        If MessageManager.NumMessages = 0 Then
            TREE_Warnings.AppendNode({LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Warnings"), "", ""}, aParentNode)
        Else
            If (TREE_Warnings.Nodes.Count > 1) Then TREE_Warnings.AppendNode({""}, aParentNode)
            TREE_Warnings.AppendNode({LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "For an explanation of Warnings, click an item in this list and press F1 or search for 'Warnings' in the Help system."), "", ""}, aParentNode)
            MessageManager.displayMsgs(TREE_Warnings, Nothing, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Header, severity-group, placeholder, separator and blank rows end the handler at once; only
    ''' message rows can lead to the workspace.
    ''' </summary>
    Private Sub TREE_Warnings_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim aNode As TreeListNode = TREE_Warnings.Selection.Item(0)
        If aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Warnings") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "For an explanation of Warnings, click an item in this list and press F1 or search for 'Warnings' in the Help system.") Or _
                                       aNode.GetDisplayText(0).Contains("====") Or
                                       aNode.GetDisplayText(0) = "" Then Return
        ' When the chosen row has no ID in column 2, the walk moves to its first child if it has
        ' one, otherwise to its next sibling. For example, a group row without an ID whose first
        ' child holds ID "12" and type "objtypeJct" ends on that child. Reaching Nothing means no
        ' row with an ID was found.
        While aNode IsNot Nothing AndAlso String.IsNullOrEmpty(aNode.GetDisplayText(2))
            If aNode.HasChildren Then
                aNode = aNode.FirstNode
            Else
                aNode = aNode.NextNode
            End If
        End While
        If aNode Is Nothing Then Return
        ' And binds tighter than Or, so this returns when a scenario is recorded and differs from
        ' the current one, or when the ID is "-1". A blank scenario counts as the current one.
        If Not String.IsNullOrEmpty(aNode.GetDisplayText(3)) And aNode.GetDisplayText(3) <> ScenarioMgr.CurrentPathName Or aNode.GetDisplayText(2) = "-1" Then Return
        ' The implicit string-to-Integer conversion relies on Option Strict Off; ID text that is
        ' not numeric throws here.
        Dim id As Integer = aNode.GetDisplayText(2)
        ' Only the two type strings below are mapped; any other type leaves ot at its default
        ' value of zero.
        Dim ot As objtypesEnum
        If aNode.GetDisplayText(1) = "objtypeJct" Then
            ot = objtypesEnum.objtypeJct
        ElseIf aNode.GetDisplayText(1) = "objtypePipe" Then
            ot = objtypesEnum.objtypePipe
        End If
        FindObjectOnWorkspace(ot, id)
        FORMWorkspace.Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors the warnings double-click handler but first returns when the selection yields
    ''' Nothing, then does the same ID walk, scenario check and workspace lookup.
    ''' </summary>
    Private Sub TREE_DesignAlerts_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim aNode As TreeListNode = TREE_DesignAlerts.Selection.Item(0)
        If aNode Is Nothing Then Return
        If aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Design Alerts") Or _
           aNode.GetDisplayText(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "For an explanation of Design Alerts, click an item in this list and press F1 or search for 'Warnings' in the Help system.") Or _
                                       aNode.GetDisplayText(0).Contains("====") Or
                                       aNode.GetDisplayText(0) = "" Then Return
        While aNode IsNot Nothing AndAlso String.IsNullOrEmpty(aNode.GetDisplayText(2))
            If aNode.HasChildren Then
                aNode = aNode.FirstNode
            Else
                aNode = aNode.NextNode
            End If
        End While
        If aNode Is Nothing Then Return
        If Not String.IsNullOrEmpty(aNode.GetDisplayText(3)) And aNode.GetDisplayText(3) <> ScenarioMgr.CurrentPathName Or aNode.GetDisplayText(2) = "-1" Then Return
        Dim id As Integer = aNode.GetDisplayText(2)
        Dim ot As objtypesEnum
        If aNode.GetDisplayText(1) = "objtypeJct" Then
            ot = objtypesEnum.objtypeJct
        ElseIf aNode.GetDisplayText(1) = "objtypePipe" Then
            ot = objtypesEnum.objtypePipe
        End If
        FindObjectOnWorkspace(ot, id)
        FORMWorkspace.Refresh()
    End Sub

#End Region

#Region " Event Messages Tree "

    ''' <summary>
    ''' Clearing nodes and columns first means the routine can be called again to reset a tree; it
    ''' is shared by any event tree passed in and leaves one column at index 0.
    ''' </summary>
    Friend Sub SetUpEventMessageTree(ByRef Tree As TreeList)
        Tree.ClearNodes()
        Tree.Columns.Clear()
        Tree.BeginInit()

        Dim eventCol As TreeListColumn = Tree.Columns.AddVisible("Event Messages")
        ' The single event column fills the width because AutoWidth is off.
        Tree.AutoFillColumn = eventCol
        Tree.OptionsSelection.UseIndicatorForSelection = False
        Tree.OptionsSelection.EnableAppearanceFocusedRow = False
        Tree.OptionsView.ShowIndicator = False
        Tree.OptionsView.AutoWidth = False
        Tree.OptionsMenu.EnableColumnMenu = False
        Tree.OptionsView.ShowHorzLines = False
        Tree.OptionsView.ShowVertLines = False
        For Each aColumn As TreeListColumn In Tree.Columns
            With aColumn
                .OptionsColumn.AllowSort = False
                .OptionsColumn.AllowEdit = False
                .OptionsColumn.AllowMove = False
                .OptionsColumn.AllowMoveToCustomizationForm = False
                .OptionsFilter.AllowFilter = False
            End With
        Next

        eventCol.Visible = True

        Tree.EndInit()

    End Sub
    ''' <summary>
    ''' Only root-level rows (Level 0) are made bold; deeper rows keep the default appearance.
    ''' </summary>
    Private Sub EventCellStyle(ByVal sender As Object, ByVal e As GetCustomNodeCellStyleEventArgs)
        Dim useReverseBackground As Boolean = False
        If e.Node.Level = 0 Then
            e.Appearance.FontStyleDelta = FontStyle.Bold
        End If

    End Sub
    ''' <summary>
    ''' Sends mouse-downs on the force summary grid to Global_MouseDown.
    ''' </summary>
    Private Sub GRD_ForceSummary_MouseDown(sender As Object, e As MouseEventArgs) Handles GRD_ForceSummary.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    ''' <summary>
    ''' The tree is taken from sender rather than a named control, so one handler can serve more
    ''' than one event tree. Selection works as in the design alerts handler, including the fallback
    ''' to the first root node.
    ''' </summary>
    Private Sub TREE_EventsByTime_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim source As TreeList = sender
        If e.Button = MouseButtons.Right Then
            'find the clicked node 
            Dim info As TreeListHitInfo = source.CalcHitInfo(e.Location)
            If info.Node IsNot Nothing Then
                source.Selection.UnselectAll()
                source.Selection.SelectNode(info.Node)
            End If
            If source.Selection.Count = 0 Then
                source.Selection.SelectNode(source.Nodes.Item(0))
            End If

            ' make context menu
            Dim aContextMenu As New ContextMenu
            ' The menu carries the tree that was clicked, so that tree can be reached from the
            ' menu and its items.
            aContextMenu.Tag = source
            If MessageManager.AnyEvents Then
                Dim aMenuItem As New MenuItem
                aMenuItem.Text = "Copy All Events"
                ' As with design alerts, Tag -1 means copy all events and Tag 0 means copy the
                ' selected one, and both items go to CopyEventsTree.
                aMenuItem.Tag = -1
                AddHandler aMenuItem.Click, AddressOf CopyEventsTree
                aContextMenu.MenuItems.Add(aMenuItem)
            End If
            Dim CopySelectedRowMenuItem As New MenuItem
            CopySelectedRowMenuItem.Text = "Copy Selected Event"
            CopySelectedRowMenuItem.Tag = 0
            AddHandler CopySelectedRowMenuItem.Click, AddressOf CopyEventsTree
            aContextMenu.MenuItems.Add(CopySelectedRowMenuItem)
            source.ContextMenu = aContextMenu

        End If
    End Sub

#End Region

End Class
