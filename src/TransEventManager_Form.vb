' Lets the user edit the program's simple transient events (keyed "S###") and multi-condition
' events (keyed "M###") on local copies of the global TransientEventMod collections, which are
' written back only when OK is pressed. Load copies the globals into the two local collections and
' hands the same collection objects to the tree user control, so the list box, the tree and the OK
' handler all work on one shared state. Selecting a simple event in the list box builds a
' TransEvent_UC editor in the frame, and the Update button writes the editor back into the local
' collection. Multi-condition events are edited through the tree; context-menu items reuse the
' button handlers. The Loading flag stops selection events from firing while the list box is being
' rebuilt.
Option Compare Binary
Option Explicit On

Friend Class TransEventManager_Form
    ''' <summary>
    ''' Key of the simple event shown in the editor, such as "S004", or "" when nothing is selected;
    ''' its digits are matched against list item values.
    ''' </summary>
    Private CurrentSimpleEventIndex As String = ""
    Private CurrentMultiConditionEventIndex As String = ""

    Private TransientEventSimpleListLocal As New TransientEventSimpleCollection
    Private TransientEventMultiConditionListLocal As New TransientEventMultiConditionCollection

    ''' <summary>
    ''' Set while the list box is rebuilt, so that LST_SimpleEvents_SelectedIndexChanged ignores the
    ''' selection changes that rebuilding causes.
    ''' </summary>
    Private mLoading As Boolean = False
    Private Property Loading() As Boolean
        Get
            Return mLoading
        End Get
        Set(ByVal value As Boolean)
            ' The setter also shows a wait cursor for the whole span in which Loading is True.
            mLoading = value
            If mLoading Then
                Cursor.Current = Cursors.WaitCursor
            Else
                Cursor.Current = Cursors.Default
            End If
        End Set
    End Property

    Friend Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        CommonControls.SetFonts(Me)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        ' Nothing is copied back here, so every edit made in the local collections is dropped and
        ' the global lists stay as they were when the form loaded.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        ' Local edits are copied into the globals: multi-condition events first, then simple
        ' events. This must happen before the simulation-end check below, because that check reads
        ' the updated globals.
        TransientEventMod.CopyMultiConditionEvents(TransientEventMultiConditionListLocal, TransientEventMod.TransientEventMultiConditionList)
        TransientEventMod.CopySimpleEvents(TransientEventSimpleListLocal, TransientEventMod.TransientEventSimpleList)

        'Added to check for deleted simple events that may be linked to the Simulation End in the Analysis Setup form
        Dim bEndEventsDeleted As Boolean
        bEndEventsDeleted = ComponentData.CheckandUpdateSimulationEnd()
        If bEndEventsDeleted Then Common_Mod.ShowMessage("The Event used to end the simulation has been deleted. This is selected in the Analysis Setup window.", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        ComponentData.AutoConnectAll(True, False)
        ComponentData.SetModelDefinedStatus(0, True)
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BTN_AddSimpleEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_AddSimpleEvent.Click
        AddSimpleEvent()
        ' AddSimpleEvent has already rebuilt the list with the new event selected, but it did that
        ' under Loading, so CurrentSimpleEventIndex was not changed. Selecting the last item and
        ' calling the handler directly sets the key and loads the editor. The new ID is the last
        ' key plus one, so the new event is the last item.
        Me.LST_SimpleEvents.SelectedIndex = Me.LST_SimpleEvents.Items.Count - 1
        Me.LST_SimpleEvents_SelectedIndexChanged(Nothing, Nothing)
        EventMultiCondition_UCTree.CheckIcons(EventMultiCondition_UCTree.tvw_Events.FocusedNode)
    End Sub
    Private Sub BTN_DupeSimpleEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DupeSimpleEvent.Click
        ' The button is only enabled while a list item is selected, so CurrentSimpleEventIndex
        ' holds an existing key here.
        AddSimpleEvent(TransientEventSimpleListLocal(CurrentSimpleEventIndex))
        Me.LST_SimpleEvents.SelectedIndex = Me.LST_SimpleEvents.Items.Count - 1
        Me.LST_SimpleEvents_SelectedIndexChanged(Nothing, Nothing)
        EventMultiCondition_UCTree.CheckIcons(EventMultiCondition_UCTree.tvw_Events.FocusedNode)
    End Sub
    Public Sub AddMultiConditionEvent(ByVal EventName As String, Optional ByVal CopyEvent As TransientEventMultiCondition = Nothing)
        ' The ID is the next free "M###" key; the name is checked for uniqueness by the caller,
        ' not here.
        Dim ID As String = GetNextMultiConditionEventIndex()
        Dim MultiConditionEvent As TransientEventMultiCondition
        If CopyEvent Is Nothing Then
            MultiConditionEvent = New TransientEventMultiCondition(ID, TransientEventOperatorEnum.opAND)
        Else
            MultiConditionEvent = New TransientEventMultiCondition(ID, CopyEvent.Oper, CopyEvent.Events)
        End If
        MultiConditionEvent.Name = EventName
        TransientEventMultiConditionListLocal.Add(ID, MultiConditionEvent)

        ' A top-level node is added for the event, then one child node for each simple-event ID it
        ' references. A duplicate therefore shows the same sub-events as its source.
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = EventMultiCondition_UCTree.AddMultiConditionEvent(MultiConditionEvent)
        For Each sEventID As String In MultiConditionEvent.Events
            EventMultiCondition_UCTree.AddSimpleEvent(Node, sEventID)
        Next
    End Sub

    Private Sub BTN_DeleteSimpleEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DeleteSimpleEvent.Click
        ' DeleteSimpleEvent removes the key and rewrites references in multi-condition events. The
        ' next selection is then picked from the keys that remain, the list is rebuilt around it,
        ' and the tree is reloaded so that the rewritten references are shown.
        If LST_SimpleEvents.SelectedIndex >= 0 Then
            DeleteSimpleEvent(CurrentSimpleEventIndex)
            CurrentSimpleEventIndex = FindIndexToSelectAfterDeletion(TransientEventSimpleListLocal, CurrentSimpleEventIndex)
            ReloadSimpleEventListBox(CurrentSimpleEventIndex)
            EventMultiCondition_UCTree.ReloadMultiConditionEvents(0)
            EventMultiCondition_UCTree.CheckIcons(EventMultiCondition_UCTree.tvw_Events.FocusedNode)
        End If
    End Sub

    Private Sub BTN_UpdateSimpleEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_UpdateSimpleEvent.Click
        UpdateSimpleEvent()
    End Sub

    Private Sub BTN_UpdateMultiConditionEvent_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub UpdateSimpleEvent()
        ' The editor is the frame's second child, at index 1; LoadSelectedSimpleEvent adds it
        ' after the frame's designer child.
        Dim SimpleEvent As TransEvent_UC = DirectCast(FRM_SelectedSimpleEvent.Controls(1), TransEvent_UC)
        ' Nothing changes unless the editor passes validation against the local collection. The
        ' entry under the current key is replaced by a new TransientEventSimple built from the
        ' editor, and the list item whose value is the key's digits is renamed (for example "S012"
        ' gives 12).
        If SimpleEvent.ValidateMe(TransientEventSimpleListLocal) Then
            LST_SimpleEvents.SuspendLayout()
            If CurrentSimpleEventIndex > "" Then
                If TransientEventSimpleListLocal.ContainsKey(CurrentSimpleEventIndex) Then
                    TransientEventSimpleListLocal(CurrentSimpleEventIndex) = New TransientEventSimple(CurrentSimpleEventIndex, New TransientEvent(SimpleEvent), SimpleEvent.TXT_EventName.Text)
                    LST_SimpleEvents.RENVEVIAListChangeNameText(LST_SimpleEvents.RENVEVIAListGetIndex(CInt(CurrentSimpleEventIndex.Substring(1))), TransientEventSimpleListLocal(CurrentSimpleEventIndex).Name)
                End If
            End If
            LST_SimpleEvents.ResumeLayout()
            ' Invalidate forces a redraw, so the owner-drawn flag icon picks up the new IsValid
            ' state of the updated event.
            LST_SimpleEvents.Invalidate()
        End If
    End Sub

    Private Sub LST_SimpleEvents_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles LST_SimpleEvents.DrawItem
        ' A drawn index of -1 occurs, for example when the list is empty, and is skipped.
        If e.Index > -1 Then
            Dim li As AFTListItem = CType(LST_SimpleEvents.Items(e.Index), AFTListItem)
            ' The text rectangle starts 18 pixels in, leaving room for the 16x16 flag drawn at the
            ' left edge.
            Dim rect As New RectangleF(e.Bounds.X + 18, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            e.DrawBackground()
            ' The key is rebuilt from the item's number, so value 7 looks up "S007". A blue flag
            ' marks an event whose IsValid is True; otherwise the incomplete flag is used.
            If TransientEventSimpleListLocal("S" & Format(li.Value, "000")).IsValid Then
                e.Graphics.DrawImage(My.Resources.aft16_Flag_Blue, e.Bounds.Location.X, e.Bounds.Location.Y, 16, 16)
            Else
                e.Graphics.DrawImage(My.Resources.aft16_Flag_BlueIncomplete, e.Bounds.Location.X, e.Bounds.Location.Y, 16, 16)
            End If
            ' Selected rows use white text on the highlight background drawn by DrawBackground;
            ' other rows use black.
            If e.State.HasFlag(DrawItemState.Selected) Then
                e.Graphics.DrawString(li.Name, LST_SimpleEvents.Font, Brushes.White, rect)
            Else
                e.Graphics.DrawString(li.Name, LST_SimpleEvents.Font, Brushes.Black, rect)
            End If
        End If
    End Sub

    Private Sub LST_SimpleEvents_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_SimpleEvents.SelectedIndexChanged
        If Loading Then Exit Sub
        If LST_SimpleEvents.Items.Count > 0 Then
            If CurrentSimpleEventIndex <> "" Then
                ' Reselecting the event already in the editor exits early. Going further would
                ' dispose the editor and rebuild it from the stored event, losing edits in it that
                ' were not yet applied with Update.
                If LST_SimpleEvents.RENVEVIAListSelectedValue = CInt(CurrentSimpleEventIndex.Substring(1)) Then Exit Sub
            End If
            ' A negative SelectedIndex with items present means the selection was cleared. The
            ' editor is then removed, and duplicate and delete are disabled because both act on
            ' CurrentSimpleEventIndex.
            If LST_SimpleEvents.SelectedIndex >= 0 Then
                CurrentSimpleEventIndex = "S" & Format(LST_SimpleEvents.RENVEVIAListSelectedValue, "000")
                LoadSelectedSimpleEvent(TransientEventSimpleListLocal(CurrentSimpleEventIndex))
                Me.BTN_DupeSimpleEvent.Enabled = True
                Me.BTN_DeleteSimpleEvent.Enabled = True
            Else
                CurrentSimpleEventIndex = ""
                HideSelectedSimpleEventFrame()
                Me.BTN_DupeSimpleEvent.Enabled = False
                Me.BTN_DeleteSimpleEvent.Enabled = False
            End If
        End If
    End Sub
    Private Sub LST_MultiConditionEvents_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Loading Then Exit Sub
    End Sub

    Private Function GetEventFromMultiConditionEventCombo(ByVal Combo As RENVEVIAComboBox) As ITransientEvent
        ' The first character of the selected item's displayed text picks the collection: "S" for
        ' simple, "M" for multi-condition. Any other letter returns Nothing.
        Dim EventType As String = CStr(Combo.RENVEVIAListSelectedNameText()(0))
        Dim EventIndex As Integer = Combo.RENVEVIAListSelectedValue
        Select Case EventType
            Case "S"
                ' The assertion runs only when EXE_Mode is False.
                If Not EXE_Mode Then Debug.Assert(TransientEventSimpleListLocal.ContainsKey(CStr(EventIndex)))
                Return TransientEventSimpleListLocal(CStr(EventIndex))
            Case "M"
                If Not EXE_Mode Then Debug.Assert(TransientEventMultiConditionListLocal.ContainsKey(CStr(EventIndex)))
                Return TransientEventMultiConditionListLocal(CStr(EventIndex))
            Case Else
                Return Nothing
        End Select
    End Function

    Private Sub ReloadSimpleEventListBox(ByVal EventToSelect As String)
        ' Loading suppresses SelectedIndexChanged during the rebuild, so this method loads or
        ' hides the editor itself. It does not change CurrentSimpleEventIndex; callers set it.
        Loading = True
        LST_SimpleEvents.SuspendLayout()
        LST_SimpleEvents.BindStart()
        For Each Index As String In TransientEventSimpleListLocal.Keys
            ' Each item shows the event name and carries the numeric part of its key as its value,
            ' for example "S012" becomes 12.
            LST_SimpleEvents.RENVEVIAListAdd(TransientEventSimpleListLocal(Index).Name, CInt(Index.Substring(1)))
        Next
        LST_SimpleEvents.BindEnd()
        If EventToSelect <> "" Then
            LST_SimpleEvents.RENVEVIAListSetSelectedItem(CInt(EventToSelect.Substring(1)), True)
            LoadSelectedSimpleEvent(TransientEventSimpleListLocal(EventToSelect))
        Else
            LST_SimpleEvents.SelectedIndex = -1
            HideSelectedSimpleEventFrame()
        End If
        LST_SimpleEvents.ResumeLayout()
        ' Delete and duplicate both need a selected event, so they are enabled only when the
        ' rebuild left an item selected.
        Me.BTN_DeleteSimpleEvent.Enabled = (LST_SimpleEvents.SelectedIndex >= 0)
        Me.BTN_DupeSimpleEvent.Enabled = (LST_SimpleEvents.SelectedIndex >= 0)
        Loading = False
    End Sub

    ''' <summary>
    ''' Called after the key has already been removed, so CurrentIndex no longer matches any key. It
    ''' returns the first key after it in key order, otherwise the last key before it, otherwise "".
    ''' Example: keys S001, S003, S004 with S002 deleted gives S003; keys S001, S003 with S004
    ''' deleted gives S003. Comparison is binary ordinal; with three-digit zero padding that matches
    ''' numeric order.
    ''' </summary>
    Private Function FindIndexToSelectAfterDeletion(ByVal EventDict As Object, ByVal CurrentIndex As String) As String
        Dim iIndex As String = ""
        Dim iResult As String = ""
        ' EventDict is typed as Object, so Keys is resolved by late binding at run time.
        For Each sKeyString As String In CType(EventDict.Keys, IEnumerable)
            If sKeyString > CurrentIndex Then
                iResult = sKeyString
                Exit For
            ElseIf sKeyString < CurrentIndex Then
                iIndex = sKeyString
            End If
        Next
        If iResult > "" Then Return iResult
        Return iIndex
    End Function

    Private Function GetNextSimpleEventIndex() As String
        If TransientEventSimpleListLocal.Count = 0 Then Return "S001"
        ' The next ID is one past the number in the last key, for example last key "S005" gives
        ' "S006". Numbers left free by deleted events are not reused.
        Return "S" & Format(CInt(TransientEventSimpleListLocal.Keys.Last.Substring(1)) + 1, "000")
    End Function

    Private Function GetNextMultiConditionEventIndex() As String
        If TransientEventMultiConditionListLocal.Count = 0 Then Return "M001"
        Return "M" & Format(CInt(TransientEventMultiConditionListLocal.Keys.Last.Substring(1)) + 1, "000")
    End Function

    Private Sub AddSimpleEvent(Optional ByVal CopyEvent As TransientEventSimple = Nothing)
        Dim ID As String = GetNextSimpleEventIndex()
        Dim SimpleEvent As TransientEventSimple
        If CopyEvent Is Nothing Then
            ' Default to Static Pressure
            Dim TransEvent As New TransientEvent(eventEnum.eventStaticPressure, operatorEnum.operatorEqualTo, 0, "", -1, -1, -1, -1)
            SimpleEvent = New TransientEventSimple(ID, TransEvent, "")
        Else
            SimpleEvent = New TransientEventSimple(CopyEvent.BuildData)
            ' The duplicate gets a name no other event uses. "Inlet" becomes "Inlet Duplicate", or
            ' "Inlet Duplicate 1", "Inlet Duplicate 2" and so on if those are taken.
            ' DupeTextPreDelimit keeps the base text so suffixes are not stacked. The check with
            ' List.Contains is case-sensitive.
            Dim DupeTextPreDelimit As String = SimpleEvent.Name & " Duplicate"
            Dim DupeText As String = SimpleEvent.Name & " Duplicate"
            Dim n As Integer = 0
            Dim NameList As New List(Of String)
            For Each Item As TransientEventSimple In TransientEventSimpleListLocal.Values
                NameList.Add(Item.Name)
            Next
            While NameList.Contains(DupeText)
                n += 1
                DupeText = DupeTextPreDelimit & " " & n
            End While
            SimpleEvent.Name = DupeText
            ' The copy built from BuildData keeps the source's EventID, so it is replaced with the
            ' new key before the event is stored.
            SimpleEvent.EventID = ID
        End If
        TransientEventSimpleListLocal.Add(ID, SimpleEvent)
        ' Rebuilds the list and selects the new event; callers still have to update
        ' CurrentSimpleEventIndex.
        ReloadSimpleEventListBox(ID)
    End Sub

    Private Sub DeleteSimpleEvent(ByVal Index As String)
        ' References to the deleted key inside multi-condition events are replaced by "X000"
        ' rather than removed, so each Events list keeps its length and positions. "X000" matches
        ' no key made here, since keys start with S or M.
        TransientEventSimpleListLocal.Remove(Index)
        For Each Event2 As TransientEventMultiCondition In TransientEventMultiConditionListLocal.Values
            For i As Integer = 0 To Event2.Events.Count - 1
                If Event2.Events(i) = Index Then
                    Event2.Events(i) = "X000"
                End If
            Next
        Next

    End Sub

    Private Sub HideSelectedSimpleEventFrame()
        ' A child count above 1 means an editor is present at index 1. It is removed from the
        ' frame and its Changed handler is detached before Dispose, so the form holds no handler
        ' on a disposed control.
        If FRM_SelectedSimpleEvent.Controls.Count > 1 Then
            Dim OldControl As TransEvent_UC = DirectCast(FRM_SelectedSimpleEvent.Controls(1), TransEvent_UC)
            FRM_SelectedSimpleEvent.Controls.RemoveAt(1)
            RemoveHandler OldControl.Changed, AddressOf SimpleEventChanged
            OldControl.Dispose()
        End If
        FRM_SelectedSimpleEvent.Enabled = False
    End Sub

    Private Sub HideSelectedMultiConditionEventFrame()

    End Sub

    Private Sub LoadSelectedSimpleEvent(ByVal SelectedEvent As TransientEventSimple)
        FRM_SelectedSimpleEvent.Enabled = True

        ' Any existing editor is torn down as in HideSelectedSimpleEventFrame, so the frame never
        ' holds more than one editor. The new one is then appended as the second child, which is
        ' the index UpdateSimpleEvent reads.
        If FRM_SelectedSimpleEvent.Controls.Count > 1 Then
            Dim OldControl As TransEvent_UC = DirectCast(FRM_SelectedSimpleEvent.Controls(1), TransEvent_UC)
            FRM_SelectedSimpleEvent.Controls.RemoveAt(1)
            RemoveHandler OldControl.Changed, AddressOf SimpleEventChanged
            OldControl.Dispose()
        End If

        Dim TransEvent_Control As New TransEvent_UC(SelectedEvent)
        AddHandler TransEvent_Control.Changed, AddressOf SimpleEventChanged
        TransEvent_Control.Dock = DockStyle.Top
        FRM_SelectedSimpleEvent.Controls.Add(TransEvent_Control)
    End Sub
    Public Sub SimpleEventChanged(ByVal Sender As TransEvent_UC)
    End Sub


    Private Sub LoadSelectedMultiConditionEvent(ByVal SelectedEvent As TransientEventMultiCondition)

    End Sub

    Private Sub EventMultiCondition_UCTree_SelectedNodeChanged(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) Handles EventMultiCondition_UCTree.SelectedNodeChanged

        ' Menu items are reset to the state for no selection, then enabled per tree level: 0 is a
        ' multi-condition event, 1 is the node grouping its sub-events, 2 is a single sub-event.
        mDelete.Enabled = False
        mAddMulti.Enabled = True
        mAddSub.Enabled = False
        mRename.Enabled = False
        mDuplicate.Enabled = False

        ' With no focused node, only adding a new multi-condition event is possible.
        If node Is Nothing Then
            BTN_AddMultiConditionEvent.Enabled = True
            BTN_DeleteMultiConditionEvent.Enabled = False
            BTN_LinkSimpleEvent.Enabled = False
            BTN_DeleteMultiConditionEvent.Text = "Delete Multi-Condition Event"
            BTN_RenameMultiConditionEvent.Enabled = False
            BTN_DupeMultiEvent.Enabled = False
        Else
            Select Case node.Level
                Case 0 ' Multi-condition Event Selected
                    mDelete.Enabled = True
                    mDelete.Text = "Delete Multi-Condition Event"
                    mRename.Enabled = True
                    mAddSub.Enabled = True
                    mDuplicate.Enabled = True
                    BTN_AddMultiConditionEvent.Enabled = True
                    BTN_DeleteMultiConditionEvent.Enabled = True
                    BTN_LinkSimpleEvent.Enabled = True
                    BTN_DeleteMultiConditionEvent.Text = "Delete Multi-Condition Event"
                    BTN_RenameMultiConditionEvent.Enabled = True
                    BTN_DupeMultiEvent.Enabled = True
                Case 1
                    ' At level 1 the delete actions remove all sub-events; rename and duplicate
                    ' apply only to level 0.
                    mDelete.Enabled = True
                    mDelete.Text = "Remove All Sub-Events"
                    mAddSub.Enabled = True
                    BTN_AddMultiConditionEvent.Enabled = True
                    BTN_DeleteMultiConditionEvent.Enabled = True
                    BTN_LinkSimpleEvent.Enabled = True
                    BTN_DeleteMultiConditionEvent.Text = "Remove All Sub-Events"
                    BTN_RenameMultiConditionEvent.Enabled = False
                    BTN_DupeMultiEvent.Enabled = False
                Case 2
                    mDelete.Enabled = True
                    mDelete.Text = "Remove Sub-Event"
                    mAddSub.Enabled = True
                    BTN_AddMultiConditionEvent.Enabled = True
                    BTN_DeleteMultiConditionEvent.Enabled = True
                    BTN_LinkSimpleEvent.Enabled = True
                    BTN_DeleteMultiConditionEvent.Text = "Remove Sub-Event"
                    BTN_RenameMultiConditionEvent.Enabled = False
                    BTN_DupeMultiEvent.Enabled = False
            End Select
        End If
    End Sub

    Private Sub BTN_AddMultiConditionEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_AddMultiConditionEvent.Click
        Dim GetTextForm As New General_Textbox_Form
        GetTextForm.TXT_Name.Text = "Multi-Condition Event"
        GetTextForm.Text = "Multi-Condition Event"
        GetTextForm.LBL_Header.Text = "Multi-Condition Event:"
        Do
            If GetTextForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The lookup key is ToUpperRENVEVIA of the trimmed name with one trailing space
                ' appended. The same dialog instance is shown again until the name is unique or
                ' the user cancels, so the typed text is kept between attempts.
                If EventMultiCondition_UCTree.EventList.ContainsKey(ToUpperAFT(GetTextForm.TXT_Name.Text.Trim) & " ") Then
                    Common_Mod.ShowMessage("Choose a unique Multi-Condition Event name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                Else
                    AddMultiConditionEvent(GetTextForm.TXT_Name.Text.Trim)
                    EventMultiCondition_UCTree.CheckIcons(EventMultiCondition_UCTree.tvw_Events.FocusedNode)
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        GetTextForm.Dispose()
    End Sub

    Private Sub BTN_DeleteMultiConditionEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DeleteMultiConditionEvent.Click
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = EventMultiCondition_UCTree.tvw_Events.FocusedNode
        ' The confirmation prompt and the tree call depend on the focused node's level, matching
        ' the captions set in the SelectedNodeChanged handler. Each prompt defaults to No
        ' (Button2).
        If node Is Nothing Then Exit Sub
        Select Case node.Level
            Case 0
                If Common_Mod.ShowMessage("Are you sure you want to delete this Multi-Condition event and all the Sub-Events?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    EventMultiCondition_UCTree.DeleteMultiConditionEvent()
                End If
            Case 1
                If Common_Mod.ShowMessage("Are you sure you want to remove all the Sub-Events?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    EventMultiCondition_UCTree.DeleteSimpleEventsAll()
                End If
            Case 2
                If Common_Mod.ShowMessage("Are you sure you want to remove this Sub-Event?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    EventMultiCondition_UCTree.DeleteSimpleEvent()
                End If
        End Select
    End Sub

    Private Sub BTN_LinkSimpleEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_LinkSimpleEvent.Click
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = EventMultiCondition_UCTree.SelectedMultiConditionEventNode
        ' A sub-event with an empty ID is added under the selected multi-condition event; the
        ' simple event it refers to is chosen later in the tree.
        EventMultiCondition_UCTree.AddSimpleEvent(node, "")
    End Sub

    Private Sub EventManagerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Enter closes the form with OK only when the general preference asks for it.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        SetFonts(Me)
        ' Globals are copied into the local collections, the reverse of what OK does.
        CopyMultiConditionEvents(TransientEventMod.TransientEventMultiConditionList, TransientEventMultiConditionListLocal)
        CopySimpleEvents(TransientEventMod.TransientEventSimpleList, TransientEventSimpleListLocal)


        ' The tree receives the same local collection objects, not copies, so changes it makes
        ' land where OK reads them. It must have them before ReloadMultiConditionEvents builds the
        ' nodes.
        EventMultiCondition_UCTree.TransientEventMultiConditionListLocal = TransientEventMultiConditionListLocal
        EventMultiCondition_UCTree.TransientEventSimpleListLocal = TransientEventSimpleListLocal
        EventMultiCondition_UCTree.ReloadMultiConditionEvents(0)

        ' The rebuild runs with nothing selected. Selecting index 0 afterwards happens with
        ' Loading False, so SelectedIndexChanged fires and loads the first event into the editor.
        ReloadSimpleEventListBox("")
        If LST_SimpleEvents.Items.Count > 0 Then Me.LST_SimpleEvents.SelectedIndex = 0

        EventMultiCondition_UCTree.tvw_Events.ContextMenuStrip = Me.menuPopup
    End Sub

    Private Sub BTN_ExpandTree_Click(sender As Object, e As EventArgs) Handles BTN_ExpandTree.Click
        EventMultiCondition_UCTree.tvw_Events.ExpandAll()
    End Sub

    Private Sub BTN_ExpandNode_Click(sender As Object, e As EventArgs) Handles BTN_ExpandNode.Click
        If EventMultiCondition_UCTree.tvw_Events.FocusedNode IsNot Nothing Then EventMultiCondition_UCTree.tvw_Events.FocusedNode.ExpandAll()
    End Sub

    Private Sub BTN_CollapseTree_Click(sender As Object, e As EventArgs) Handles BTN_CollapseTree.Click
        EventMultiCondition_UCTree.tvw_Events.CollapseAll()
    End Sub
    Private Sub mDelete_Click(sender As Object, e As EventArgs) Handles mDelete.Click
        BTN_DeleteMultiConditionEvent_Click(Nothing, Nothing)
    End Sub
    Private Sub mAddSub_Click(sender As Object, e As EventArgs) Handles mAddSub.Click
        BTN_LinkSimpleEvent_Click(Nothing, Nothing)
    End Sub
    Private Sub mAddMulti_Click(sender As Object, e As EventArgs) Handles mAddMulti.Click
        BTN_AddMultiConditionEvent_Click(Nothing, Nothing)
    End Sub
    Private Sub mRename_Click(sender As Object, e As EventArgs) Handles mRename.Click
        BTN_RenameMultiConditionEvent_Click(Nothing, Nothing)
    End Sub
    Private Sub BTN_RenameMultiConditionEvent_Click(sender As Object, e As EventArgs) Handles BTN_RenameMultiConditionEvent.Click
        Dim GetTextForm As New General_Textbox_Form
        ' The current name and the collection key are read from the selected multi-condition
        ' node's columns. The uniqueness check below uses the same lookup as the add handler.
        GetTextForm.TXT_Name.Text = CStr(EventMultiCondition_UCTree.SelectedMultiConditionEventNode.GetValue(EventMultiCondition_UCTree.clEvent))
        Dim sIndex As String = CStr(EventMultiCondition_UCTree.SelectedMultiConditionEventNode.GetValue(EventMultiCondition_UCTree.clIndex))
        GetTextForm.Text = "Multi-Condition Event"
        GetTextForm.LBL_Header.Text = "Multi-Condition Event:"
        Do
            If GetTextForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If EventMultiCondition_UCTree.EventList.ContainsKey(ToUpperAFT(GetTextForm.TXT_Name.Text.Trim) & " ") Then
                    Common_Mod.ShowMessage("Choose a unique Multi-Condition Event name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                Else
                    ' The new name is written both to the local collection entry and to the tree
                    ' cell, so the two stay in agreement without reloading the tree.
                    TransientEventMultiConditionListLocal(sIndex).Name = GetTextForm.TXT_Name.Text.Trim
                    EventMultiCondition_UCTree.SelectedMultiConditionEventNode.SetValue(EventMultiCondition_UCTree.clEvent, GetTextForm.TXT_Name.Text.Trim)
                    EventMultiCondition_UCTree.CheckIcons(EventMultiCondition_UCTree.tvw_Events.FocusedNode)
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        GetTextForm.Dispose()
    End Sub

    Private Sub BTN_DupeMultiEvent_Click(sender As Object, e As EventArgs) Handles BTN_DupeMultiEvent.Click
        Dim GetTextForm As New General_Textbox_Form
        GetTextForm.TXT_Name.Text = "Multi-Condition Event Duplicate"
        GetTextForm.Text = "Duplicate Multi-Condition Event"
        GetTextForm.LBL_Header.Text = "Duplicate Multi-Condition Event:"
        Do
            If GetTextForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If EventMultiCondition_UCTree.EventList.ContainsKey(ToUpperAFT(GetTextForm.TXT_Name.Text.Trim) & " ") Then
                    Common_Mod.ShowMessage("Choose a Unique Multi-Condition Event Name.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                Else
                    ' The source of the duplicate is the event the tree reports as current.
                    ' AddMultiConditionEvent gives it a new "M###" key and copies its operator and
                    ' sub-event IDs.
                    AddMultiConditionEvent(GetTextForm.TXT_Name.Text.Trim, TransientEventMultiConditionListLocal(EventMultiCondition_UCTree.EventMultiConditionCurrentID))
                    EventMultiCondition_UCTree.CheckIcons(EventMultiCondition_UCTree.tvw_Events.FocusedNode)
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        GetTextForm.Dispose()
    End Sub

    Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Multi_Condition_Events).OpenHelpFile()
    End Sub
End Class
