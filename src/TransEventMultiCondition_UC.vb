Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' Tree of the multi-condition transient events. Level 0 is a multi-condition event (name and
''' ID "Mnnn"), level 1 holds its operator, level 2 its sub-events (simple events "Snnn" or other
''' multi-condition events). The tree edits the collections it is given: the operator and the
''' sub-event of a node are chosen in place unless ReadOnlyTree is set. Junction forms keep the
''' chosen event in EventMultiConditionCurrentID.
''' </summary>
Friend Class TransEventMultiCondition_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised when another node is focused; Nothing when none is.
    ''' </summary>
    Friend Event SelectedNodeChanged(ByVal node As TreeListNode)

    Friend WithEvents tvw_Events As TreeList
    Friend WithEvents clEvent As Columns.TreeListColumn
    Friend WithEvents clIndex As Columns.TreeListColumn
    Private WithEvents cmbEdit As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private ImageStates As ImageList

    Friend Property TransientEventMultiConditionListLocal As TransientEventMultiConditionCollection
    Friend Property TransientEventSimpleListLocal As TransientEventSimpleCollection
    ''' <summary>
    ''' Upper-case names of the multi-condition events, each followed by a space, for the
    ''' duplicate-name checks.
    ''' </summary>
    Friend Property EventList As New Dictionary(Of String, String)

    Private mReadOnlyTree As Boolean = False
    Private mLoading As Boolean = False

    Private Const ImageValid As Integer = 0
    Private Const ImageInvalid As Integer = 1
    Private Shared ReadOnly OperatorNames() As String = {"AND", "OR", "NOT"}

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.tvw_Events = New TreeList()
        Me.clEvent = New Columns.TreeListColumn()
        Me.clIndex = New Columns.TreeListColumn()
        Me.cmbEdit = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ImageStates = New ImageList()
        CType(Me.tvw_Events, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageStates: green for a valid event, red for one that cannot be evaluated
        '
        Me.ImageStates.ImageSize = New Size(12, 12)
        Me.ImageStates.Images.Add(MakeDot(Color.LimeGreen))
        Me.ImageStates.Images.Add(MakeDot(Color.Red))
        '
        'clEvent
        '
        Me.clEvent.Caption = "Event"
        Me.clEvent.FieldName = "Event"
        Me.clEvent.Name = "clEvent"
        Me.clEvent.Visible = True
        Me.clEvent.VisibleIndex = 0
        Me.clEvent.ColumnEdit = Me.cmbEdit
        '
        'clIndex
        '
        Me.clIndex.Caption = "ID"
        Me.clIndex.FieldName = "ID"
        Me.clIndex.Name = "clIndex"
        Me.clIndex.Visible = False
        Me.clIndex.OptionsColumn.AllowEdit = False
        '
        'cmbEdit
        '
        Me.cmbEdit.Name = "cmbEdit"
        Me.cmbEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'tvw_Events
        '
        Me.tvw_Events.Columns.AddRange(New Columns.TreeListColumn() {Me.clEvent, Me.clIndex})
        Me.tvw_Events.RepositoryItems.Add(Me.cmbEdit)
        Me.tvw_Events.Dock = DockStyle.Fill
        Me.tvw_Events.Name = "tvw_Events"
        Me.tvw_Events.StateImageList = Me.ImageStates
        '
        'TransEventMultiCondition_UC
        '
        Me.Controls.Add(Me.tvw_Events)
        Me.Name = "TransEventMultiCondition_UC"
        Me.Size = New Size(300, 200)
        CType(Me.cmbEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvw_Events, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Private Shared Function MakeDot(ByVal c As Color) As Bitmap
        Dim bmp As New Bitmap(12, 12)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using b As New SolidBrush(c)
                g.FillEllipse(b, 2, 2, 8, 8)
            End Using
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' With a read-only tree nothing is edited in place.
    ''' </summary>
    Friend Property ReadOnlyTree As Boolean
        Get
            Return mReadOnlyTree
        End Get
        Set(value As Boolean)
            mReadOnlyTree = value
            SetEditable(tvw_Events.FocusedNode)
        End Set
    End Property

    ''' <summary>
    ''' ID ("Mnnn") of the multi-condition event of the focused node, "" when none. Setting it
    ''' focuses that event.
    ''' </summary>
    Friend Property EventMultiConditionCurrentID As String
        Get
            Dim node As TreeListNode = SelectedMultiConditionEventNode
            If node Is Nothing Then Return ""
            Return CStr(node.GetValue(clIndex))
        End Get
        Set(value As String)
            For Each node As TreeListNode In tvw_Events.Nodes
                If CStr(node.GetValue(clIndex)) = value Then
                    tvw_Events.FocusedNode = node
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' The level-0 node above the focused node (or the focused node itself).
    ''' </summary>
    Friend ReadOnly Property SelectedMultiConditionEventNode As TreeListNode
        Get
            Dim node As TreeListNode = tvw_Events.FocusedNode
            Do While node IsNot Nothing AndAlso node.Level > 0
                node = node.ParentNode
            Loop
            Return node
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the tree from TransientEventMultiConditionListLocal and focuses the event at
    ''' the given position (-1 focuses nothing).
    ''' </summary>
    Friend Sub ReloadMultiConditionEvents(ByVal FocusIndex As Integer)
        mLoading = True
        tvw_Events.BeginUnboundLoad()
        tvw_Events.ClearNodes()
        EventList.Clear()
        If TransientEventMultiConditionListLocal IsNot Nothing Then
            For Each ev As TransientEventMultiCondition In TransientEventMultiConditionListLocal.Values
                Dim node As TreeListNode = AddMultiConditionEvent(ev)
                For Each sEventID As String In ev.Events
                    AppendSubEventNode(node, sEventID)
                Next
            Next
        End If
        tvw_Events.EndUnboundLoad()
        mLoading = False
        If FocusIndex >= 0 AndAlso FocusIndex < tvw_Events.Nodes.Count Then
            tvw_Events.FocusedNode = tvw_Events.Nodes(FocusIndex)
        ElseIf FocusIndex < 0 Then
            tvw_Events.FocusedNode = Nothing
        End If
        CheckIcons(tvw_Events.FocusedNode)
    End Sub

    ''' <summary>
    ''' Adds the level-0 node of an event, with its operator node, and returns the level-0 node.
    ''' </summary>
    Friend Function AddMultiConditionEvent(ByVal ev As TransientEventMultiCondition) As TreeListNode
        Dim node As TreeListNode = tvw_Events.AppendNode(New Object() {ev.Name, ev.EventID}, CType(Nothing, TreeListNode))
        tvw_Events.AppendNode(New Object() {OperatorText(ev.Oper), ev.EventID}, node)
        Dim key As String = ev.Name.ToUpper & " "
        If Not EventList.ContainsKey(key) Then EventList.Add(key, ev.EventID)
        If Not mLoading Then
            tvw_Events.FocusedNode = node
            CheckIcons(node)
        End If
        Return node
    End Function

    ''' <summary>
    ''' Adds a sub-event (ID "" for a slot still to be chosen) under the given event node. The
    ''' event's Events list is extended when it has fewer entries than the tree shows.
    ''' </summary>
    Friend Sub AddSimpleEvent(ByVal node As TreeListNode, ByVal sEventID As String)
        If node Is Nothing Then Exit Sub
        Dim child As TreeListNode = AppendSubEventNode(node, sEventID)
        Dim ev As TransientEventMultiCondition = EventOfNode(node)
        Dim opNode As TreeListNode = node.Nodes(0)
        If ev IsNot Nothing AndAlso opNode.Nodes.Count > ev.Events.Count Then ev.Events.Add(sEventID)
        tvw_Events.FocusedNode = child
        CheckIcons(child)
    End Sub

    Private Function AppendSubEventNode(ByVal node As TreeListNode, ByVal sEventID As String) As TreeListNode
        Return tvw_Events.AppendNode(New Object() {EventName(sEventID), sEventID}, node.Nodes(0))
    End Function

    ''' <summary>
    ''' Removes the event of the focused node from the collection and the tree.
    ''' </summary>
    Friend Sub DeleteMultiConditionEvent()
        Dim node As TreeListNode = SelectedMultiConditionEventNode
        If node Is Nothing Then Exit Sub
        Dim id As String = CStr(node.GetValue(clIndex))
        If TransientEventMultiConditionListLocal IsNot Nothing AndAlso TransientEventMultiConditionListLocal.ContainsKey(id) Then
            TransientEventMultiConditionListLocal.Remove(id)
        End If
        Dim index As Integer = tvw_Events.Nodes.IndexOf(node)
        ReloadMultiConditionEvents(Math.Min(index, tvw_Events.Nodes.Count - 2))
    End Sub

    ''' <summary>
    ''' Removes every sub-event of the focused event.
    ''' </summary>
    Friend Sub DeleteSimpleEventsAll()
        Dim node As TreeListNode = SelectedMultiConditionEventNode
        If node Is Nothing Then Exit Sub
        Dim ev As TransientEventMultiCondition = EventOfNode(node)
        If ev IsNot Nothing Then ev.Events.Clear()
        node.Nodes(0).Nodes.Clear()
        tvw_Events.FocusedNode = node
        CheckIcons(node)
    End Sub

    ''' <summary>
    ''' Removes the focused sub-event (a level-2 node).
    ''' </summary>
    Friend Sub DeleteSimpleEvent()
        Dim child As TreeListNode = tvw_Events.FocusedNode
        If child Is Nothing OrElse child.Level <> 2 Then Exit Sub
        Dim node As TreeListNode = SelectedMultiConditionEventNode
        Dim position As Integer = child.ParentNode.Nodes.IndexOf(child)
        Dim ev As TransientEventMultiCondition = EventOfNode(node)
        If ev IsNot Nothing AndAlso position < ev.Events.Count Then ev.Events.RemoveAt(position)
        child.ParentNode.Nodes.Remove(child)
        tvw_Events.FocusedNode = node
        CheckIcons(node)
    End Sub

    ''' <summary>
    ''' Marks every event valid (green) or not (red); sub-events that no longer exist are red.
    ''' The given node is focused again afterwards.
    ''' </summary>
    Friend Sub CheckIcons(ByVal node As TreeListNode)
        For Each evNode As TreeListNode In tvw_Events.Nodes
            Dim ev As TransientEventMultiCondition = EventOfNode(evNode)
            Dim valid As Boolean = ev IsNot Nothing AndAlso ev.Events.Count > 0
            For Each child As TreeListNode In evNode.Nodes(0).Nodes
                Dim ok As Boolean = EventExists(CStr(child.GetValue(clIndex)))
                child.SetValue(clEvent, EventName(CStr(child.GetValue(clIndex))))
                child.StateImageIndex = If(ok, ImageValid, ImageInvalid)
                valid = valid AndAlso ok
            Next
            evNode.StateImageIndex = If(valid, ImageValid, ImageInvalid)
            evNode.Nodes(0).StateImageIndex = evNode.StateImageIndex
        Next
        If node IsNot Nothing Then tvw_Events.FocusedNode = node
    End Sub

    Private Function EventOfNode(ByVal node As TreeListNode) As TransientEventMultiCondition
        If node Is Nothing OrElse TransientEventMultiConditionListLocal Is Nothing Then Return Nothing
        Dim id As String = CStr(node.GetValue(clIndex))
        If TransientEventMultiConditionListLocal.ContainsKey(id) Then Return TransientEventMultiConditionListLocal(id)
        Return Nothing
    End Function

    Private Function EventExists(ByVal id As String) As Boolean
        If String.IsNullOrEmpty(id) Then Return False
        If id.StartsWith(TransientEventSimple.Prefix) Then
            Return TransientEventSimpleListLocal IsNot Nothing AndAlso TransientEventSimpleListLocal.ContainsKey(id)
        End If
        Return TransientEventMultiConditionListLocal IsNot Nothing AndAlso TransientEventMultiConditionListLocal.ContainsKey(id)
    End Function

    ''' <summary>
    ''' Name shown for a sub-event ID: the event's name, "(Select Event)" for an empty slot and
    ''' "Event Deleted" for an ID no longer in the lists.
    ''' </summary>
    Private Function EventName(ByVal id As String) As String
        If String.IsNullOrEmpty(id) Then Return "(Select Event)"
        If Not EventExists(id) Then Return "Event Deleted"
        If id.StartsWith(TransientEventSimple.Prefix) Then Return TransientEventSimpleListLocal(id).Name
        Return TransientEventMultiConditionListLocal(id).Name
    End Function

    Private Shared Function OperatorText(ByVal oper As TransientEventOperatorEnum) As String
        Dim i As Integer = CInt(oper)
        If i >= 0 AndAlso i < OperatorNames.Length Then Return OperatorNames(i)
        Return oper.ToString
    End Function

    ''' <summary>
    ''' Operators can be chosen on level-1 nodes and events on level-2 nodes; event names are
    ''' renamed from outside, so level 0 is never edited here.
    ''' </summary>
    Private Sub SetEditable(ByVal node As TreeListNode)
        cmbEdit.Items.Clear()
        Dim editable As Boolean = Not mReadOnlyTree AndAlso node IsNot Nothing AndAlso node.Level > 0
        tvw_Events.OptionsBehavior.Editable = editable
        If Not editable Then Exit Sub
        If node.Level = 1 Then
            cmbEdit.Items.AddRange(OperatorNames)
        Else
            Dim ownID As String = CStr(node.GetValue(clIndex))
            If TransientEventSimpleListLocal IsNot Nothing Then
                For Each ev As TransientEventSimple In TransientEventSimpleListLocal.Values
                    cmbEdit.Items.Add(ev.Name)
                Next
            End If
            If TransientEventMultiConditionListLocal IsNot Nothing Then
                Dim parentID As String = CStr(SelectedMultiConditionEventNode.GetValue(clIndex))
                For Each ev As TransientEventMultiCondition In TransientEventMultiConditionListLocal.Values
                    If ev.EventID <> parentID Then cmbEdit.Items.Add(ev.Name)
                Next
            End If
        End If
    End Sub

    Private Sub tvw_Events_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs) Handles tvw_Events.FocusedNodeChanged
        If mLoading Then Exit Sub
        SetEditable(e.Node)
        RaiseEvent SelectedNodeChanged(e.Node)
    End Sub

    Private Sub tvw_Events_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles tvw_Events.CellValueChanged
        If mLoading OrElse e.Node Is Nothing Then Exit Sub
        Dim evNode As TreeListNode = e.Node
        Do While evNode.Level > 0
            evNode = evNode.ParentNode
        Loop
        Dim ev As TransientEventMultiCondition = EventOfNode(evNode)
        If ev Is Nothing Then Exit Sub
        Dim text As String = CStr(e.Value)
        If e.Node.Level = 1 Then
            Dim i As Integer = Array.IndexOf(OperatorNames, text)
            If i >= 0 Then ev.Oper = CType(i, TransientEventOperatorEnum)
        ElseIf e.Node.Level = 2 Then
            Dim newID As String = ""
            If TransientEventSimpleListLocal IsNot Nothing Then
                For Each s As TransientEventSimple In TransientEventSimpleListLocal.Values
                    If s.Name = text Then newID = s.EventID : Exit For
                Next
            End If
            If newID = "" AndAlso TransientEventMultiConditionListLocal IsNot Nothing Then
                For Each m As TransientEventMultiCondition In TransientEventMultiConditionListLocal.Values
                    If m.Name = text Then newID = m.EventID : Exit For
                Next
            End If
            Dim position As Integer = e.Node.ParentNode.Nodes.IndexOf(e.Node)
            If position < ev.Events.Count Then ev.Events(position) = newID
            e.Node.SetValue(clIndex, newID)
        End If
        CheckIcons(e.Node)
    End Sub

End Class
