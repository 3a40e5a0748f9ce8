' A dialog that flips or scales the workspace's pipes, junctions and annotations horizontally
' and/or vertically, either for every object or only for the current selection. On load it builds
' the diagram representation and puts all objects into its own movement tracker. OK validates the
' inputs, gathers the object numbers, calls ScaleFlipWorkspace, reconnects objects and records the
' movements as one undo action set. It then compares each pipe's junction labels with a snapshot
' taken before the change and offers to undo if any differ. The track bar and text box both hold
' the scale as a percentage.
Option Strict Off
Option Explicit On


Imports RENVEVIA

Friend Class WkspcScaleFlip_Form
    Inherits System.Windows.Forms.Form
    Private mvarCancelled As Boolean ' Local copy
    ''' <summary>
    ''' Kept apart from the shared SelectedObjs: it is filled with every object on load so that
    ''' SelectionMoved can turn all resulting movements into a single undo action set.
    ''' </summary>
    Private AllObjMovements As New SelectedObjects

    Private Sub ScaleWSForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' The modifier flags sit above bit 16 of KeyData, so integer division by &H10000 gives
        ' Shift = 1, Control = 2, Alt = 4 (combined by addition).
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If ((eventArgs.Modifiers = Keys.Control) And (eventArgs.KeyCode = Keys.K)) Then
        ElseIf KeyCode = Keys.F1 Then
            ' F1 opens the same help topic as the Help button.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If

    End Sub


    ''' <summary>
    ''' Set False on load and True only by the Cancel button; closing through OK leaves it False.
    ''' </summary>
    Friend Property Cancelled() As Boolean
        ' Enable external exposure of the Cancelled property.
        Get
            Cancelled = mvarCancelled
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelled = Value
        End Set
    End Property


    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        'This code is executed when the user presses the CANCEL button
        'which is on the Scale Flip form.
        'This variable is used by the WkspcScaleFlip_Form to determine
        'whether the user canceled out of the dialog box.
        Cancelled = True
        ' And they've explicitly cancelled
        Me.Close()
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

        HelpSource.HelpLinks(HelpSource.HelpEnum.Scale_flip_Workspace_Description).OpenHelpFile()

    End Sub


    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        Dim msg As String
        Dim ScaleGlobFact As Single
        Dim PrevPipeMaxNum As Integer
        Dim PrevJctMaxNum As Integer
        Dim PrevLastPipeNum As Integer
        Dim PrevLastJctNum As Integer
        Dim AnnotNum As Integer
        Dim LastAnnotNum As Integer
        Dim BadScaleSelect As Boolean
        Dim Scale As Integer
        Dim U, D As Integer
        Dim Horizontally As Boolean
        Dim Vertically As Boolean
        Dim SelectOpts As ObjSelectEnum
        Dim PipeNumbers(1) As Integer
        Dim JctNumbers(1) As Integer
        Dim AnnotationNumbers(1) As Integer

        ' The Scale flag is 0 for scaling and 1 for flipping; ScaleFlipWorkspace receives it and
        ' the warning texts below pick their wording from it.
        If OPT_Action_Scale.Checked Then
            Scale = 0
        Else
            Scale = 1
        End If

        ' The text box holds a percentage, so "150" gives a factor of 1.5; a zero or negative
        ' value is rejected before anything is changed.
        ScaleGlobFact = 0.01 * CommonNumbers.CSingle(Me.TextBox1.Text, False, False)

        If ScaleGlobFact <= 0.0# Then
            msg = "Scale factor must be larger than zero."
            Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        If CHK_Horiz.CheckState = CheckState.Checked Then
            Horizontally = True
        Else
            Horizontally = False
        End If

        If CHK_Vert.CheckState = CheckState.Checked Then
            Vertically = True
        Else
            Vertically = False
        End If

        ' In all-objects mode the shared selection is replaced by pipe indexes 1..MaxPipeIndex and
        ' junction indexes 1..MaxJctIndex, which also lets the connectivity snapshot below cover
        ' every pipe; this happens before the direction check, so the selection stays changed even
        ' if that check exits.
        If CHK_Select.CheckState = CheckState.Unchecked Then
            SelectOpts = ObjSelectEnum.ObjSelectAll

            'Make sure all pipes and junctions have been added to the selected objects list
            With SelectedObjs
                .ClearAllSelections()
                For U = 1 To MaxPipeIndex
                    .AddSelectedPipe(U)
                Next
                For U = 1 To MaxJctIndex
                    .AddSelectedJct(U)
                Next
            End With


        Else
            SelectOpts = ObjSelectEnum.ObjSelectWorkspaceSelected
        End If

        'if neither horizonally or vertically are scaled then exit here
        If Not Horizontally And Not Vertically Then
            ' With no direction ticked there is nothing to transform, and the message wording
            ' follows the chosen action.
            If Scale = 0 Then
                msg = "Neither horizontal or vertical are selected for scaling. No scaling performed."
            Else
                msg = "Neither horizontal or vertical are selected for flipping. No flipping performed."
            End If
            Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If


        ' Only selected-only mode can have an empty selection, since all-objects mode has just
        ' filled it.
        If (CHK_Select.CheckState = CheckState.Checked) Then
            If Not SelectedObjs.AnySelected() Then
                If Scale = 0 Then
                    msg = "No pipes, junctions or annotations are selected for scaling. No scaling performed."
                Else
                    msg = "No pipes, junctions or annotations are selected for scaling. No flipping performed."
                End If
                Common_Mod.ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If
        End If


        ' Gather the pipe, junction and annotation numbers chosen by SelectOpts; these arrays and
        ' last-number variables are what ScaleFlipWorkspace works on.
        FillPipeArray(SelectOpts, PipeNumbers, PrevLastPipeNum, False, -1)
        FillJctArray(SelectOpts, JctNumbers, PrevLastJctNum, False, -1, 0)
        FillAnnotArray(SelectOpts, AnnotationNumbers, LastAnnotNum)

        ' Snapshot taken before any geometry changes, keyed by pipe number rather than index and
        ' holding the upstream and downstream junction labels, so that reconnection after the
        ' transform can be compared against it.
        Dim PipeJctConnectivity As New Dictionary(Of Integer, Tuple(Of Integer, Integer))()
        For Each Index As Integer In SelectedObjs.GetSelectedPipes
            PipeJctConnectivity.Add(PipeObj(Index).Number, New Tuple(Of Integer, Integer)(PipeObj(Index).UpstreamJctLabel, PipeObj(Index).DownstreamJctLabel))
        Next
        ' On a False result the form stays open and nothing after this point runs.
        If ScaleFlipWorkspace(CHK_Select.Checked, Scale, Horizontally, Vertically, PipeNumbers, PrevLastPipeNum, JctNumbers, PrevLastJctNum, AnnotationNumbers, LastAnnotNum, False, ScaleGlobFact) = False Then
            Exit Sub
        End If

        ' Objects are reconnected at their new positions, and this is what can change
        ' pipe-to-junction links when shrinking pulls objects close together.
        ComponentData.AutoConnectAll(True, False)
        ComponentData.ModelChangeEffect(-1, False, False)
        FORMWorkspace.SaveLastViewFlag = False

        'transit all movements to the movements stack for SetMovements update
        AllObjMovements.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcScaleFlip, True, False)

        ' Runs against the workspace undo list right after the scale/flip action set has been
        ' recorded.
        CheckForClearOutput(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1, UndoRedoMgr.actionListEnum.actionListUndo)

        Dim PipeNumsHaveChanged As Boolean = False
        For Each KeyPair As KeyValuePair(Of Integer, Tuple(Of Integer, Integer)) In PipeJctConnectivity
            ' Each snapshot key is a pipe number, so it is mapped back to an index; the first
            ' differing upstream or downstream label is enough to raise the prompt.
            If PipeObj(Workspace_Mod.PipeIndexFromTag(KeyPair.Key)).UpstreamJctLabel <> KeyPair.Value.Item1 OrElse PipeObj(Workspace_Mod.PipeIndexFromTag(KeyPair.Key)).DownstreamJctLabel <> KeyPair.Value.Item2 Then
                PipeNumsHaveChanged = True
                Exit For
            End If
        Next

        If PipeNumsHaveChanged Then
            msg = "The Scaling factor was small enough that pipe/junction connections changed or the pipes were not all connected." & vbCrLf & vbCrLf & "Do you want to continue (this will break object connections!)?"
            If Common_Mod.ShowMessage(msg, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0) = DialogResult.Cancel Then
                ' Cancel in the prompt undoes the action set that was just recorded, and the form
                ' still closes afterwards.
                UndoRedoManager.UndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1, False, True)
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

        Me.Close()


    End Sub

    Private Sub ScaleWSForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SuppressClearOutput = True


        ' Make sure that the Diagram represent of the workspace exists and is up to date
        ' that it is up to date but ARE NOT BUILT FOR UNDO MANAGER ETC.
        WorkspaceComparer.BuildDiagramRepresentation(False)
        ' Called after the diagram has been built, so the tracker holds the workspace as it stands
        ' when the dialog opens.
        AllObjMovements.SelectAllObjects()


        SetFonts(Me)

        Cancelled = False
        ' Initialization


        ' Initialize the dialog to flip the pipe and 
        ' scale horizontally and vertically
        ' These are the defaults if the user chooses either to flip
        ' or scale the Global  components

        OPT_Action_Flip.Checked = True

        ' Flip was checked just above, which fires its CheckedChanged handler so the scale
        ' controls start disabled; both directions and selected-only mode are the defaults.
        CHK_Horiz.Checked = True
        CHK_Vert.Checked = True
        CHK_Select.Checked = True
        ' default to only those objects that are selected.

    End Sub

    ''' <summary>
    ''' Both option handlers set their layout without reading Checked, so each also runs when its
    ''' own button is being unchecked.
    ''' </summary>
    Private Sub OPT_Action_Flip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Action_Flip.CheckedChanged

        CHK_Horiz.Text = "Flip &Horizontal"
        CHK_Vert.Text = "Flip &Vertical"
        LBL_Scale.Enabled = False
        TrackBar1.Enabled = False
        TextBox1.Enabled = False
        IMG_ScaleHorizontal.Visible = False
        IMG_ScaleVertical.Visible = False
        IMG_FlipHorizontal.Visible = True
        IMG_FlipVertical.Visible = True

    End Sub

    Private Sub OPT_Action_Scale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Action_Scale.CheckedChanged

        CHK_Horiz.Text = "Scale &Horizontal"
        CHK_Vert.Text = "Scale &Vertical"
        LBL_Scale.Enabled = True
        TrackBar1.Enabled = True
        TextBox1.Enabled = True
        IMG_ScaleHorizontal.Visible = True
        IMG_ScaleVertical.Visible = True
        IMG_FlipHorizontal.Visible = False
        IMG_FlipVertical.Visible = False

    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' Snaps down to a multiple of 5, so 37 becomes 35; values below 5, such as 3 rounding to
        ' 0, are raised to 5 so the factor can never be zero.
        TrackBar1.Value = (TrackBar1.Value \ 5) * 5
        If TrackBar1.Value < 5 Then TrackBar1.Value = 5 'cannot have zero as a value, minimum 5 instead
        TextBox1.Text = TrackBar1.Value
    End Sub


    ''' <summary>
    ''' Numeric text within Integer range is rounded by CInt, which rounds halves to even, so
    ''' "102.5" becomes "102"; results outside 5..400 and non-numeric text fall back to "100", and
    ''' the track bar is then set to match.
    ''' </summary>
    Public Sub CheckScale()

        If IsNumeric(TextBox1.Text) AndAlso Math.Abs(CDbl(TextBox1.Text)) < Integer.MaxValue Then
            TextBox1.Text = CInt(TextBox1.Text)
            If CInt(TextBox1.Text) < 5 Or CInt(TextBox1.Text) > 400 Then TextBox1.Text = "100" 'Give a default value
        Else
            TextBox1.Text = "100" 'Give a default value
        End If
        TrackBar1.Value = CInt(TextBox1.Text)
    End Sub
End Class
