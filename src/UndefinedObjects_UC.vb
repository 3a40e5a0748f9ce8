' Lists the pipes and junctions whose Defined flag is False, shows the properties a chosen one
' still lacks, and highlights chosen objects on the workspace diagram. LoadListBoxes fills both
' lists in ascending object-number order and stores each row's value as a signed index: negative
' for a pipe, positive for a junction, and 0 for the placeholder row shown when a list has no
' entries. Every handler decodes that sign to pick the object array. Selecting a row fills the
' properties panel through the Fill...PropertyDefList methods, and double-clicking opens the spec
' window and then rebuilds the lists. Copy and Save walk both lists to produce a text report.
' LoadFlag, SuppressNavGroupResize and ContractingOrExpandingAll stop handlers from re-entering
' while lists or nav bar groups are changed in code.
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports System.Text
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils

Friend Class UndefinedObjects_UC
    Inherits System.Windows.Forms.UserControl
#Region "Class Variables"
    Friend AFTListBoxesInitialized As Boolean = False
    ''' <summary>
    ''' True while the lists are rebuilt or one list is deselected in code; SelectedIndexChanged
    ''' then stops after its deselect branch, so it neither refills the panel nor clears the other
    ''' list in turn.
    ''' </summary>
    Dim LoadFlag As Boolean
    ''' <summary>
    ''' When True the control is hosted by the analysis setup form, and Load leaves the workspace's
    ''' undefined panel and diagram untouched.
    ''' </summary>
    Friend AnalysisSetupUsage As Boolean = False
    ''' <summary>
    ''' Set for the whole of SetStatusGroupHeights so the GroupExpanded and GroupCollapsed handlers
    ''' don't call it again while heights are being assigned.
    ''' </summary>
    Dim SuppressNavGroupResize As Boolean = False
    ''' <summary>
    ''' True while Expand or Contract toggles every group, making SetStatusGroupHeights return at
    ''' once instead of recalculating for each toggle.
    ''' </summary>
    Dim ContractingOrExpandingAll As Boolean = False
#End Region
#Region "Form Load and Paint Handling"
    Public Sub New()
        InitializeComponent()
        InitListControls(Me)
    End Sub
    Private Sub UndefinedObjectsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Exits in the designer so the workspace form and project data used below are not touched
        ' at design time.
        If Me.DesignMode = True Then : Exit Sub : End If
        SetFonts(Me)
        ' Standalone use: the workspace's undefined panel takes this control's width and the
        ' diagram is kept in front.
        If Not AnalysisSetupUsage Then
            FORMWorkspace.pnlUndefined.Width = Me.Width
            FORMWorkspace.DiagramWS.BringToFront()
        End If
        ' Default pipe icon for the properties group; a selected junction row swaps in that
        ' junction's own image.
        GRP_UndProps.ImageOptions.SmallImage = Graphics.ResizeImage(My.Resources.toolboxDrawpipe,
                                                New Size(18, 18),
                                                System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic, True)
        Me.LoadListBoxes()
        ' Heights depend on which groups LoadListBoxes left expanded, so this must run after it.
        SetStatusGroupHeights()
    End Sub
    Private Sub UndefinedObjectsForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Recomputing on every paint keeps group heights in step with the control's current
        ' height.
        SetStatusGroupHeights()
    End Sub
#End Region
    ''' <summary>
    ''' Rebuilds both lists from scratch. Example: pipes numbered 7, 3, 12 at indices 1 to 3 give
    ''' sorted tags 3, 7, 12. PipeIndexFromTag(3) maps back to index 2, and if pipe 2 is undefined
    ''' its row reads "3&lt;tab&gt;name" with value -2.
    ''' </summary>
    Friend Sub LoadListBoxes()
        Dim PipeIndex As Integer, JctIndex As Integer, i As Integer, LineString As String
        Dim PipeTag() As Integer = Nothing, JctTag() As Integer = Nothing
        Dim NoUndefinedPipes As Boolean = False, NoUndefinedJcts As Boolean = False

        Try
            ' Stays True through the rebuild, so the SelectedIndex = -1 resets below only clear
            ' the properties panel.
            LoadFlag = True

            If MaxPipeIndex > 0 Then
                ' Tags occupy slots 1 to MaxPipeIndex, matching the 1-based object arrays.
                ReDim PipeTag(MaxPipeIndex)
                For PipeIndex = 1 To MaxPipeIndex : PipeTag(PipeIndex) = PipeObj(PipeIndex).Number : Next
            End If
            ' Sorting object numbers rather than indices orders rows by number regardless of the
            ' order objects were created.
            Sort_Integer_Array(PipeTag, MaxPipeIndex)
            If MaxJctIndex > 0 Then
                ReDim JctTag(MaxJctIndex)
                For JctIndex = 1 To MaxJctIndex : JctTag(JctIndex) = JctObj(JctIndex).Number : Next
            End If
            Sort_Integer_Array(JctTag, MaxJctIndex)

            With LST_UndefinedPipes
                .BindStart()
                For i = 1 To MaxPipeIndex
                    PipeIndex = PipeIndexFromTag(PipeTag(i))
                    If Not PipeObj(PipeIndex).Defined Then
                        LineString = ToSTR(PipeTag(i)) & vbTab & PipeObj(PipeIndex).Name
                        ' The negative value marks a pipe row; DoubleClick, SelectedIndexChanged,
                        ' Copy, Save and RefillSelectedProperties all decode rows by this sign.
                        .RENVEVIAListAdd(LineString, -PipeIndex)
                    End If
                Next i
                .BindEnd()
                ' An empty list gets a message row valued 0, which handlers treat as no object and
                ' at which Copy and Save stop scanning.
                If .Items.Count = 0 Then
                    .BindStart() : .RENVEVIAListAdd("All Pipes Are Defined", 0) : .BindEnd()
                    NoUndefinedPipes = True
                End If
                ' No row is left selected, so the deselect branch of SelectedIndexChanged clears
                ' the properties panel.
                .SelectedIndex = -1
            End With

            With LST_UndefinedJcts
                .BindStart()
                For i = 1 To MaxJctIndex
                    JctIndex = JctIndexFromTag(JctTag(i))
                    If Not JctObj(JctIndex).Defined Then
                        LineString = ToSTR(JctTag(i)) & vbTab & JctObj(JctIndex).Name
                        ' The type is appended only when the name differs from the type text. A
                        ' junction still named after its type shows once, while one renamed "Inlet
                        ' A" gets its type in parentheses.
                        If JctObj(JctIndex).Name <> JunctionTypeText(JctObj(JctIndex).JctType) Then
                            LineString &= vbTab & AddParen(JunctionTypeText(JctObj(JctIndex).JctType), False)
                        End If
                        ' Junction rows keep the positive index.
                        .RENVEVIAListAdd(LineString, JctIndex)
                    End If
                Next i
                .BindEnd()
                If .Items.Count = 0 Then
                    .BindStart() : .RENVEVIAListAdd("All Junctions Are Defined", 0) : .BindEnd()
                    NoUndefinedJcts = True
                End If
                .SelectedIndex = -1
            End With

            ' With only placeholder rows the panel is emptied and its caption and icon reset;
            ' otherwise a group whose list holds just the placeholder is collapsed.
            If NoUndefinedPipes And NoUndefinedJcts Then
                LST_UndefinedProperties.RENVEVIAList.Clear()
                GRP_UndProps.ImageOptions.SmallImage = Graphics.ResizeImage(My.Resources.toolboxDrawpipe,
                                        New Size(18, 18),
                                        System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic, True)
                GRP_UndProps.Caption = "Undefined Properties:"
            Else
                ' if no undefined pipes set pipes group expanded to false, same/ junctions
                GRP_UndPipes.Expanded = Not NoUndefinedPipes
                GRP_UndJcts.Expanded = Not NoUndefinedJcts
            End If
            ' Group expansion may have changed above, so the height is divided again.
            Me.SetStatusGroupHeights()
            LoadFlag = False

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub
#Region "Event Handling"
    ''' <summary>
    ''' Double-click makes the row's object current in the workspace, selects it, opens its spec
    ''' window, then rebuilds the lists.
    ''' </summary>
    Private Sub LST_Undefined_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_UndefinedJcts.DoubleClick, LST_UndefinedPipes.DoubleClick
        Dim TagIndex As Integer, lst As RENVEVIAListBox

        lst = CType(sender, RENVEVIAListBox)
        TagIndex = lst.RENVEVIAListSelectedValue()
        ' The placeholder row names no object.
        If TagIndex = 0 Then : Exit Sub : End If
        ' A negative value is a pipe; the other workspace index is zeroed so only one object is
        ' current.
        If TagIndex < 0 Then
            TagIndex = Math.Abs(TagIndex)
            With FORMWorkspace
                .WorkspaceJctIndex = 0
                .WorkspacePipeIndex = TagIndex
            End With
        Else
            With FORMWorkspace
                .WorkspaceJctIndex = TagIndex
                .WorkspacePipeIndex = 0
            End With
        End If
        ' The spec window opens only when exactly one diagram object ended up selected.
        Me.FindObjects(lst)
        If FORMWorkspace.DiagramWS.Selection.Count = 1 Then
            OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageNormalNoJump)
        End If
        ' When the control sits five containers below an AnalysisSetup_Form, that form's section
        ' status is refreshed; the empty Catch ignores a host of any other type.
        If Me.Parent.Parent.Parent.Parent.Parent IsNot Nothing Then
            Try
                CType(Me.Parent.Parent.Parent.Parent.Parent, AnalysisSetup_Form).UpdateCurrentSectionStatus()
            Catch ex As Exception
            End Try
        End If
        ' Edits made in the spec window may have defined the object, so the lists are rebuilt,
        ' which also clears their selection.
        Me.LoadListBoxes()
    End Sub
    ''' <summary>
    ''' Shows the undefined properties of the chosen row and highlights it, keeping at most one of
    ''' the two lists selected.
    ''' </summary>
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal o As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_UndefinedJcts.SelectedIndexChanged, LST_UndefinedPipes.SelectedIndexChanged
        Dim ObjectNumber As Integer, Index As Integer
        Dim NumLines As Integer
        Dim LineString(1) As String
        Dim lst As RENVEVIAListBox = CType(o, RENVEVIAListBox)
        ' This branch runs even while LoadFlag is set, so the resets in LoadListBoxes and the
        ' deselect just below still empty the panel.
        If lst.SelectedIndex = -1 Then
            LST_UndefinedProperties.RENVEVIAList.Clear()
            GRP_UndProps.ImageOptions.SmallImage = Graphics.ResizeImage(My.Resources.toolboxDrawpipe,
                        New Size(18, 18),
                        System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic, True)
            GRP_UndProps.Caption = "Undefined Properties:"
            Exit Sub
        End If
        '--
        If LoadFlag Then : Exit Sub : End If
        ' Clearing the other list fires its own handler, which empties the panel before this
        ' handler refills it; LoadFlag stops that handler going further.
        If lst Is LST_UndefinedJcts Then
            LoadFlag = True
            LST_UndefinedPipes.SelectedIndex = -1
            LST_UndefinedPipes.SelectedIndex = -1
            LoadFlag = False
        Else
            LoadFlag = True
            LST_UndefinedJcts.SelectedIndex = -1
            LST_UndefinedJcts.SelectedIndex = -1
            LoadFlag = False
        End If
        '--
        Index = lst.RENVEVIAListSelectedValue()
        ' The placeholder row gets an empty panel and the caption is left as it was.
        If Index = 0 Then
            LST_UndefinedProperties.BindStart()
            LST_UndefinedProperties.BindEnd()
            Exit Sub
        End If
        If Index < 0 Then
            ' Pipe values are the negated index, so Abs recovers it.
            ObjectNumber = PipeObj(Math.Abs(Index)).Number
            GRP_UndProps.Caption = "Undefined Properties for Pipe " & ToSTR(ObjectNumber) & ":"
            GRP_UndProps.ImageOptions.SmallImage = Graphics.ResizeImage(My.Resources.toolboxDrawpipe,
                        New Size(18, 18),
                        System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic, True)
            FillPipePropertyDefList(Math.Abs(Index), NumLines, LineString)
        Else
            ObjectNumber = JctObj(Math.Abs(Index)).Number
            GRP_UndProps.Caption = "Undefined Properties for " & " Junction " & ToSTR(ObjectNumber) & ":"
            ' The junction icon is taken from its diagram node image so it matches the drawing.
            GRP_UndProps.ImageOptions.SmallImage = Graphics.ResizeImage(JctObj(Math.Abs(Index)).GoJunction.Image.Image,
                        New Size(18, 18),
                        System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic, True)
            FillJctPropertyDefList(Math.Abs(Index), NumLines, LineString)
        End If
        ' The chosen object is also selected and centred on the diagram.
        FindObjects(lst)
    End Sub
