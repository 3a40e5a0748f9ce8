' Implements a dialog that finds a pipe or junction by its tag number. In Find mode it selects the
' object and centres the workspace on it; in Jump mode it passes the index back through
' JumpToPipeIndex/JumpToJctIndex and FORMWorkspace. ShowFind or ShowJump sets the mode and
' captions, and the Load handler then fills the junction-type combo and, through LoadListBoxes,
' the pipe and junction lists filtered by DisplayType and junction type. Choosing a list entry or
' a bookmark copies its tag into TXT_Number and sets the pipe/junction option, and BTN_Find_Click
' resolves that number to an index. Bookmarks are stored in ComponentData.Bookmarks as a number
' plus an object type: 1 for junctions, 2 for pipes.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text

Friend Class FindWkspcObjects_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Usage modes held in mvarFormUsageType; BTN_Find_Click and the Load handler branch on them.
    ''' </summary>
    Private Enum formusageEnum
        formusageFind = 1
        formusageJump = 2
    End Enum

    ''' <summary>
    ''' List filter read by LoadListBoxes: 0 shows all, 1 shows only undefined objects, 2 shows only
    ''' those with SpecialCondition &gt; 0; for junctions, 3 is treated like 0.
    ''' </summary>
    Private DisplayType As Integer
	Private mvarFormUsageType As Integer
	''' <summary>
	''' Set in Load and cleared on the first Activated event, so the text-selection step there runs
	''' once per load.
	''' </summary>
	Private LoadFlag As Boolean
	''' <summary>
	''' Outputs for Jump mode: after a successful jump exactly one of these is nonzero, the pipe or
	''' junction index found from the typed tag.
	''' </summary>
	Friend JumpToPipeIndex As Integer
	Friend JumpToJctIndex As Integer
	''' <summary>
	''' Set only by the Cancel button, so the caller can tell a cancel apart from a completed
	''' Find/Jump after the dialog closes.
	''' </summary>
	Friend Cancelled As Boolean
	
	''' <summary>
	''' Sets Find mode and captions before ShowDialog, so the Load handler already sees Find mode
	''' when it decides whether to hide the bookmarks.
	''' </summary>
	Friend Sub ShowFind(ByRef ParentForm_Renamed As System.Windows.Forms.Form)
		
		
		mvarFormUsageType = formusageEnum.formusageFind
		Me.Text = "Find"
		BTN_Find.Text = "&Find"
		Me.ShowDialog()
		
	End Sub
	
	''' <summary>
	''' Only sets Jump mode and captions; the Load handler reads this mode to hide the bookmark
	''' frame, so it must be called before the form loads.
	''' </summary>
	Friend Sub ShowJump(ByRef ParentForm_Renamed As System.Windows.Forms.Form)
		
		
		mvarFormUsageType = formusageEnum.formusageJump
		Me.Text = "Jump"
		BTN_Find.Text = "&Jump"
		
	End Sub
	
	''' <summary>
	''' Bookmarks the typed tag when it resolves to an existing object, storing type 1 for a
	''' junction and 2 for a pipe, then refreshes the bookmark list.
	''' </summary>
	Private Sub BTN_AddBookmark_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddBookmark.Click
		
		Dim pipeindex As Integer
		Dim jctIndex As Integer
		Dim num As Integer
		Dim msg As New StringBuilder
		
		' In EXE_Mode, runtime errors in the rest of this handler are skipped and execution
		' continues with the next statement.
		If EXE_Mode Then On Error Resume Next
		
        If String.IsNullOrWhiteSpace(TXT_Number.Text) Then
            Return
        End If

		With TXT_Number
			num = CInteger(.Text, False)
		End With


		' Option 1 is handled as junction and option 0 as pipe, matching the
		' OPT_Type_Junction/OPT_Type_Pipe choices made by the list handlers.
		Select Case GetOption(Me.FindForm(), -1)
			Case 1
				jctIndex = JctIndexFromTag(num)
				' An index of 0 or less means the tag was not found, so nothing is added and the
				' user is told.
				If jctIndex > 0 Then
                    ComponentData.Bookmarks.AddBookmark(num, 1)
				Else
					msg.Append("Junction ").Append(TXT_Number.Text).Append(" not found.")
					ShowMessage(msg.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
					Exit Sub
				End If
				
			Case 0
				pipeindex = PipeIndexFromTag(num)
				If pipeindex > 0 Then
                    ComponentData.Bookmarks.AddBookmark(num, 2)
				Else
					msg.Append("Pipe ").Append(TXT_Number.Text).Append(" not found.")
					ShowMessage(msg.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
					Exit Sub
				End If
		End Select

        ' The list is rebuilt from ComponentData.Bookmarks and its last entry is selected; Add
        ' stays disabled until a list selection or a key press in TXT_Number enables it again.
        ComponentData.Bookmarks.FillBookmarkList(LST_Bookmarks)
		LST_Bookmarks.SelectedIndex = LST_Bookmarks.RENVEVIAList.Count - 1
		BTN_AddBookmark.Enabled = False
		
	End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
	
	Private Sub BTN_ClearBookmarks_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearBookmarks.Click
		
		Dim rsp As System.Windows.Forms.DialogResult
		
        If EXE_Mode Then On Error Resume Next

        ' Asks for confirmation; everything below runs only on Yes.
        rsp = ShowMessage("Do you want to clear all bookmarks?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
        If rsp = System.Windows.Forms.DialogResult.Yes Then
            ComponentData.Bookmarks.ClearAllBookmarks()
            ' BindStart followed directly by BindEnd rebinds the bookmark list with no entries
            ' added.
            LST_Bookmarks.BindStart()
            LST_Bookmarks.BindEnd()
            BTN_ClearBookmarks.Enabled = False
            BTN_DelBookmark.Enabled = False
        End If
	End Sub
	
	Private Sub BTN_DelBookmark_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DelBookmark.Click
		
		
		With LST_Bookmarks
            ' With no selection there is nothing to remove, and the list and buttons are left
            ' unchanged.
            If .SelectedIndex < 0 Then Exit Sub

            ' The bookmark is identified by the selected list value; the list is then refilled
            ' from the store rather than edited in place.
            ComponentData.Bookmarks.RemoveBookmark(LST_Bookmarks.RENVEVIAListSelectedValue, 0)
        End With
        ComponentData.Bookmarks.FillBookmarkList(LST_Bookmarks)
        BTN_DelBookmark.Enabled = False
        ' Clear All is disabled once the refilled list is empty.
        If LST_Bookmarks.RENVEVIAList.Count = 0 Then
            BTN_ClearBookmarks.Enabled = False
        End If

    End Sub

	''' <summary>
	''' Validates and parses TXT_Number, resolves it to a pipe or junction index, and then either
	''' selects and recentres (Find) or records the index for the caller (Jump) before closing with
	''' OK.
	''' </summary>
	Private Sub BTN_Find_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Find.Click
		
		Dim Pindex As Integer
		Dim Jindex As Integer
		Dim tagNum As Integer
        Dim msg As New StringBuilder
        Dim ParamError As Boolean
		
		If EXE_Mode Then On Error Resume Next
		
		' Sets ParamError when the entry fails the magnitude check; the handler then returns focus
		' to the box and does nothing else.
		CheckParameterMagnitude(TXT_Number, "Object Number", 0, 1, 0, 99999, ParamError, True, True, "")
		If ParamError Then TXT_Number.Focus() : Exit Sub
		
		If Not String.IsNullOrEmpty(TXT_Number.Text) Then
			tagNum = CInteger(TXT_Number.Text, False)
		Else
			Exit Sub
		End If
		
		Select Case GetOption(Me.FindForm(), -1)
			Case 1
				Jindex = JctIndexFromTag(tagNum)
				If Jindex > 0 And mvarFormUsageType = formusageEnum.formusageFind Then
					' SelectObjectGraphics gets junctions as a positive index and pipes as a
					' negated one (pipe index 7 is passed as -7).
					SelectObjectGraphics(Jindex, False)
				ElseIf Jindex > 0 And mvarFormUsageType = formusageEnum.formusageJump Then 
					' In Jump mode the other object's index is zeroed in both places, so only one
					' kind of target is ever set.
					JumpToPipeIndex = 0
					JumpToJctIndex = Jindex
					FORMWorkspace.WorkspacePipeIndex = 0
					FORMWorkspace.WorkspaceJctIndex = Jindex
				Else
					msg.Append("Junction ").Append(TXT_Number.Text).Append(" not found.")
					ShowMessage(msg.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
					Exit Sub
				End If
				
			Case 0
				Pindex = PipeIndexFromTag(tagNum)
				If Pindex > 0 And mvarFormUsageType = formusageEnum.formusageFind Then
					' Negating marks the index as a pipe; for example, pipe tag 105 resolving to
					' index 7 passes -7.
					SelectObjectGraphics(0 - Pindex, False)
				ElseIf Pindex > 0 And mvarFormUsageType = formusageEnum.formusageJump Then 
					JumpToPipeIndex = Pindex
					JumpToJctIndex = 0
					FORMWorkspace.WorkspacePipeIndex = Pindex
					FORMWorkspace.WorkspaceJctIndex = 0
				Else
					msg.Append("Pipe ").Append(TXT_Number.Text).Append(" not found.")
					ShowMessage(msg.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
					Exit Sub
				End If
		End Select
		
        If mvarFormUsageType = formusageEnum.formusageFind Then
            ' SaveLastViewFlag is False only during the recentring call and True again afterwards.
            FORMWorkspace.SaveLastWorkspaceView(False)
            FORMWorkspace.SaveLastViewFlag = False
            ChangeWorkspaceCenter(ObjSelectEnum.ObjSelectWorkspaceSelected)
            FORMWorkspace.SaveLastViewFlag = True
            ' Both modes close with OK; only Find mode changes the workspace view first.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK '      'back to form setting jct in list boxes
            Me.Close()
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK '      'back to form setting jct in list boxes
            Me.Close()
        End If
		
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		
        ' Also reached from the F1 key through the form's KeyDown handler.
        HelpLinks(HelpEnum.Workspace_Find).OpenHelpFile()
	End Sub
	
	''' <summary>
	''' Rebuilds the lists for the chosen junction type; a value of 0 shows junctions of every type
	''' and also passes True as LoadJctsIntoList's final argument.
	''' </summary>
	Private Sub CMB_JunctionTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_JunctionTypes.SelectedIndexChanged
		
        Dim jType As Integer = CMB_JunctionTypes.RENVEVIAListSelectedValue

		If jType = 0 Then
            LoadJctsIntoList(LST_Junctions, jType, False, 0, False, False, True, True)
			LoadListBoxes()
		Else
            LoadJctsIntoList(LST_Junctions, jType, False, 0, False, False, True, False)
			LoadListBoxes()
		End If
		
        ' Leaves no junction selected after the rebuild, so TXT_Number is not overwritten by a
        ' stale selection.
        LST_Junctions.SelectedItems.Clear()
	End Sub
	
	Private Sub FindForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        If EXE_Mode Then On Error Resume Next

        ' Only on the first activation after Load: selects any existing text in the number box so
        ' typing replaces it.
        If LoadFlag Then
            With TXT_Number
                If Not String.IsNullOrEmpty(.Text) Then
                    .SelectionStart = 0
                    .SelectionLength = .Text.Length
                    If .Visible And .Enabled Then .Focus()
                End If
            End With
            LoadFlag = False
        End If


    End Sub
	
	Private Sub FindForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then

        ElseIf KeyCode = Keys.F1 Then
            ' F1 runs the same help action as the Help button.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub
	
	Private Sub FindForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Order matters: LoadFlag is set before the first Activated event, and the combo is filled
        ' before LoadListBoxes reads its selected value as the junction-type filter.
        SetFonts(Me)
        LoadFlag = True

        SetFormStyles(Me, 0)
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        '****************************************************************
        'LOAD JUNCTION TYPE COMBO BOX
        '****************************************************************
        LoadJctTypes(CMB_JunctionTypes, True, True, False)

        '****************************************************************
        'LOAD ALL JUNCTIONS
        '****************************************************************
        LoadJctsIntoList(LST_Junctions, 0, False, 0, False, False, True, True)

        ' Start with the unfiltered view.
        DisplayType = 0
        LoadListBoxes()

        ' Preselects the first pipe if any exist, otherwise the first junction; the junction
        ' selection is cleared in the pipe case so only one list shows a selection.
        If LST_Pipes.RENVEVIAList.Count > 0 Then
            OPT_Type_Pipe.Checked = True
            LST_Pipes.SelectedIndex = 0
            TXT_Number.Focus()
            LST_Junctions.SelectedItems.Clear()
            LST_Junctions.SelectedIndex = -1
        ElseIf LST_Junctions.RENVEVIAList.Count > 0 Then
            OPT_Type_Junction.Checked = True
            LST_Junctions.SelectedIndex = 0
        End If

        ' Checking ShowAll raises its CheckedChanged only if it was not already checked; that
        ' handler sets the labels and reloads the lists.
        OPT_Filter_ShowAll.Checked = True

        'HIDE BOOKMARKS IF JUMP
        If mvarFormUsageType = formusageEnum.formusageJump Then
            FRM_Bookmarks.Visible = False
            ' Shrinks the form to end 50 units below the search frame once the bookmark frame is
            ' hidden.
            Me.Height = FRM_Search.Top + FRM_Search.Height + 50
        End If

        ComponentData.Bookmarks.FillBookmarkList(LST_Bookmarks)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	''' <summary>
	''' Rebuilds LST_Pipes and LST_Junctions. Tag numbers are gathered into arrays and passed to
	''' Sort_Integer_Array, then each tag is mapped back to its object index with
	''' PipeIndexFromTag/JctIndexFromTag to build the entry text in that order.
	''' </summary>
	Private Sub LoadListBoxes()
		
		Dim pindex As Integer
		Dim jctIndex As Integer
		Dim index As Integer
        Dim TextString As String
        ' Upper bound is MaxPipeIndex, so there are MaxPipeIndex + 1 slots; the fill loop uses
        ' slots 1..MaxPipeIndex and slot 0 is never filled.
        Dim Pipe_tag(MaxPipeIndex) As Integer
        Dim Jct_tag(MaxJctIndex) As Integer
		
		If EXE_Mode Then On Error Resume Next
		
        If MaxPipeIndex > 0 Then
            For pindex = 1 To MaxPipeIndex
                Pipe_tag(pindex) = PipeObj(pindex).Number
            Next pindex
        End If

        Sort_Integer_Array(Pipe_tag, MaxPipeIndex)

        If MaxJctIndex > 0 Then
            For jctIndex = 1 To MaxJctIndex
                Jct_tag(jctIndex) = JctObj(jctIndex).Number
            Next jctIndex
        End If

        Sort_Integer_Array(Jct_tag, MaxJctIndex)

		With LST_Pipes
			.BindStart()
			For index = 1 To MaxPipeIndex
				pindex = PipeIndexFromTag(Pipe_tag(index))
				Select Case DisplayType
					Case 0 '       ' SHOW ALL PIPES
						' Each entry is the tag, a tab, then the name; the list handlers rely on
						' this, since FindTextBeforeTab takes the text before the tab as the tag
						' number.
						.RENVEVIAListAdd(ToSTR(Pipe_tag(index)) & vbTab & PipeObj(pindex).Name, -1)
					Case 1 '       ' SHOW ONLY UNDEFINED
						If Not PipeObj(pindex).Defined Then
							.RENVEVIAListAdd(ToSTR(Pipe_tag(index)) & vbTab & PipeObj(pindex).Name, -1)
						End If
					Case 2 '       ' SHOW PIPES WITH SPECIAL CONDITIONS
						If PipeObj(pindex).SpecialCondition > 0 Then
							.RENVEVIAListAdd(ToSTR(Pipe_tag(index)) & vbTab & PipeObj(pindex).Name, -1)
						End If
				End Select
			Next index
			.BindEnd()
            .SelectedIndex = -1
		End With
		
		With LST_Junctions
            .BindStart()
            For index = 1 To MaxJctIndex
                jctIndex = JctIndexFromTag(Jct_tag(index))
                'IF JUNCTION TYPE IS IN COMBO, THEN ADD TO TEXT STRING
                If CMB_JunctionTypes.RENVEVIAListSelectedValue = JctObj(jctIndex).JctType Or CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then

                    Select Case DisplayType
                        Case 0, 3
                            TextString = ToSTR(Jct_tag(index)) & vbTab & JctObj(jctIndex).Name
                            ' The type text, passed through AddParen, is appended only when it
                            ' differs from the junction's name; for example, tag 12 named Inlet
                            ' with type text Reservoir gets its type text added after a space.
                            If JctObj(jctIndex).Name <> ComponentData.JunctionTypeText(JctObj(jctIndex).JctType) Then TextString = TextString & " " & AddParen(ComponentData.JunctionTypeText(JctObj(jctIndex).JctType), False)
                            .RENVEVIAListAdd(TextString, -1)
                        Case 1
                            If Not JctObj(jctIndex).Defined Then
                                TextString = ToSTR(Jct_tag(index)) & vbTab & JctObj(jctIndex).Name
                                If JctObj(jctIndex).Name <> ComponentData.JunctionTypeText(JctObj(jctIndex).JctType) Then TextString = TextString & " " & AddParen(ComponentData.JunctionTypeText(JctObj(jctIndex).JctType), False)
                                .RENVEVIAListAdd(TextString, -1)
                            End If

                        Case 2
                            If JctObj(jctIndex).SpecialCondition > 0 Then
                                TextString = ToSTR(Jct_tag(index)) & vbTab & JctObj(jctIndex).Name
                                If JctObj(jctIndex).Name <> ComponentData.JunctionTypeText(JctObj(jctIndex).JctType) Then TextString = TextString & " " & AddParen(ComponentData.JunctionTypeText(JctObj(jctIndex).JctType), False)
                                .RENVEVIAListAdd(TextString, -1)
                            End If
                    End Select
                End If
            Next index

            .BindEnd()
            ' Lists are left unselected after a rebuild, so the user's next click sets TXT_Number.
            .SelectedIndex = -1
		End With
		
	End Sub
	
	Private Sub LST_Bookmarks_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Bookmarks.SelectedIndexChanged
        Dim BookMarkNum As Integer
        Dim ObjectType As Integer

        If EXE_Mode Then On Error Resume Next

        ' Acts only on user-driven changes; the other handlers' programmatic SelectedIndex = -1
        ' resets do not cascade back in here.
        If Not LST_Bookmarks.Focused Then Exit Sub

        If LST_Bookmarks.SelectedItems.Count > 0 Then

            LST_Pipes.SelectedItems.Clear()
            LST_Pipes.SelectedIndex = -1
            LST_Junctions.SelectedItems.Clear()
            LST_Junctions.SelectedIndex = -1
            BTN_AddBookmark.Enabled = False
            BTN_DelBookmark.Enabled = True
            BTN_ClearBookmarks.Enabled = True

            With LST_Bookmarks
                If Not .SelectedItem Is Nothing Then
                    ' The selected item's value gives both the bookmarked tag number and its
                    ' object type.
                    BookMarkNum = ComponentData.Bookmarks(LST_Bookmarks.SelectedItem.Value)
                    ObjectType = ComponentData.Bookmarks.BookmarkObjType(LST_Bookmarks.SelectedItem.Value)
                End If
            End With
            ' Type 1 selects the junction option; any other type, including 0 when nothing was
            ' read, selects the pipe option.
            If ObjectType = 1 Then
                OPT_Type_Junction.Checked = True
            Else
                OPT_Type_Pipe.Checked = True
            End If

            TXT_Number.Text = ToSTR(BookMarkNum)
        End If
        
    End Sub
	
	Private Sub LST_Junctions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Junctions.SelectedIndexChanged

        ' The same focus guard as for bookmarks keeps programmatic deselection by the other
        ' handlers from refilling TXT_Number.
        If Not LST_Junctions.Focused Then Exit Sub

		LST_Pipes.SelectedItems.Clear()
        LST_Pipes.SelectedIndex = -1
        LST_Bookmarks.SelectedItems.Clear()
        LST_Bookmarks.SelectedIndex = -1

        BTN_AddBookmark.Enabled = True
        BTN_DelBookmark.Enabled = False
        BTN_ClearBookmarks.Enabled = False
        OPT_Type_Junction.Checked = True
        ' The entry text starts with the tag and a tab, so the text before the tab is the
        ' junction's tag number.
        TXT_Number.Text = FindTextBeforeTab(LST_Junctions.Text)
		
	End Sub
	
    Private Sub LST_Junctions_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Junctions.DoubleClick
        ' A double-click runs Find/Jump on the entry that the preceding selection change copied
        ' into TXT_Number.
        BTN_Find_Click(BTN_Find, New System.EventArgs())
    End Sub

    Private Sub LST_Pipes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Pipes.SelectedIndexChanged

        If Not LST_Pipes.Focused Then Exit Sub

        LST_Junctions.SelectedItems.Clear()
        LST_Junctions.SelectedIndex = -1
        LST_Bookmarks.SelectedItems.Clear()
        LST_Bookmarks.SelectedIndex = -1

        BTN_AddBookmark.Enabled = True
        BTN_DelBookmark.Enabled = False
        BTN_ClearBookmarks.Enabled = False
        OPT_Type_Pipe.Checked = True
        ' Copies the pipe's tag number, the text before the tab, into the number box.
        TXT_Number.Text = FindTextBeforeTab(LST_Pipes.Text)

    End Sub

    Private Sub LST_Pipes_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Pipes.DoubleClick
        BTN_Find_Click(BTN_Find, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Typing a number deselects all three lists and enables Add Bookmark, since the typed value
    ''' may no longer match any entry.
    ''' </summary>
    Private Sub TXT_Number_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TXT_Number.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        LST_Pipes.SelectedIndex = -1
        LST_Junctions.SelectedIndex = -1
        LST_Bookmarks.SelectedIndex = -1

        BTN_AddBookmark.Enabled = True
        BTN_DelBookmark.Enabled = False
        BTN_ClearBookmarks.Enabled = False

    End Sub

    Private Sub TXT_Number_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Number.Leave

        Dim PipeOrJct As Boolean

    End Sub

    ''' <summary>
    ''' Unchecking the pipe option clears the pipe list's selection, so only the chosen type's list
    ''' holds a selection.
    ''' </summary>
    Private Sub OPT_Type_Pipe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_Pipe.CheckedChanged
        If OPT_Type_Pipe.Checked = False Then
            LST_Pipes.SelectedItems.Clear()
            LST_Pipes.SelectedIndex = -1
        Else
            LST_Pipes.Enabled = True
            TXT_Number.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checking the junction option enables both the junction-type combo and the junction list
    ''' before returning focus to the number box.
    ''' </summary>
    Private Sub OPT_Type_Junction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_Junction.CheckedChanged
        If OPT_Type_Junction.Checked = False Then
            LST_Junctions.SelectedItems.Clear()
            LST_Junctions.SelectedIndex = -1
        Else
            CMB_JunctionTypes.Enabled = True
            LST_Junctions.Enabled = True
            TXT_Number.Focus()
        End If
    End Sub

    ''' <summary>
    ''' These filter handlers do not test Checked, so each runs on any change to its button's state
    ''' and rebuilds both lists.
    ''' </summary>
    Private Sub OPT_Filter_ShowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Filter_ShowAll.CheckedChanged

        ' When GetAppNumber returns 20 the label reads only Pipes; otherwise it also mentions
        ' zero-length connectors.
        If GetAppNumber("") = 20 Then
            LBL_Pipe.Text = "&Pipes:"
        Else
            LBL_Pipe.Text = "&Pipes && Zero-Length Connectors:"
        End If

        LBL_Junction.Text = "&Junctions:"

        DisplayType = 0 '   SHOW ALL PIPES

        LoadListBoxes()

    End Sub

    ''' <summary>
    ''' Switches both lists to objects whose Defined flag is False.
    ''' </summary>
    Private Sub OPT_Filter_Undefined_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Filter_Undefined.CheckedChanged
        LBL_Pipe.Text = "Undefined &Pipes:"
        LBL_Junction.Text = "Undefined &Junctions:"

        DisplayType = 1 '   SHOW UNDEFINED OBJS

        LoadListBoxes()
    End Sub

    ''' <summary>
    ''' Switches both lists to objects with SpecialCondition greater than zero.
    ''' </summary>
    Private Sub OPT_Filter_SpecialConditions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Filter_SpecialConditions.CheckedChanged
        LBL_Pipe.Text = "&Pipes With Special Condition:"
        LBL_Junction.Text = "&Junctions With Special Condition:"

        DisplayType = 2 '   SHOW SPECIAL CONDITIONS

        LoadListBoxes()
    End Sub

End Class
