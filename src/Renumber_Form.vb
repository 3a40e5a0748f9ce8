Option Strict Off
Option Explicit On

''' <summary>
''' Dialog that renumbers the selected pipes and junctions path by path when OK is pressed, and
''' records each tag change for undo.
''' </summary>
Friend Class Renumber_Form
	Inherits System.Windows.Forms.Form
    '-------------------------------------------------------------------------------
    '--- Renumbering_the_Workspace_Objects - RENUMBER.FRM      ----
    '----------------------------------------------------------------------------------------
    '------------ This dialog box displays inputs that affect the renumbering process.  ----
    '----------------------------------------------------------------------------------------
    Private TagChanges As List(Of Tuple(Of UndoRedoMgr.actionObjTypeEnum, Integer, Integer))	'A list of object tag changes needed to specify the action to be done in the _undo stack

    Private Sub CMB_Increment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Increment.TextChanged
        With CMB_Increment

            ' Empty or non-numeric text is left as typed. Negative values flip sign and values
            ' above 1000 are capped.
            If String.IsNullOrEmpty(.Text) Then
                Exit Sub
            ElseIf Not IsNumeric(.Text) Then
                Exit Sub
            ElseIf CDbl(.Text) < 0 Then
                .Text = ToSTR(Math.Abs(CDbl(.Text)))
            ElseIf CDbl(.Text) > 1000 Then
                .Text = "1000"
            End If
        End With
    End Sub


    Private Sub RenumberForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Ctrl+K is ignored before the other keys are checked.
        If eventArgs.Modifiers = Windows.Forms.Keys.Control And eventArgs.KeyCode = Windows.Forms.Keys.K Then
            Exit Sub
        End If


        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1 'Help
                BTN_Help_Click(BTN_Help, New System.EventArgs())
        End Select
    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Me.Close()
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Renumbering_the_Workspace_Objects).OpenHelpFile()
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        ' In EXE_Mode a runtime error skips to the next statement instead of stopping.
        If EXE_Mode Then On Error Resume Next

        If SelectedObjs.NumSelectedPipes + SelectedObjs.NumSelectedJcts = 0 Then
            ShowMessage("No objects are selected. First select at least one pipe before making changes.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        Dim LowTagPipeIndex, LowTagJctIndex, ReadNumberJct, StartTagJct, StartTagPipe As Integer

        Dim PrevPipeIndex, PrevJctIndex, NextPipeIndex, NextJctIndex As Integer
        Dim OtherEndJctIndex As Integer     'Junction at the other end of the current pipe
        Dim FirstPipeIndex As Integer       'First pipe of the current path
        Dim StartPipeIndex As Integer

        Dim NumObjNumbered As Integer
        Dim PrevPass As Integer
        Dim TagIncrement As Integer
        Dim StartWithNumber As Integer
        Dim Cancelled As Boolean


        If UserCancelCheck(False, False) Then
            'Occurs if cancel was selected when trying to see if model elements are out of sequence
            BTN_Cancel_Click(BTN_Cancel, New System.EventArgs())
            Exit Sub
        End If

        ' Answering No continues without saving. Cancelling the save dialog aborts the renumber.
        If (ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) Then
            Select Case ShowMessage("Would you like to have the model saved before it is renumbered?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                Case DialogResult.Yes
                    SaveProjectDialog(Cancelled, True)
                    If Cancelled Then
                        Exit Sub
                    End If
            End Select
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Only this run's tag changes go into the undo set.
        TagChanges.Clear()

        Dim strEntry As String = CMB_Increment.Text

        TagIncrement = CInteger(strEntry, Cancelled)
        If TagIncrement = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ShowMessage("Invalid increment. Please enter a number greater than 0.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If
        NumObjNumbered = GetNumberSelected()

        LowTagPipeIndex = Workspace_Mod.LowTagPipeIndex()
        LowTagJctIndex = Workspace_Mod.LowTagJctIndex()

        'Take the starting tags from the user or start from the lowest numbers in the selection
        If OPT_StartWith_Number.Checked Then

            Dim strStartNumber As String = TXT_StartNum.Text

            StartWithNumber = CInteger(strStartNumber, Cancelled)

            ' Only 1 to 99999 is accepted. Nothing has been changed yet, so leaving here is
            ' harmless.
            If StartWithNumber <= 0 Or StartWithNumber > 99999 Then
                ShowMessage("Invalid starting number. Please enter a number between 1 and " & ToSTR(99999) & ".", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If

            StartTagPipe = StartWithNumber
            StartTagJct = StartWithNumber

        Else
            If LowTagPipeIndex > 0 Then StartTagPipe = PipeObj(LowTagPipeIndex).Number
            StartTagPipe = StartTagPipe + TagIncrement

            ' Lowest-number mode starts one increment above the lowest selected number. Example:
            ' lowest pipe 5 and increment 10 gives a first pipe tag of 15. With no selected
            ' junction the start is the increment itself.
            If LowTagJctIndex > 0 Then StartTagJct = JctObj(LowTagJctIndex).Number
            StartTagJct = StartTagJct + TagIncrement
        End If

        'Start from the lowest selected junction
        PrevJctIndex = LowTagJctIndex
        PrevPipeIndex = 0

        ' Each pass walks one connected path and removes the objects it numbers from the
        ' selection. The loop stops when none remain or when a pass removes nothing.
        Do
            'Remember how many objects were left before this pass
            PrevPass = NumObjNumbered
            'Get the lowest pipe index of a selected pipe.
            LowTagPipeIndex = Workspace_Mod.LowTagPipeIndex()

            If LowTagPipeIndex > 0 Then
                'If there is a lowest selected pipe.

                'Start tagging with this pipe
                FirstPipeInPath(LowTagPipeIndex, PrevPipeIndex, NextJctIndex)
                'Remember the first pipe to catch a path that loops back on itself
                FirstPipeIndex = PrevPipeIndex
            Else

                'Check the pipes on both sides of the current junction to find the next pipe
                ReadNumberJct = PipeIndexFromTag(Math.Abs(JctObj(PrevJctIndex).PipeNumber(1)))

                ' PipeNumber(1) is the pipe just walked, so continue along pipe 2. The entries
                ' carry a sign, hence Math.Abs.
                If ReadNumberJct = PrevPipeIndex Then
                    'Go to PIPE 2 of the junction
                    If JctObj(PrevJctIndex).NumberOfPipes > 1 Then
                        PrevPipeIndex = PipeIndexFromTag(Math.Abs(JctObj(PrevJctIndex).PipeNumber(2)))
                    Else
                        PrevPipeIndex = 0
                    End If

                    'If there is no PIPE 2, get a new Jct pt.
                    If PrevPipeIndex = 0 Then
                        PrevJctIndex = GetUnSetJct()
                        If PrevJctIndex > 0 Then
                            PrevPipeIndex = PipeIndexFromTag(Math.Abs(JctObj(PrevJctIndex).PipeNumber(1)))
                        End If 'JctIndex > 0
                    End If ' PrevPipeIndex = 0
                Else ' ReadNumberJct = PrevPipeIndex
                    PrevPipeIndex = ReadNumberJct
                End If '  ReadNumberJct = PrevPipeIndex

                StartPipeIndex = PrevPipeIndex

                'Use the last pipe index to obtain this jct index
                FirstPipeInPath(StartPipeIndex, PrevPipeIndex, NextJctIndex)
                FirstPipeIndex = PrevPipeIndex
            End If

            'No pipes in component so get next unset Jct.
            If PrevPipeIndex = 0 Then
                ' Get a new junction by going thru the list and grabbing a selected
                ' Jct with the lowest number that has not been set.
                NextJctIndex = GetUnSetJct()
            End If

            RenumberJct(NextJctIndex, StartTagJct, TagIncrement)

            PrevJctIndex = NextJctIndex

            Do
                ' An index of 0 leaves the pipe step without effect.
                RenumberPipe(PrevPipeIndex, StartTagPipe, TagIncrement)
                If PrevPipeIndex > 0 Then
                    'Get the jct from the other end of the pipe.
                    OtherEndJctIndex = JctIndexFromTag(PipeObj(PrevPipeIndex).DownstreamJctLabel)
                    ' Either end of the pipe can be the junction just left, so fall back to the
                    ' upstream end.
                    If OtherEndJctIndex = PrevJctIndex Then
                        OtherEndJctIndex = JctIndexFromTag(PipeObj(PrevPipeIndex).UpstreamJctLabel)
                    End If 'OtherEndJctIndex = PrevJctIndex
                Else 'PrevPipeIndex <= 0
                    'No pipe index logged so get an unset junction.
                    OtherEndJctIndex = GetUnSetJct()
                End If 'PrevPipeIndex > 0

                ' Both ends resolve to the same junction, so the path cannot continue.
                If OtherEndJctIndex = PrevJctIndex Then Exit Do ' End of chain.

                'Renumber the next Jct.
                PrevJctIndex = OtherEndJctIndex
                If PrevJctIndex = 0 Then Exit Do
                RenumberJct(PrevJctIndex, StartTagJct, TagIncrement)

                ' A path runs straight only through junctions with exactly two pipes.
                If JctObj(PrevJctIndex).NumberOfPipes <> 2 Then Exit Do  'exit progressing through pipes if at an end, intersection or coupler
                'Get the pipe from the other side of the Jct.
                NextPipeIndex = PipeIndexFromTag(Math.Abs(JctObj(PrevJctIndex).PipeNumber(2)))
                ' Take whichever of the two pipes is not the one just walked.
                If NextPipeIndex = PrevPipeIndex Then NextPipeIndex = PipeIndexFromTag(Math.Abs(JctObj(PrevJctIndex).PipeNumber(1)))

                'If next pipe index = prev pipe index, no more pipes are in the series.
                'If next pipe index = first pipe of the path, either a loop, or branching pipe
                If PrevPipeIndex = NextPipeIndex Or NextPipeIndex = FirstPipeIndex Then Exit Do

                'Renumber next pipe.
                PrevPipeIndex = NextPipeIndex
                If PrevPipeIndex <= 0 Then Exit Do
            Loop
            ' Progress is measured by the selection shrinking.
            NumObjNumbered = GetNumberSelected()

        Loop While NumObjNumbered > 0 And NumObjNumbered < PrevPass

        ' No selection was removed in the last pass, so the loop ended before every object was
        ' numbered.
        If NumObjNumbered = PrevPass Then
            ShowMessage("Error occurred while renumbering workspace objects.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
        End If

        ResetSelected()
        AutoConnectAll(False, False)
        'The next line reloads the listing in the sizing panel and excludes non-applicable (non-model) objects.
        FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workpaceRenumber)
        UndoRedoManager.ClearUndoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
        UndoRedoManager.ClearRedoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
        FORMWorkspace.UndoFlag = editEnum.EditNone
        ModelChangeEffect(-1, False, False)

        ' Nothing is recorded when every object already had its target tag.
        If TagChanges.Count > 0 Then
            UndoRedoManager.AddAction_Renumber(TagChanges, UndoRedoMgr.ActionSetTypeEnum.actionSetRenumber)
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The Cancel handler only closes the form.
        BTN_Cancel_Click(BTN_Cancel, New System.EventArgs())

    End Sub

    Private Sub RenumberForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next

        AddOrRemoveControlBox(Me, False)
        SetFonts(Me)

        ' BTN_OK_Click clears this list, so it must exist before OK can be pressed.
        TagChanges = New List(Of Tuple(Of UndoRedoMgr.actionObjTypeEnum, Integer, Integer))

        OPT_Objects_Both.Checked = True
        OPT_StartWith_LowestNumberInSelection.Checked = True
        TXT_StartNum.Enabled = False
        CHK_Force.CheckState = System.Windows.Forms.CheckState.Unchecked

        With CMB_Increment
            .BindStart()
            .RENVEVIAListAdd("1", -1)
            .RENVEVIAListAdd("2", -1)
            .RENVEVIAListAdd("5", -1)
            .RENVEVIAListAdd("10", -1)
            .RENVEVIAListAdd("20", -1)
            .RENVEVIAListAdd("25", -1)
            .RENVEVIAListAdd("50", -1)
            .RENVEVIAListAdd("100", -1)
            .RENVEVIAListAdd("200", -1)
            ' The increment defaults to 1.
            .Text = "1"
            .BindEnd()
        End With
    End Sub

    ''' <summary>
    ''' Counts only the object kinds chosen. Numbered objects are removed from the selection, so the
    ''' count falls to 0 when the work is done.
    ''' </summary>
    Private Function GetNumberSelected() As Integer
        Dim ObjCount As Integer

        ObjCount = 0

        If OPT_Objects_Pipes.Checked Or OPT_Objects_Both.Checked Then
            ObjCount = ObjCount + SelectedObjs.NumSelectedPipes
        End If

        If OPT_Objects_Junctions.Checked Or OPT_Objects_Both.Checked Then
            ObjCount = ObjCount + SelectedObjs.NumSelectedJcts
        End If

        Return ObjCount

    End Function

    ''' <summary>
    ''' Returns the smallest positive entry below 30000 in the selected-junction list, or 0 if there
    ''' is none. Callers use the returned value as a junction index.
    ''' </summary>
    Private Function GetUnSetJct() As Integer
        Dim JctIndex As Integer
        Dim FirstIndex As Integer
        FirstIndex = 30000

        For JctIndex = 1 To SelectedObjs.NumSelectedJcts
            ' Entries at or below zero are skipped.
            If SelectedObjs.GetSelectedJct(JctIndex) > 0 And SelectedObjs.GetSelectedJct(JctIndex) < FirstIndex Then
                FirstIndex = SelectedObjs.GetSelectedJct(JctIndex)
            End If
        Next JctIndex

        If FirstIndex > 0 And FirstIndex < 30000 Then
            GetUnSetJct = FirstIndex
        Else
            GetUnSetJct = 0
        End If

    End Function

    ''' <summary>
    ''' Callers test the result only for zero or nonzero.
    ''' </summary>
    Private Function IsJctSelected(ByRef JctIndex As Integer) As Integer
        Return SelectedObjs.ContainsJct(JctIndex)
    End Function

    Private Sub RemoveJctSelection(ByRef JctIndex As Integer)
        Call SelectedObjs.RemoveSelectedJct(JctIndex)
    End Sub

    Private Sub RemovePipeSelection(ByRef PipeIndex As Integer)
        Call SelectedObjs.RemoveSelectedPipe(PipeIndex)
    End Sub

    ''' <summary>
    ''' CurrentTag is ByRef and always advances past the tag used, so the caller's counter moves
    ''' along the path.
    ''' </summary>
    Private Sub RenumberJct(ByRef JctIndex As Integer, ByRef CurrentTag As Integer, ByRef Increment As Integer)
        Dim NewJctIndex As Integer
        Dim TempJctIndex, TempPipeIndex, RowIndex, i As Integer, OldTag As Integer
        Dim CheckError As Integer

        ' Pipes-only mode leaves junctions untouched and still selected.
        If OPT_Objects_Pipes.Checked Then Exit Sub

        If JctIndex <= 0 Then Exit Sub

        If IsJctSelected(JctIndex) = 0 Then Exit Sub

        CheckError = 0

        ' A junction that already holds the target tag is only dropped from the selection. The tag
        ' still advances by one step, so the next object gets the following number.
        If JctObj(JctIndex).Number = CurrentTag Then
            RemoveJctSelection(JctIndex)
            CurrentTag = CurrentTag + Increment

        Else
            ' RenumberFlag stays True only while this junction's tags are being changed.
            RenumberFlag = True

            'Changed Do While statement to a Do... Loop While to make actions consistent

            Do
                'Check to see if object exists at specified Tag
                NewJctIndex = JctIndexFromTag(CurrentTag)

                'Object exists at specified tag
                If NewJctIndex > 0 Then

                    'If the object exists, check to see if it is selected.
                    If IsJctSelected(NewJctIndex) Or CHK_Force.CheckState = System.Windows.Forms.CheckState.Checked Then
                        'If object exists (above) and selected (here) renumber the object that exists at the current tag.
                        OldTag = JctObj(JctIndex).Number
                        ' Swap: the occupant is parked at 100000, this junction takes CurrentTag,
                        ' then the occupant takes this junction's old tag. Example: J is 8,
                        ' CurrentTag is 3 and is held by selected K. K goes to 100000, J to 3, K
                        ' to 8, and CurrentTag becomes 4.
                        TagChanges.Add(Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(NewJctIndex).Number, 100000))
                        JctObj(NewJctIndex).Number = 100000
                        TempPipeIndex = JctObj(NewJctIndex).SetConnectedPipes(True, False)
                        CheckError = -1

                    Else
                        'The object that exists at the current tag is not selected, stop this part of the renumbering loop.
                        CheckError = 0
                    End If
                Else
                    'Object does not exist at specified tag
                    If JctTagRegister.GetTagRegIndex(CurrentTag) < 0 Then CheckError = -1 Else CheckError = 0

                End If 'NewJctIndex > 0

                'If the location is available, renumber the current object
                If CheckError Then
                    ' The tuples are added in the order the tags were applied, so the undo set
                    ' replays the swap step by step.
                    TagChanges.Add(Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(JctIndex).Number, CurrentTag))
                    JctObj(JctIndex).Number = CurrentTag
                    RowIndex = JctObj(JctIndex).ImageIndex

                    TempPipeIndex = JctObj(JctIndex).SetConnectedPipes(True, False)

                    ' For these junction types the pipe end labels are also written directly. The
                    ' sign of each PipeNumber entry picks the end: positive sets the downstream
                    ' label, negative sets the upstream label.
                    If (JctObj(JctIndex).JctType = JunctionTypeEnum.TEE_AND_WYE Or JctObj(JctIndex).JctType = JunctionTypeEnum.THREE_WAY_VALVE) Then
                        For i = 1 To 3
                            ' TempJctIndex holds a signed pipe tag here, not a junction index.
                            TempJctIndex = JctObj(JctIndex).PipeNumber(i)
                            If TempJctIndex <> 0 Then
                                TempPipeIndex = PipeIndexFromTag(Math.Abs(TempJctIndex))
                                If TempJctIndex > 0 Then
                                    PipeObj(TempPipeIndex).DownstreamJctLabel = CurrentTag
                                Else
                                    PipeObj(TempPipeIndex).UpstreamJctLabel = CurrentTag
                                End If
                            End If
                        Next i
                    End If
                    RemoveJctSelection(JctIndex)
                    JctObj(JctIndex).UpdateJctLabel(True)
                    If NewJctIndex > 0 Then
                        TagChanges.Add(Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, 100000, OldTag))
                        JctObj(NewJctIndex).Number = OldTag
                        RowIndex = JctObj(NewJctIndex).ImageIndex
                        TempPipeIndex = JctObj(NewJctIndex).SetConnectedPipes(True, False)
                        JctObj(NewJctIndex).UpdateJctLabel(True)
                    End If
                End If

                CurrentTag = CurrentTag + Increment

            Loop While Not CheckError

            RenumberFlag = False
        End If

    End Sub
    Private Sub RenumberPipe(ByRef PipeIndex As Integer, ByRef CurrentTag As Integer, ByRef Increment As Integer)
        Dim NewPipeIndex As Integer
        Dim TempJctIndex As Integer
        Dim OldTag As Integer
        Dim CheckError As Integer

        ' In junction-only mode a pipe keeps its number but is still dropped from the selection as
        ' the path is walked.
        If OPT_Objects_Junctions.Checked Then
            RemovePipeSelection(PipeIndex)
            Exit Sub
        End If

        If PipeIndex <= 0 Then Exit Sub
        If IsPipeSelected(PipeIndex) = 0 Then Exit Sub 'Pipe is not selected. Can jump on to next in path.

        CheckError = 0

        If PipeObj(PipeIndex).Number = CurrentTag Then
            RemovePipeSelection(PipeIndex)
            CurrentTag = CurrentTag + Increment

        Else
            RenumberFlag = True

            'Changed Do While statement to a Do... Loop While to make actions consistent

            Do
                NewPipeIndex = PipeIndexFromTag(CurrentTag)

                If NewPipeIndex > 0 Then

                    If (IsPipeSelected(NewPipeIndex) = -1 Or CHK_Force.CheckState = System.Windows.Forms.CheckState.Checked) Then
                        ' Same swap as RenumberJct: the occupant is parked at 100000 and later
                        ' receives this pipe's old tag.
                        TagChanges.Add(Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(NewPipeIndex).Number, 100000))
                        OldTag = PipeObj(PipeIndex).Number
                        PipeObj(NewPipeIndex).Number = 100000
                        TempJctIndex = PipeObj(NewPipeIndex).SetConnectedJcts(True, False, False)
                        CheckError = -1
                    Else
                        CheckError = 0
                    End If

                Else 'NewPipeIndex <= 0

                    If PipeTagRegister.GetTagRegIndex(CurrentTag) < 0 Then CheckError = -1 Else CheckError = 0

                End If

                If CheckError Then
                    TagChanges.Add(Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(PipeIndex).Number, CurrentTag))
                    PipeObj(PipeIndex).Number = CurrentTag

                    TempJctIndex = PipeObj(PipeIndex).SetConnectedJcts(True, False, False)

                    RemovePipeSelection(PipeIndex)
                    PipeObj(PipeIndex).UpdateLabel(True)

                    If NewPipeIndex > 0 Then
                        ' At this point the occupant's Number is still 100000, so this entry
                        ' records 100000 to OldTag.
                        TagChanges.Add(Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(NewPipeIndex).Number, OldTag))
                        PipeObj(NewPipeIndex).Number = OldTag
                        TempJctIndex = PipeObj(NewPipeIndex).SetConnectedJcts(True, False, False)
                        PipeObj(NewPipeIndex).UpdateLabel(True)
                    End If
                End If

                CurrentTag = CurrentTag + Increment

            Loop While Not CheckError

            RenumberFlag = False
        End If
    End Sub
    ''' <summary>
    ''' Makes every remaining selection entry positive again after the walk.
    ''' </summary>
    Private Sub ResetSelected()
        Dim i As Integer
        For i = 1 To SelectedObjs.NumSelectedPipes
            SelectedObjs.SetSelectedPipe(i, Math.Abs(SelectedObjs.GetSelectedPipe(i)))
        Next i

        For i = 1 To SelectedObjs.NumSelectedJcts
            SelectedObjs.SetSelectedJct(i, Math.Abs(SelectedObjs.GetSelectedJct(i)))
        Next i
    End Sub


    Private Sub OPT_StartWith_LowestNumberInSelection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartWith_LowestNumberInSelection.CheckedChanged
        TXT_StartNum.Enabled = False
    End Sub

    Private Sub OPT_StartWith_Number_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartWith_Number.CheckedChanged

        With TXT_StartNum
            .Enabled = True
            ' Focus is given only when the box can show it.
            If .Enabled And .Visible Then
                .Focus()
            End If
        End With

    End Sub
End Class