#End Region
#Region "Fill Property Listboxes with Undefined Properties"
    ''' <summary>
    ''' Collects the junction's property lines into LineString(1 to NumLines) and shows them trimmed
    ''' in the panel. LineString is ByRef because ReDim replaces it, and Copy and Save read the
    ''' lines from it after the call.
    ''' </summary>
    Private Sub FillJctPropertyDefList(ByRef JctIndex As Integer, ByRef NumLines As Integer,
                                       ByRef LineString() As String)
        Dim LineStr As String, LineNum As Integer, Index As Integer
        Dim ChkErr As Boolean = False, CompOnly As Boolean = True
        ' Slot 0 stays unused; lines start at index 1.
        ReDim LineString(MaxPropsPerItem)
        ' In EXE_Mode a runtime error skips to the next statement instead of propagating.
        If EXE_Mode Then : On Error Resume Next : End If
        With JctObj(JctIndex)
            ' The junction's definition check runs with CompOnly True before its property strings
            ' are read.
            ChkErr = .IsJctDefined(ChkErr, CompOnly)
            LineNum = 0 : NumLines = 0
            ' LineNum is passed back into GetPropertyDefinedString on each pass, and the loop
            ' stops once it comes back as 0 or less.
            Do
                With JctObj(JctIndex)
                    Index = 0
                    .GetPropertyDefinedString(LineNum, Index, True, LineStr)
                End With
                If LineNum > 0 Then
                    NumLines += 1
                    LineString(NumLines) = LineStr
                End If
            Loop While LineNum > 0
            With LST_UndefinedProperties
                .BindStart()
                For LineNum = 1 To NumLines
                    ' Property rows carry -1 because they stand for no object; Trim removes
                    ' padding from the stored text.
                    .RENVEVIAListAdd(LineString(LineNum).Trim, -1)
                Next
                .BindEnd()
                .SelectedIndex = -1
            End With
        End With
    End Sub
    ''' <summary>
    ''' Works like FillJctPropertyDefList, except that the definition check passes False as its last
    ''' argument while the property strings are still requested with CompOnly True.
    ''' </summary>
    Private Sub FillPipePropertyDefList(ByRef PipeIndex As Integer, ByRef NumLines As Integer,
                                        ByRef LineString() As String)
        Dim LineStr As String, LineNum As Integer, Index As Integer
        Dim CompOnly As Boolean = True
        Dim ChkErr As Boolean = False
        ReDim LineString(MaxPropsPerItem)
        If EXE_Mode Then : On Error Resume Next : End If
        With PipeObj(PipeIndex)
            ChkErr = .IsPipeDefined(ChkErr, False)
            LineNum = 0 : NumLines = 0
            Do
                With PipeObj(PipeIndex)
                    Index = 0
                    CompOnly = True
                    .GetPropertyDefinedString(LineNum, Index, CompOnly, LineStr)
                End With
                If LineNum > 0 Then
                    NumLines += 1
                    LineString(NumLines) = LineStr
                End If
            Loop While LineNum > 0
            With LST_UndefinedProperties
                .BindStart()
                For LineNum = 1 To NumLines
                    .RENVEVIAListAdd(LineString(LineNum).Trim, -1)
                Next
                .BindEnd()
                .SelectedIndex = -1
            End With
        End With
    End Sub
#End Region
#Region "Resize Nav Bar Groups"
    ''' <summary>
    ''' Shares the nav bar height among expanded, visible groups. Each group gets a 20-pixel caption
    ''' allowance plus 10 overall. Example: height 400 with 3 groups, 2 expanded: 400 - 60 - 10 =
    ''' 330, so each expanded group gets 165.
    ''' </summary>
    Friend Sub SetStatusGroupHeights()

        If ContractingOrExpandingAll Then : Exit Sub : End If

        SuppressNavGroupResize = True
        ' BeginUpdate batches the height changes into one redraw.
        NVB_Status.BeginUpdate()

        Dim AvailableHeight As Integer = NVB_Status.Height -
                        20 * NVB_Status.Groups.Count - 10
        Dim numGroups As Integer = 0
        Dim p As NavBarGroup
        For Each p In NVB_Status.Groups
            If p.Expanded And p.Visible Then numGroups += 1
        Next
        ' With nothing expanded there is nothing to size; the flag and the update lock are
        ' released before leaving so events and painting resume.
        If numGroups = 0 Then
            SuppressNavGroupResize = False
            NVB_Status.EndUpdate()
            Exit Sub
        End If
        AvailableHeight = CInt(AvailableHeight / numGroups)
        For Each p In NVB_Status.Groups
            If p.Expanded And p.Visible Then
                p.GroupClientHeight = AvailableHeight
            End If
        Next
        SuppressNavGroupResize = False
        NVB_Status.EndUpdate()

    End Sub
    ''' <summary>
    ''' Making a group active toggles its expanded state.
    ''' </summary>
    Private Sub NVB_Status_ActiveGroupChanged(ByVal sender As Object, ByVal e As NavBarGroupEventArgs) Handles NVB_Status.ActiveGroupChanged
        e.Group.Expanded = Not e.Group.Expanded
    End Sub
    Private Sub NVB_Status_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NVB_Status.MouseDown
        Dim info As NavBarHitInfo
        Dim nv As NavBarControl = NVB_Status
        info = nv.CalcHitInfo(e.Location)
        ' A click on a group caption toggles that group open or closed.
        If info.HitTest = NavBarHitTest.GroupCaption Then
            info.Group.Expanded = Not info.Group.Expanded
        End If
    End Sub
    Private Sub NVB_Status_GroupCollapsed(ByVal sender As Object, ByVal e As NavBarGroupEventArgs) Handles NVB_Status.GroupCollapsed
        ' Ignored while SetStatusGroupHeights itself is changing groups.
        If SuppressNavGroupResize Then : Exit Sub : End If
        SetStatusGroupHeights()
    End Sub
    Private Sub NVB_Status_GroupExpanded(ByVal sender As Object, ByVal e As NavBarGroupEventArgs) Handles NVB_Status.GroupExpanded
        If SuppressNavGroupResize Then : Exit Sub : End If
        SetStatusGroupHeights()
    End Sub
#End Region
#Region "Barbutton Handling"
    ''' <summary>
    ''' Copies a report of every undefined object and its missing properties to the clipboard, one
    ''' block per object.
    ''' </summary>
    Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BarBTN_Copy.ItemClick
        Dim Ind As Integer, i As Integer, LineIndex As Integer, PipeIndex As Integer
        Dim JctIndex As Integer, NumLines As Integer
        Dim LineString(1) As String
        Dim CompleteStr As New StringBuilder
        Dim FirstTime As Boolean = True
        With LST_UndefinedPipes
            For i = 0 To .RENVEVIAList.Count - 1
                ' Abs turns a pipe row's negative value into its index; 0 is the placeholder and
                ' ends the scan.
                Ind = Math.Abs(.RENVEVIAListGetValueByIndex(i))
                If Ind = 0 Then : Exit For : End If ' no undefined pipes
                PipeIndex = Ind
                ' Filling each pipe's list rebinds LST_UndefinedProperties, so the panel is
                ' refilled for the selected row at the end.
                Me.FillPipePropertyDefList(PipeIndex, NumLines, LineString)
                ' A blank line separates blocks, but none comes before the first.
                If Not FirstTime Then
                    CompleteStr.Append(vbCrLf & vbCrLf)
                Else
                    FirstTime = False
                End If
                CompleteStr.Append(PipeObj(PipeIndex).NumberAndName(True, 1, False))
                For LineIndex = 1 To NumLines
                    CompleteStr.Append(vbCrLf & vbTab & LineString(LineIndex))
                Next
            Next
        End With
        With LST_UndefinedJcts
            For i = 0 To .RENVEVIAList.Count - 1
                Ind = .RENVEVIAListGetValueByIndex(i)
                ' Junction rows are positive, so a value of 0 or less is the placeholder.
                If Ind <= 0 Then : Exit For : End If
                JctIndex = Ind
                Me.FillJctPropertyDefList(JctIndex, NumLines, LineString)
                If Not FirstTime Then
                    CompleteStr.Append(vbCrLf & vbCrLf)
                Else
                    FirstTime = False
                End If
                CompleteStr.Append(JctObj(JctIndex).NumberAndName(True, 1, False))
                For LineIndex = 1 To NumLines
                    CompleteStr.Append(vbCrLf & vbTab & LineString(LineIndex))
                Next
            Next
        End With
        ' The clipboard is cleared even when there is no text, so nothing stale remains after
        ' copying an empty report.
        With My.Computer.Clipboard
            .Clear()
            If CompleteStr.Length > 0 Then
                .SetText(CompleteStr.ToString())
            End If
        End With
        ' The properties list is refilled for the selected row, or emptied when none is selected.
        RefillSelectedProperties()
    End Sub
    ''' <summary>
    ''' Expands every group with per-group resizing off, then divides heights once at the end.
    ''' </summary>
    Private Sub BTN_Expand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarBTN_Expand.ItemClick
        ContractingOrExpandingAll = True
        NVB_Status.BeginUpdate()
        For Each p As NavBarGroup In NVB_Status.Groups
            p.Expanded = True
        Next
        NVB_Status.EndUpdate()
        ContractingOrExpandingAll = False
        SetStatusGroupHeights()
    End Sub
    ''' <summary>
    ''' Collapses every group; no height pass follows, since with none expanded
    ''' SetStatusGroupHeights would return without sizing anything.
    ''' </summary>
    Private Sub BTN_Contract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarBTN_Contract.ItemClick
        ContractingOrExpandingAll = True
        NVB_Status.BeginUpdate()
        For Each p As NavBarGroup In NVB_Status.Groups
            p.Expanded = False
        Next
        NVB_Status.EndUpdate()
        ContractingOrExpandingAll = False
    End Sub
    ''' <summary>
    ''' The panel is hidden by setting its width to 0 and hiding its splitter.
    ''' </summary>
    Private Sub BarBTN_Close_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBTN_Close.ItemClick
        FORMWorkspace.pnlUndefined.Width = 0
        FORMWorkspace.Splitter_Undefined.Visible = False
    End Sub
    ''' <summary>
    ''' Writes the same per-object report as Copy to a text file, headed by the project and scenario
    ''' paths.
    ''' </summary>
    Private Sub BTN_Save_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BarBTN_Save.ItemClick
        Dim Ind As Integer, JctIndex As Integer, PipeIndex As Integer
        Dim NumLines As Integer, LineIndex As Integer, Res As DialogResult, i As Integer
        Dim LineString(1) As String
        Res = DisplaySaveFileDialog("Save Undefined Objects As", "Text (*.txt)|*.txt", ".txt", "Undefined Objects.txt", Me, Nothing, True)
        If Res = Windows.Forms.DialogResult.Cancel Then : Exit Sub : End If
        ' The legacy Err object is checked after the dialog; its code is turned into text by
        ' CMDialogErrorCheck and indented six spaces.
        If Err.Number <> 0 Then
            Dim Msg As New StringBuilder
            With Msg
                .AppendLine("The following error occurred while saving to file:")
                .AppendLine()
                .Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            End With
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
        Else
            ' FreeFile supplies an unused file number; Output mode creates the file or overwrites
            ' it.
            i = FreeFile()
            FileOpen(i, FORMMDI.CMDialogSave.FileName, OpenMode.Output)
            PrintLine(i, "Undefined Objects for: " & ProjectPathName)
            PrintLine(i, "Scenario: " & ScenarioMgr.CurrentPathName)
            With LST_UndefinedPipes
                For Ind = 0 To .RENVEVIAList.Count - 1
                    ' Rows are decoded the same way as in Copy.
                    PipeIndex = Math.Abs(.RENVEVIAListGetValueByIndex(Ind))
                    If PipeIndex = 0 Then : Exit For : End If ' no undefined pipes
                    Me.FillPipePropertyDefList(PipeIndex, NumLines, LineString)
                    ' A blank line precedes each object's block.
                    PrintLine(i, "")
                    PrintLine(i, PipeObj(PipeIndex).NumberAndName(True, 1, False))
                    For LineIndex = 1 To NumLines
                        PrintLine(i, vbTab & LineString(LineIndex))
                    Next
                Next
            End With
            With LST_UndefinedJcts
                For Ind = 0 To .RENVEVIAList.Count - 1
                    JctIndex = .RENVEVIAListGetValueByIndex(Ind)
                    If JctIndex <= 0 Then : Exit For : End If
                    Me.FillJctPropertyDefList(JctIndex, NumLines, LineString)
                    PrintLine(i, "")
                    PrintLine(i, JctObj(JctIndex).NumberAndName(True, 1, False))
                    For LineIndex = 1 To NumLines
                        PrintLine(i, vbTab & LineString(LineIndex))
                    Next
                Next
            End With
            ' Each Fill call rebound the panel, so it is refilled for whatever row is still
            ' selected.
            FileClose(i)
            RefillSelectedProperties()
        End If
    End Sub
    ''' <summary>
    ''' Restores the panel for the selected row, checking the pipe list first; with no selection or
    ''' a placeholder row the panel is emptied. The caption is not changed.
    ''' </summary>
    Private Sub RefillSelectedProperties()
        Dim Index As Integer = 0, NumLines As Integer
        Dim LineString(1) As String
        If LST_UndefinedPipes.SelectedIndex <> -1 Then
            Index = LST_UndefinedPipes.RENVEVIAListSelectedValue()
        ElseIf LST_UndefinedJcts.SelectedIndex <> -1 Then
            Index = LST_UndefinedJcts.RENVEVIAListSelectedValue()
        End If
        If Index < 0 Then
            FillPipePropertyDefList(Math.Abs(Index), NumLines, LineString)
        ElseIf Index > 0 Then
            FillJctPropertyDefList(Index, NumLines, LineString)
        Else
            LST_UndefinedProperties.BindStart()
            LST_UndefinedProperties.BindEnd()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Selects the objects for the chosen rows of one list on the diagram and centres the view on
    ''' them.
    ''' </summary>
    Private Sub FindObjects(ByVal lst As RENVEVIAListBox)
        If EXE_Mode Then : On Error Resume Next : End If
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim PipeTags As New List(Of Integer)
        Dim JctTags As New List(Of Integer)

        If lst Is LST_UndefinedPipes Then
            ' Values are collected as stored, so pipe entries are negative.
            For Each SelNum As Integer In LST_UndefinedPipes.SelectedIndices
                PipeIndex = CInt(LST_UndefinedPipes.Items(SelNum).value)
                PipeTags.Add(PipeIndex)
            Next
        End If
        If lst Is LST_UndefinedJcts Then
            For Each SelNum As Integer In LST_UndefinedJcts.SelectedIndices
                JctIndex = CInt(LST_UndefinedJcts.Items(SelNum).value)
                JctTags.Add(JctIndex)
            Next
        End If
        ' Only the list passed in is read, so one of the two tag lists is always empty.
        SelectObjectGraphics(PipeTags, JctTags)
        ' A single selected object is centred on its location; otherwise the view fits the
        ' selection without rescaling.
        If FORMWorkspace.DiagramWS.Selection.Count = 1 Then
            Dim Enumerator As Northwoods.Go.GoCollectionEnumerator
            With FORMWorkspace
                Enumerator = .DiagramWS.Selection.GetEnumerator()
                Enumerator.MoveNext()
                FORMWorkspace.DiagramWS.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.Point, Enumerator.Current.Location)
            End With
        Else
            FORMWorkspace.DiagramWS.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.SelectionNoRescale, New Point(0, 0))
        End If
        ' Invalidate makes the diagram redraw so the new selection shows.
        FORMWorkspace.DiagramWS.Invalidate()
    End Sub

End Class
