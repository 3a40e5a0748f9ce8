' Runs a dialog with two modes, chosen by calling ShowDupSpecial or ShowIncrPipeJct before the
' form is shown: duplicate the selected pipes and junctions with their numbers offset by an
' increment, or renumber the selection in place by that increment. Both modes share the increment
' combo box and ValidIncrement, which tries multiples of the requested increment until every
' shifted number is free or some number leaves the range 1 to 99999. BTN_OK_Click checks the
' increment, records the selection's top-left corner, then dispatches on mvarFormUsage. After a
' duplication, the checked options run in a fixed order on the current selection and match each
' copy to its original through its source number.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports MatLibArrow11

Friend Class DuplicateSpecial_Form
    ''' <summary>
    ''' Set by both Show methods to 99999 minus the largest selected pipe or junction number, so it
    ''' is the largest increment that keeps every shifted number at or below 99999.
    ''' </summary>
    Dim MaxIncrement As Integer
    ''' <summary>
    ''' Top-left corner of the selection bounds, captured when OK is pressed; it is (0, 0) when
    ''' nothing is selected.
    ''' </summary>
    Friend Property OrignalLocation As PointF
    Private Enum formusageEnum
        FormUsageDupSpecial = 0
        FormUsageIncrementPipeJct
    End Enum

    ''' <summary>
    ''' Chosen by ShowDupSpecial or ShowIncrPipeJct; it drives the combo box list, the help topic,
    ''' the increment check box handler and the action OK performs.
    ''' </summary>
    Private mvarFormUsage As formusageEnum

    Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Cancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
	End Sub


    ''' <summary>
    ''' Remembers the last non-zero entry in Tag so that CHK_Increment_CheckStateChanged can restore
    ''' it after the box has been cleared.
    ''' </summary>
    Private Sub CMB_Increment_Leave(eventSender As Object, eventArgs As EventArgs) Handles CMB_Increment.Leave

        Dim sender As RENVEVIAComboBox = CMB_Increment
        'enforce numerical value
        If CommonNumbers.CLong(sender.Text) <> 0 Then
            sender.Tag = sender.Text
        End If
        sender = Nothing
    End Sub
    Private Sub DupSpecialForm_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000


        'simulated accelerator key: ctl-K
        If (eventArgs.Modifiers = Keys.Control) And (eventArgs.KeyCode = Keys.K) Then

            'simulated F1 key, to simulate help button on form
        ElseIf KeyCode = Keys.F1 Then
            ' F1 opens the same mode-dependent help topic as the Help button.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())

        End If


    End Sub

    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click
        ' 2/11/02: conditional help for incrementing
        If mvarFormUsage = formusageEnum.FormUsageDupSpecial Then
            ' Each mode opens its own help topic: duplication help here, renumbering help
            ' otherwise.
            HelpSource.HelpLinks(HelpSource.HelpEnum.Duplicate_Special).OpenHelpFile()
        Else
            HelpSource.HelpLinks(HelpSource.HelpEnum.Renumbering_the_Workspace_Objects).OpenHelpFile()
        End If


    End Sub

    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_OK.Click
        Dim Cancel As Boolean
        ' In EXE_Mode, errors in this handler are skipped so the dialog is not stopped part way
        ' through.
        If EXE_Mode Then On Error Resume Next


        'get bounds of selected objects
        If FORMWorkspace.DiagramWS.Selection.Count > 0 Then
            ' Bounds must be recomputed before they are read, because AFTBoundsSelectedAll
            ' reflects the last compute.
            FORMWorkspace.DiagramWS.AFTBoundsCompute(True)
            OrignalLocation = New PointF(FORMWorkspace.DiagramWS.AFTBoundsSelectedAll.Left, FORMWorkspace.DiagramWS.AFTBoundsSelectedAll.Top)
        Else
            OrignalLocation = New PointF(0, 0) 'default to the origin
        End If

        Cancel = False
        ' When UserCancelCheck returns True, the dialog closes through the Cancel path and nothing
        ' is duplicated or renumbered.
        If UserCancelCheck(Cancel, False) Then
            Call BTN_Cancel_Click(BTN_Cancel, New EventArgs())
        Else
            If CHK_Increment.Checked Then
                ' A zero increment is refused in both modes. In renumbering mode CHK_Increment is
                ' checked and hidden, so this check always applies there. The whole text is then
                ' selected so the user can type over it, and the dialog stays open.
                If CommonNumbers.CLong(CMB_Increment.Text) = 0 Then
                    ShowMessage("Please enter a non-zero number.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    With CMB_Increment
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        If .Visible And .Enabled Then .Focus()
                    End With
                    Exit Sub
                End If
            End If


            Select Case mvarFormUsage
                Case formusageEnum.FormUsageDupSpecial
                    If CHK_Increment.Checked Then
                        ' A False result means DuplicateSpecial left the dialog open with a
                        ' suggested increment, or closed it through Cancel, so OK is not set here.
                        ' With CHK_Increment cleared, duplication mode just closes with OK.
                        If Not DuplicateSpecial(FORMWorkspace.DiagramWS) Then Exit Sub
                    End If
                Case formusageEnum.FormUsageIncrementPipeJct
                    ' Renumbering only marks the model as changed when IncrementPipeJcts returns
                    ' True; a False result means nothing was renumbered and the user can try
                    ' again.
                    If Not IncrementPipeJcts() Then Exit Sub
                    ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
                    ModelChangeEffect(-1, False, False)
    
            End Select
            
            'make sure form is unloaded
            DialogResult = DialogResult.OK
            ' DuplicateSpecial has already closed the form by this point; the dialog result is
            ' still set to OK first.
            Me.Close()

        End If
	End Sub
	Private Sub CHK_MakeDependentDesignCase_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CHK_MakeDependentDesignCase.CheckStateChanged
        ' Making the copies dependent design cases and keeping the link basis exclude each other,
        ' so KeepLinkBasis is cleared and locked while this box is checked, and never runs
        ' together with MakeDependentDesignCase.
        If CHK_MakeDependentDesignCase.Checked Then
            CHK_KeepLinkBasis.Checked = False
            CHK_KeepLinkBasis.Enabled = False
        Else
            CHK_KeepLinkBasis.Enabled = True
        End If
	End Sub
	''' <summary>
	''' Only duplication mode reacts. There, checking the box enables the combo box and fills an
	''' empty entry; clearing it disables and empties the box. In renumbering mode the box is hidden
	''' and this handler does nothing.
	''' </summary>
	Private Sub CHK_Increment_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CHK_Increment.CheckStateChanged
        Dim sender As RENVEVIAComboBox = CMB_Increment

        Select Case mvarFormUsage
            Case formusageEnum.FormUsageDupSpecial
                If CHK_Increment.Checked Then
                    sender.Enabled = True
                    'if no current text
                    If sender.Text = "" Then
                        'if there IS a old value, restore it
                        If CommonNumbers.CLong(sender.Tag) > 0 Then
                            sender.Text = sender.Tag
                        Else
                            sender.Text = "1000" 'improve user friendliness by adding this, most likely value
                        End If
                    End If
                    If sender.Visible And sender.Enabled Then sender.Focus()
                Else
                    sender.Enabled = False
                    sender.Text = ""
                End If

            Case Else
        End Select
        sender = Nothing


    End Sub
    ''' <summary>
    ''' Returns the largest Number among the selected pipes and junctions, or 0 when nothing is
    ''' selected. For example, selected pipes 12 and 40 with junction 105 give 105.
    ''' </summary>
    Private Function LargestNumberInSelection() As Integer
        'returns the largest pipe or jct number in the currently selection
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim Ctr As Integer

        LargestNumberInSelection = 0 'define a baseline minimum

        'guess at increment based on higest pipe number
        For Ctr = 1 To SelectedObjs.NumSelectedPipes()
            PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
            LargestNumberInSelection = CommonNumbers.Maximum(LargestNumberInSelection, PipeObj(PipeIndex).Number)
        Next Ctr

        For Ctr = 1 To SelectedObjs.NumSelectedJcts()
            JctIndex = SelectedObjs.GetSelectedJct(Ctr)
            LargestNumberInSelection = CommonNumbers.Maximum(LargestNumberInSelection, JctObj(JctIndex).Number)
        Next Ctr


    End Function

    ''' <summary>
    ''' DoCreateFromMenu prepares the group manager before it is shown modally, so this call blocks
    ''' until that dialog closes.
    ''' </summary>
    Private Sub CreateGroup()
        '++++++++++++++++++++
        '++++ 3/8/04 4.0.1 - substantial changes - now calls "DoCreateFromMenu" in GroupMgr_Form
        '++++++++++++++++++++

        Dim NewGroup As New GroupMgr_Form

        With NewGroup
            .DoCreateFromMenu()
        End With

        NewGroup.ShowDialog()
	End Sub
	''' <summary>
	''' Sets ShowInOutput to 0 on every selected pipe and junction, which clears the output flag for
	''' each of them.
	''' </summary>
	Private Sub HideOutput()
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim Ctr As Integer

        For Ctr = 1 To SelectedObjs.NumSelectedPipes()
            PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
            PipeObj(PipeIndex).ShowInOutput = 0
        Next Ctr
        For Ctr = 1 To SelectedObjs.NumSelectedJcts()
            JctIndex = SelectedObjs.GetSelectedJct(Ctr)
            JctObj(JctIndex).ShowInOutput = 0
        Next Ctr


    End Sub
	''' <summary>
	''' Works on the selected objects as copies. Each pipe is looked up by SourcePipeNumber and each
	''' junction by SourceJctNumber, so the selection is expected to hold the new duplicates rather
	''' than the originals.
	''' </summary>
	Private Sub MakeDependentDesignCase()
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim SourceIndex As Integer
        Dim Ctr As Integer

        'do pipes  - if control pipe is selected, then include dependent design case
        For Ctr = 1 To SelectedObjs.NumSelectedPipes()
            PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
            With PipeObj(PipeIndex)
                SourceIndex = PipeIndexFromTag(.SourcePipeNumber)
                ' Only sources whose flag is sizing variable, constant or sizing locked turn the
                ' copy into a dependent design case linked to the source number. Pipes whose
                ' source has any other flag keep the settings they were copied with.
                Select Case PipeObj(SourceIndex).OptimizeFlag 'what is the original optimize status
                    Case optlevelEnum.optlevelSizingVariable
                        .OptimizeFlag = optlevelEnum.optlevelDependentDesignCase
                        .LinkData = .SourcePipeNumber 'set link to original
                    Case optlevelEnum.optlevelConstant, optlevelEnum.optlevelSizingLocked
                        .OptimizeFlag = optlevelEnum.optlevelDependentDesignCase
                        .LinkData = .SourcePipeNumber 'set link to original
                End Select
            End With
        Next Ctr

        'do junctions
        For Ctr = 1 To SelectedObjs.NumSelectedJcts()
            JctIndex = SelectedObjs.GetSelectedJct(Ctr)
            ' only add to dependent case manager if new
            With JctObj(JctIndex).SpecificJunctionType
                ' The source junction is registered as a base record once only. The copy is then
                ' filed under it by its index, not by its number, so several copies of one source
                ' share one base record.
                If Not OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(JctObj(JctIndex).SourceJctNumber) Then OptimizationData.DependentDesignJctMgr.AddBaseJct(JctObj(JctIndex).SourceJctNumber)
                OptimizationData.DependentDesignJctMgr.AddDDCJct(JctObj(JctIndex).SourceJctNumber, JctIndex)

                ' Pumps, control valves and every other junction type all end with the dependent
                ' design case flag on their specific junction data.
                If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
                    .OptimizeFlag = optlevelEnum.optlevelDependentDesignCase
                ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                    .OptimizeFlag = optlevelEnum.optlevelDependentDesignCase
                Else
                    .OptimizeFlag = optlevelEnum.optlevelDependentDesignCase
                End If
            End With

        Next Ctr


    End Sub

    ''' <summary>
    ''' For each selected copy whose source pipe is a sizing variable, a LinkData of -1 (no link) is
    ''' pointed at the source number; an existing link is kept. Junctions and other pipes are left
    ''' unchanged.
    ''' </summary>
    Private Sub KeepLinkBasis()
        Dim PipeIndex As Integer
        Dim SourceIndex As Integer
        Dim Ctr As Integer

        'set the new link data to original for sizing pipes
        For Ctr = 1 To SelectedObjs.NumSelectedPipes()
            PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
            With PipeObj(PipeIndex)
                SourceIndex = PipeIndexFromTag(.SourcePipeNumber)

                Select Case PipeObj(SourceIndex).OptimizeFlag 'what is the original optimize status
                    Case optlevelEnum.optlevelSizingVariable
                        If .LinkData = -1 Then .LinkData = .SourcePipeNumber 'set link to original

                End Select
            End With
        Next Ctr


    End Sub

    ''' <summary>
    ''' Pipe constraints are cleared unconditionally. Junction constraints are cleared only when
    ''' JctHasConstraints reports some.
    ''' </summary>
    Private Sub ClearConstraints()
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim Ctr As Integer

        For Ctr = 1 To SelectedObjs.NumSelectedPipes()
            PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
            PipeObj(PipeIndex).ClearConstraints()
        Next Ctr
        For Ctr = 1 To SelectedObjs.NumSelectedJcts()
            JctIndex = SelectedObjs.GetSelectedJct(Ctr)
            With JctObj(JctIndex).SpecificJunctionType
                If .JctHasConstraints Then .ClearConstraints()
            End With
        Next Ctr


    End Sub

    ''' <summary>
    ''' Returns -1 (the value of True) when DupIncrement works as given, 0 when no multiple of it
    ''' works, or else the first working multiple. Example: with selected pipes 5 and 12 and an
    ''' increment of 1000, if 1005 is taken then 2000 is tried, giving 2005 and 2012; if both are
    ''' free, 2000 is returned.
    ''' </summary>
    Private Function ValidIncrement(DupIncrement As Integer, Optional ByRef AllowDupTagsWithinSelection As Boolean = False) As Integer
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim Ctr As Integer
        Dim NewTag As Integer
        Dim ValidQ As Boolean
        Dim ValidIncr As Integer
        '
        'Jan 3, 2001
        'this is no maximum
        'AllowDupTagsWithinSelection is set to true ONLY when testing the current
        'duplicate pair of objects
        'so when considering what is a duplicate, it is not a duplicate when it is a
        'link to the original (GSC)

        'if the original combo-box increment is nonvalid, test some higher numbers too
        ValidIncr = DupIncrement
        ' Each pass tests one candidate increment over all selected pipes and then all junctions,
        ' and stops the scan at the first conflict.
        ValidQ = False
        Do Until ValidQ
            ValidQ = True 'start by assuming valid
            'first test for unique pipe numbers
            For Ctr = 1 To SelectedObjs.NumSelectedPipes()
                PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
                NewTag = PipeObj(PipeIndex).Number + ValidIncr

                'if the tag is not OK to use, then this increment has a conflict
                If ComponentData.PipeTagRegister.IsTagOKToUse(NewTag) = False Then
                    ' When renumbering in place, a target number held by another selected object
                    ' is allowed, because that object moves too. Example: selected pipes 10 and 11
                    ' with increment 1; 11 is taken, but by a selected pipe, so it does not count.
                    If Not AllowDupTagsWithinSelection Then
                        'this tag conflicts!
                        ValidQ = False
                        Exit For
                    Else
                        'if not within a pipe point, then this tag cause a conflict
                        If Not TagIsWithinPipeGroup(NewTag) Then
                            ValidQ = False
                            Exit For
                        End If
                    End If

                End If
            Next Ctr
            ' Junctions are checked only if every pipe passed, so a pipe conflict moves straight
            ' on to the next candidate.
            If ValidQ Then
                For Ctr = 1 To SelectedObjs.NumSelectedJcts()
                    JctIndex = SelectedObjs.GetSelectedJct(Ctr)
                    NewTag = JctObj(JctIndex).Number + ValidIncr
                    If ComponentData.JctTagRegister.IsTagOKToUse(NewTag) = False Then
                        If Not AllowDupTagsWithinSelection Then
                            'this tag conflicts!
                            ValidQ = False
                            Exit For
                        Else
                            'if not within a pipe point, then this tag cause a conflict
                            If Not TagIsWithinJunctionGroup(NewTag) Then
                                ValidQ = False
                                Exit For
                            End If
                        End If
                    End If
                Next Ctr
            End If

            'if not valid, then try a new value
            If Not ValidQ Then
                ' The next candidate is the next multiple of the original increment, so a negative
                ' increment keeps stepping down and a positive one keeps stepping up.
                ValidIncr = ValidIncr + DupIncrement
                'now test tag values in pipes for too large or too small values
                'if the tags are out of range then this method renders no valid increment
                For Ctr = 1 To SelectedObjs.NumSelectedPipes()
                    PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
                    NewTag = PipeObj(PipeIndex).Number + ValidIncr
                    ' The range test is made only on the advanced candidate, and it ends the
                    ' search. Example: pipe 60000 with increment 20000 clashes at 80000, the next
                    ' try gives 100000, which is over 99999, so 0 is returned.
                    If NewTag > 99999 Or NewTag < 1 Then
                        ValidIncrement = 0
                        Exit Function
                    End If
                Next Ctr
                For Ctr = 1 To SelectedObjs.NumSelectedJcts()
                    JctIndex = SelectedObjs.GetSelectedJct(Ctr)
                    NewTag = JctObj(JctIndex).Number + ValidIncr
                    If NewTag > 99999 Or NewTag < 1 Then
                        ValidIncrement = 0
                        Exit Function
                    End If
                Next Ctr
            End If
        Loop

        'passed all checks for validity, so continue

        'if original increment was unusable, then alert user
        If ValidIncr = DupIncrement Then
            ValidIncrement = True 'if the same, flag as true
        Else
            ValidIncrement = ValidIncr
        End If


    End Function
	''' <summary>
	''' Call this before showing the form for duplication. The mode must be set before
	''' LoadComboBoxNumbers, which picks its list and default entry from it.
	''' </summary>
	Friend Sub ShowDupSpecial()
        mvarFormUsage = formusageEnum.FormUsageDupSpecial

        LoadComboBoxNumbers()
        MaxIncrement = 99999 - LargestNumberInSelection()

        Dim OffsetY As Single
        ' In network sizing mode, the dependent design case option is offered only when a
        ' dependent design case is defined and none of the selected objects already is one. The
        ' goal-seek options are hidden in this mode.
        If FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then

            'First determine if any DDC objects are selected, and if so, disallow making
            'duplicates dependent
            Dim DDCObjectsExistInSelection As Boolean
            DDCObjectsExistInSelection = False

            'check pipes
            For PipeIndex As Integer = 1 To GlobalDeclarations.MaxPipeIndex
                If PipeObj(PipeIndex).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase Then
                    If PipeObj(PipeIndex).Selected Then
                        DDCObjectsExistInSelection = True
                        Exit For
                    End If
                End If
            Next

            'check junctions
            For JctIndex As Integer = 1 To GlobalDeclarations.MaxJctIndex

                If JctObj(JctIndex).SpecificJunctionType.OptimizeFlag = optlevelEnum.optlevelDependentDesignCase Then
                    If JctObj(JctIndex).Selected Then
                        DDCObjectsExistInSelection = True
                        Exit For
                    End If
                End If
            Next


            ' The label is extended to explain why the option is greyed out.
            If DDCObjectsExistInSelection Then
                'Do not let DDC objects be part of the duplicates
                CHK_MakeDependentDesignCase.Enabled = False
                CHK_MakeDependentDesignCase.Text = CHK_MakeDependentDesignCase.Text & " (must not include DDC objects)"
            Else
                ' The option is enabled only when OptimizationData.DependentDesignCase is
                ' non-zero.
                CHK_MakeDependentDesignCase.Enabled = (OptimizationData.DependentDesignCase <> 0)
            End If

            CHK_LinkVariables.Visible = False
            CHK_DuplicateGoals.Visible = False

        Else
            'these do not apply to Sizing mode
            CHK_KeepLinkBasis.Visible = False
            CHK_MakeDependentDesignCase.Visible = False
            CHK_ClearConstraints.Visible = False

            ' The buttons move up to where the hidden check boxes began, and the form shrinks by
            ' the same distance. Example: OK at 300 and CHK_KeepLinkBasis at 220 take 80 off the
            ' height.
            OffsetY = BTN_OK.Top - CHK_KeepLinkBasis.Top
            BTN_OK.Top = CHK_KeepLinkBasis.Top
            BTN_Cancel.Top = CHK_KeepLinkBasis.Top
            BTN_Help.Top = CHK_KeepLinkBasis.Top
            Height = Height - OffsetY

            CHK_LinkVariables.Visible = False
            CHK_DuplicateGoals.Visible = False

            ' The goal-seek linking options appear only when GSCEnabled is set and the sizing mode
            ' is not network.
            If GlobalDeclarations.GSCEnabled Then
                'This will be made visible only if linking the goal-seek variables to the duplicates
                'is possible
                CHK_LinkVariables.Visible = True
                CHK_DuplicateGoals.Visible = True
            End If

        End If


        ' Checking the box runs CHK_Increment_CheckStateChanged, which enables the combo box. Its
        ' text is already the default chosen by LoadComboBoxNumbers, so that text is kept.
        CHK_Increment.Checked = True 'this activates the combo-box

    End Sub
    ''' <summary>
    ''' Call this before showing the form for renumbering. It hides every duplication option and the
    ''' increment check box, and checks that box so the non-zero test in BTN_OK_Click and the
    ''' increment path in IncrementPipeJcts both apply.
    ''' </summary>
    Friend Sub ShowIncrPipeJct()
        Dim OffsetY As Single

        mvarFormUsage = formusageEnum.FormUsageIncrementPipeJct
        Call LoadComboBoxNumbers()
        MaxIncrement = 99999 - LargestNumberInSelection()

        LBL_Increment.Visible = True
        CHK_Increment.Visible = False
        CHK_KeepLinkBasis.Visible = False
        CHK_MakeDependentDesignCase.Visible = False
        CHK_ClearConstraints.Visible = False
        CHK_CreateGroup.Visible = False
        CHK_HideOutput.Visible = False
        CHK_LinkVariables.Visible = False
        CHK_DuplicateGoals.Visible = False
        CHK_CopyLayerSettings.Visible = False

        ' Same layout shift as in duplication mode, but measured from CHK_CreateGroup and leaving
        ' a 10-pixel margin above the buttons.
        OffsetY = BTN_OK.Top - CHK_CreateGroup.Top - 10
        BTN_OK.Top = CHK_CreateGroup.Top + 10
        BTN_Cancel.Top = CHK_CreateGroup.Top + 10
        BTN_Help.Top = CHK_CreateGroup.Top + 10
        Height = Height - OffsetY

        CHK_Increment.Checked = True

        Text = "Increment Pipe and Junction Numbers"
        LBL_Increment.Left = 12
        CMB_Increment.Left = 262
    End Sub

    ''' <summary>
    ''' Fills the increment list between BindStart and BindEnd. The list has a leading "1" only in
    ''' renumbering mode, so the same index names a different value in each mode.
    ''' </summary>
    Private Sub LoadComboBoxNumbers()
        Dim sender As RENVEVIAComboBox = CMB_Increment

        With sender
            .BindStart()

            If mvarFormUsage = formusageEnum.FormUsageIncrementPipeJct Then
                .RENVEVIAListAdd("1", -1)
            End If
            .RENVEVIAListAdd("10", -1)
            .RENVEVIAListAdd("20", -1)
            .RENVEVIAListAdd("50", -1)
            .RENVEVIAListAdd("100", -1)
            .RENVEVIAListAdd("200", -1)
            .RENVEVIAListAdd("500", -1)
            .RENVEVIAListAdd("1000", -1)
            .RENVEVIAListAdd("2000", -1)
            .RENVEVIAListAdd("5000", -1)
            .RENVEVIAListAdd("10000", -1)

            .BindEnd() 'if a data, this ends binding and enables data change event

            ' In duplication mode index 3 is "100" (after 10, 20 and 50). In renumbering mode
            ' index 0 is "1".
            If mvarFormUsage = formusageEnum.FormUsageDupSpecial Then
                'original was "5"
                .SelectedIndex = 3
            ElseIf mvarFormUsage = formusageEnum.FormUsageIncrementPipeJct Then
                .SelectedIndex = 0
            End If

        End With
        sender = Nothing


    End Sub

    ''' <summary>
    ''' Returns True once the copy is made and the options have run. Returns False when the user
    ''' declines the fallback (the dialog is then cancelled) or when a different increment is
    ''' suggested (the dialog stays open with that value).
    ''' </summary>
    Private Function DuplicateSpecial(wrkspace As AFTDiagram) As Boolean
        Dim DupIncrement As Integer
        Dim GroupCreated As Boolean
        Dim NewIncrement As Integer
        Dim MSG As String
        Dim Result As System.Windows.Forms.DialogResult
        Dim sb As System.Text.StringBuilder

        sb = New System.Text.StringBuilder()

        ' As in BTN_OK_Click, errors are skipped in EXE_Mode.
        If EXE_Mode Then On Error Resume Next


        DuplicateSpecial = False
        If CHK_Increment.Checked Then

            DupIncrement = CommonNumbers.CInteger(CMB_Increment.Text)
            ' No duplicates are allowed within the selection here, because the originals stay in
            ' place while the copies take the new numbers.
            NewIncrement = ValidIncrement(DupIncrement)
            'if valid increment, then copy by duplication (not relinking to same variables)
            Select Case NewIncrement
                ' True converts to -1, matching the code ValidIncrement returns when the entered
                ' increment works as given.
                Case True
                    Call WorkspaceDup(wrkspace, True, DupIncrement, GroupCreated, CHK_CopyLayerSettings.Checked)
                Case 0
                    'There is no conflict free increment number, so offer retry with original number
                    sb.AppendLine("The increment you specified will conflict with other existing pipe or junction numbers, and cannot be used. A search of other valid increment ranges was not successful.")
                    sb.AppendLine()
                    sb.AppendLine("Do you want to continue with the duplication using default increment values?")
                    MSG = sb.ToString()
                    Result = ShowMessage(MSG, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    If Result = System.Windows.Forms.DialogResult.Yes Then
                        'use a valid increment base on the default incremental increase of a unit value
                        Call WorkspaceDup(wrkspace, True, 0, GroupCreated, CHK_CopyLayerSettings.Checked)
                    Else
                        'go back to the form
                        Call BTN_Cancel_Click(BTN_Cancel, New EventArgs())
                        Exit Function
                    End If

                ' The suggestion is placed in the combo box and selected, and the function returns
                ' False without copying, so a second OK press uses it.
                Case Else 'we found a conflict-free increment number, now try it and retry only if it doesn't work
                    sb.Append("The increment you specified will conflict with other existing pipe or junction numbers, and cannot be used. An increment size of ").Append(CommonStrings.ToSTR(NewIncrement)).AppendLine(" will not cause a conflict.")
                    MSG = sb.ToString()
                    ShowMessage(MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    'set combobox to this number
                    With CMB_Increment
                        .Text = CommonStrings.ToSTR(NewIncrement)
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        If .Visible And .Enabled Then .Focus()
                    End With

                    Exit Function
            End Select
        Else
            ' This path copies and pastes the selection into available space without renumbering;
            ' GroupCreated stays False here.
            FORMWorkspace.DiagramWS.AFTBoundsCompute(True)
            WorkspaceCopy()
            WorkspacePasteCopy(FORMWorkspace.DiagramWS, ProcessClipStrOffsetEnum.AvailableSpace, 0)

        End If
        'make sure form is unloaded
        Me.Close()

        ' The options run only if WorkspaceDup did not report that it created a group. They run in
        ' this order on whatever is selected after the paste, so they act on the copies.
        If GroupCreated = False Then
            If CHK_CreateGroup.Checked Then Call CreateGroup()

            If CHK_HideOutput.Checked Then Call HideOutput()

            If CHK_MakeDependentDesignCase.Checked Then MakeDependentDesignCase()

            If CHK_KeepLinkBasis.Checked Then Call KeepLinkBasis()

            If CHK_ClearConstraints.Checked Then Call ClearConstraints()

            If CHK_LinkVariables.Checked Then LinkGoalSeekVariables()
            If CHK_DuplicateGoals.Checked Then LinkGoalSeekGoals()

            If AreAllObjDefined() Then FORMMDI(3) = True
        End If


        DuplicateSpecial = True
    End Function
    ''' <summary>
    ''' Renumbers the selected pipes and junctions in place. It records each old/new pair as one
    ''' undo set and returns True when done, or False when nothing was changed.
    ''' </summary>
    Private Function IncrementPipeJcts() As Boolean
        'increment all selected pipe/jcts by an amount
        '


        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim AllowRetry As Boolean
        '
        Dim IncrementValue As Integer
        Dim ActualIncrement As Integer
        Dim MSG As String
        AllowRetry = False
        If CHK_Increment.Checked Then

            IncrementValue = CommonNumbers.CInteger(CMB_Increment.Text)
            ' Duplicate numbers within the selection are allowed, because every selected object
            ' shifts by the same amount; the update order below keeps them from clashing along the
            ' way.
            ActualIncrement = ValidIncrement(IncrementValue, True)	'allow duplicates within the selection

            'if valid increment, then renumber
            If ActualIncrement = True Then
                'perform an incrementing action by a set amount
                Dim sortedlistPipes As System.Collections.Generic.SortedList(Of Integer, Integer)
                ' The list is keyed by number so the objects can be walked in number order.
                ' SortedList rejects duplicate keys, so this relies on the selected numbers being
                ' distinct.
                sortedlistPipes = New System.Collections.Generic.SortedList(Of Integer, Integer)

                Dim PipeIndex As Integer
                For Each PipeIndex In SelectedObjs.GetSelectedPipes
                    sortedlistPipes.Add(GlobalDeclarations.PipeObj(PipeIndex).Number, PipeIndex)
                Next

                Dim sortedlistJcts As System.Collections.Generic.SortedList(Of Integer, Integer)
                sortedlistJcts = New System.Collections.Generic.SortedList(Of Integer, Integer)

                For Each JctIndex As Integer In SelectedObjs.GetSelectedJcts
                    sortedlistJcts.Add(GlobalDeclarations.JctObj(JctIndex).Number, JctIndex)
                Next

                Dim ListOfRenumberAction As List(Of Tuple(Of UndoRedoMgr.actionObjTypeEnum, Integer, Integer))
                ListOfRenumberAction = New List(Of Tuple(Of UndoRedoMgr.actionObjTypeEnum, Integer, Integer))

                Dim i As Integer
                ' For a positive increment the highest number moves first, so each target is
                ' already free. Example: pipes 1 and 2 with +1 move 2 to 3, then 1 to 2. A
                ' negative increment walks upward for the same reason.
                If IncrementValue > 0 Then
                    For i = sortedlistPipes.Count - 1 To 0 Step -1
                        PipeIndex = sortedlistPipes.Values(i)

                        ListOfRenumberAction.Add(System.Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, GlobalDeclarations.PipeObj(PipeIndex).Number, GlobalDeclarations.PipeObj(PipeIndex).Number + IncrementValue))

                        'Renumber the pipe
                        GlobalDeclarations.PipeObj(PipeIndex).Number = GlobalDeclarations.PipeObj(PipeIndex).Number + IncrementValue
                    Next
                Else
                    For i = 0 To sortedlistPipes.Count - 1
                        PipeIndex = sortedlistPipes.Values(i)

                        ListOfRenumberAction.Add(System.Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, GlobalDeclarations.PipeObj(PipeIndex).Number, GlobalDeclarations.PipeObj(PipeIndex).Number + IncrementValue))

                        'Renumber the pipe
                        GlobalDeclarations.PipeObj(PipeIndex).Number = GlobalDeclarations.PipeObj(PipeIndex).Number + IncrementValue
                    Next
                End If

                If IncrementValue > 0 Then
                    For i = sortedlistJcts.Count - 1 To 0 Step -1
                        Dim JctIndex As Integer = sortedlistJcts.Values(i)

                        ListOfRenumberAction.Add(System.Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, GlobalDeclarations.JctObj(JctIndex).Number, GlobalDeclarations.JctObj(JctIndex).Number + IncrementValue))

                        'Renumber the jct
                        GlobalDeclarations.JctObj(JctIndex).Number = GlobalDeclarations.JctObj(JctIndex).Number + IncrementValue
                    Next
                Else
                    For i = 0 To sortedlistJcts.Count - 1
                        Dim JctIndex As Integer = sortedlistJcts.Values(i)

                        ListOfRenumberAction.Add(System.Tuple.Create(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, GlobalDeclarations.JctObj(JctIndex).Number, GlobalDeclarations.JctObj(JctIndex).Number + IncrementValue))

                        'Renumber the jct
                        GlobalDeclarations.JctObj(JctIndex).Number = GlobalDeclarations.JctObj(JctIndex).Number + IncrementValue
                    Next
                End If

                ' All pipe and junction renumberings from this call go into one undo action set,
                ' which is then closed.
                UndoRedoManager.AddAction_Renumber(ListOfRenumberAction, UndoRedoMgr.ActionSetTypeEnum.actionSetRenumber)
                UndoRedoManager.FinalizeUndoSet(False) 'Do not need to check if Pipe or Jct moved, since their numbers changed

            ElseIf ActualIncrement = 0 Then
                'No pipe number to increment
                MSG = "The increment you specified will conflict with other existing pipe or junction numbers, and cannot be used. A search of other valid increment ranges was not successful."
                ShowMessage(MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Return AllowRetry ' nothing has been done

            Else
                'a different, conflict-free increment was found: offer it to the user
                Dim sb As New System.Text.StringBuilder()
                sb.Append("The increment you specified will conflict with other existing pipe or junction numbers, and cannot be used. An increment size of ").Append(CommonStrings.ToSTR(ActualIncrement)).AppendLine(" will not cause a conflict.")
                MSG = sb.ToString()
                ShowMessage(MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                With CMB_Increment
                    .Text = CommonStrings.ToSTR(ActualIncrement)
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                    If .Visible And .Enabled Then .Focus()
                End With

                'Don't reload the comboBox

                'indicate no action was taken
                'because no new combo-box increment was selected
                Return AllowRetry
            End If

        End If


        ' Runs only after a successful renumbering. The sizing panel is reloaded for the new
        ' numbers, and the sizing undo and redo lists are cleared.
        FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workpaceRenumber) '4.0.0e moved from DupSpecial
        UndoRedoManager.ClearUndoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
        UndoRedoManager.ClearRedoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing)
        Return True

    End Function

    ''' <summary>
    ''' True when NewTag belongs to a selected pipe, found through PipeIndexFromTag and the
    ''' selection.
    ''' </summary>
    Private Function TagIsWithinPipeGroup(ByRef NewTag As Integer) As Boolean
        Return SelectedObjs.ContainsPipe(PipeIndexFromTag(NewTag))
    End Function

    ''' <summary>
    ''' Scans the selected junctions for one already numbered NewTag.
    ''' </summary>
    Private Function TagIsWithinJunctionGroup(ByRef NewTag As Integer) As Boolean
        Dim Rtn As Boolean
        Dim SelIndex As Integer
        Dim JctIndex As Integer

        'true if tag is within the selected group; a tag outside of it conflicts,
        ' thus returns false here

        Rtn = False
        For SelIndex = 1 To SelectedObjs.NumSelectedJcts()
            JctIndex = SelectedObjs.GetSelectedJct(SelIndex)
            If NewTag = JctObj(JctIndex).Number Then
                Rtn = True
                Exit For
            End If
        Next SelIndex
        TagIsWithinJunctionGroup = Rtn


    End Function
    ''' <summary>
    ''' Enter presses OK only when the user's EnterToCloseForm preference is set.
    ''' </summary>
    Private Sub DupSpecialForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        'set the fonts
        CommonControls.SetFonts(Me)
        'add or remove the ControlBox

        CommonControls.AddOrRemoveControlBox(Me, False)

    End Sub
    ''' <summary>
    ''' For each goal-seek variable that existed before this call, finds the first selected copy
    ''' whose source number matches the variable's object tag. It adds a variable with the same
    ''' settings on the copy's number, with LinkTag pointing back at the source.
    ''' </summary>
    Private Sub LinkGoalSeekVariables()
        Dim VarIndex As Integer
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim MaxVar As Integer
        Dim Ctr As Integer
        Dim NewVarIndex As Integer
        Dim SourcePipeIndex As Integer
        Dim SourceJctIndex As Integer

        'add all the variables related to the selected objects
        'Use the GSCVariable's LinkData to match up withe the Original's Number
        With GlobalDeclarations.GSCManager
            ' The count is read once, so variables added in the loop are not scanned again.
            MaxVar = .NumVariables
            For VarIndex = 1 To MaxVar
                Select Case .VariableObj(VarIndex).ObjectType
                    ' Object type 0 means pipes and any positive type means junctions; the
                    ' junction copy keeps the original's type code.
                    Case 0 'Pipes
                        For Ctr = 1 To SelectedObjs.NumSelectedPipes()
                            PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
                            If .VariableObj(VarIndex).ObjectTag = GlobalDeclarations.PipeObj(PipeIndex).SourcePipeNumber Then
                                SourcePipeIndex = PipeIndexFromTag(GlobalDeclarations.PipeObj(PipeIndex).SourcePipeNumber)
                                NewVarIndex = .AddVariable
                                .VariableObj(NewVarIndex).Apply = .VariableObj(VarIndex).Apply
                                .VariableObj(NewVarIndex).BoundLower = .VariableObj(VarIndex).BoundLower
                                .VariableObj(NewVarIndex).BoundUpper = .VariableObj(VarIndex).BoundUpper
                                .VariableObj(NewVarIndex).ObjectTag = GlobalDeclarations.PipeObj(PipeIndex).Number
                                .VariableObj(NewVarIndex).ObjectType = 0
                                .VariableObj(NewVarIndex).ParameterType = .VariableObj(VarIndex).ParameterType

                                .VariableObj(NewVarIndex).LinkTag = GlobalDeclarations.PipeObj(PipeIndex).SourcePipeNumber
                                ' Only the first matching copy gets a variable, even when several
                                ' selected copies share one source.
                                Exit For
                            End If
                        Next Ctr
                    Case Is > 0 'Jcts
                        For Ctr = 1 To SelectedObjs.NumSelectedJcts()
                            JctIndex = SelectedObjs.GetSelectedJct(Ctr)
                            If .VariableObj(VarIndex).ObjectTag = GlobalDeclarations.JctObj(JctIndex).SourceJctNumber Then
                                SourceJctIndex = JctIndexFromTag(GlobalDeclarations.JctObj(JctIndex).SourceJctNumber)
                                NewVarIndex = .AddVariable
                                .VariableObj(NewVarIndex).Apply = .VariableObj(VarIndex).Apply
                                .VariableObj(NewVarIndex).BoundLower = .VariableObj(VarIndex).BoundLower
                                .VariableObj(NewVarIndex).BoundUpper = .VariableObj(VarIndex).BoundUpper
                                .VariableObj(NewVarIndex).ObjectTag = GlobalDeclarations.JctObj(JctIndex).Number
                                .VariableObj(NewVarIndex).ObjectType = .VariableObj(VarIndex).ObjectType
                                .VariableObj(NewVarIndex).ParameterType = .VariableObj(VarIndex).ParameterType

                                .VariableObj(NewVarIndex).LinkTag = GlobalDeclarations.JctObj(JctIndex).SourceJctNumber
                                Exit For
                            End If
                        Next Ctr
                End Select
            Next VarIndex
        End With 'GSCManager

    End Sub

    ''' <summary>
    ''' Copies each existing goal-seek goal whose first object is the source of a selected copy, in
    ''' the same way as LinkGoalSeekVariables, with the first object moved to the copy's number.
    ''' </summary>
    Private Sub LinkGoalSeekGoals()
        Dim GoalIndex As Integer
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim MaxGoal As Integer
        Dim Ctr As Integer
        Dim NewGoalIndex As Integer
        Dim SourcePipeIndex As Integer
        Dim SourceJctIndex As Integer
        Dim GoalObject2Tag As Integer 'used temporarily for checking, since it doesn't hold a Pipe or Jct number
        Dim IncrementValue As Integer
        Dim NewGoalObject2Tag As Integer
        Dim NewGoalObject2Index As Integer


        'add all the goals related to the selected objects
        'Use the GSCGoal's LinkData to match up withe the Original's Number
        IncrementValue = CommonNumbers.CInteger(CMB_Increment.Text)

        With GlobalDeclarations.GSCManager
            MaxGoal = .NumGoals
            For GoalIndex = 1 To MaxGoal
                Select Case .GoalObj(GoalIndex).ObjectType
                    Case 0 'Pipes
                        For Ctr = 1 To SelectedObjs.NumSelectedPipes()
                            PipeIndex = SelectedObjs.GetSelectedPipe(Ctr)
                            If .GoalObj(GoalIndex).Object1Tag = GlobalDeclarations.PipeObj(PipeIndex).SourcePipeNumber Then
                                SourcePipeIndex = PipeIndexFromTag(GlobalDeclarations.PipeObj(PipeIndex).SourcePipeNumber)
                                NewGoalIndex = .AddGoal
                                .GoalObj(NewGoalIndex).Apply = .GoalObj(GoalIndex).Apply
                                .GoalObj(NewGoalIndex).Object1Tag = GlobalDeclarations.PipeObj(PipeIndex).Number
                                .GoalObj(NewGoalIndex).Object1Location = .GoalObj(GoalIndex).Object1Location
                                .GoalObj(NewGoalIndex).ObjectType = 0
                                .GoalObj(NewGoalIndex).ParameterType = .GoalObj(GoalIndex).ParameterType
                                .GoalObj(NewGoalIndex).Differential = .GoalObj(GoalIndex).Differential
                                .GoalObj(NewGoalIndex).GoalOperator = .GoalObj(GoalIndex).GoalOperator
                                .GoalObj(NewGoalIndex).GoalValue = .GoalObj(GoalIndex).GoalValue
                                .GoalObj(NewGoalIndex).GoalValueUnits = .GoalObj(GoalIndex).GoalValueUnits
                                .GoalObj(NewGoalIndex).GoalWeighting = .GoalObj(GoalIndex).GoalWeighting
                                'Special Processing is required if the goal is a differential goal
                                If .GoalObj(NewGoalIndex).Differential Then
                                    GoalObject2Tag = CommonNumbers.CInteger(.GoalObj(GoalIndex).Object2Tag)
                                    NewGoalObject2Tag = GoalObject2Tag + IncrementValue
                                    NewGoalObject2Index = PipeIndexFromTag(NewGoalObject2Tag)
                                    If NewGoalObject2Index > 0 Then
                                        .GoalObj(NewGoalIndex).Object2Tag = NewGoalObject2Tag
                                        .GoalObj(NewGoalIndex).Object2Location = .GoalObj(GoalIndex).Object2Location
                                    Else
                                        'simply copy everything
                                        .GoalObj(NewGoalIndex).Object2Tag = .GoalObj(GoalIndex).Object2Tag
                                        .GoalObj(NewGoalIndex).Object2Location = .GoalObj(GoalIndex).Object2Location

                                    End If

                                End If

                                Exit For
                            End If
                        Next Ctr
                    Case Is > 0 'Jcts
                        For Ctr = 1 To SelectedObjs.NumSelectedJcts()
                            JctIndex = SelectedObjs.GetSelectedJct(Ctr)
                            If .GoalObj(GoalIndex).Object1Tag = GlobalDeclarations.JctObj(JctIndex).SourceJctNumber Then
                                SourceJctIndex = JctIndexFromTag(GlobalDeclarations.JctObj(JctIndex).SourceJctNumber)
                                NewGoalIndex = .AddGoal
                                .GoalObj(NewGoalIndex).Apply = .GoalObj(GoalIndex).Apply
                                .GoalObj(NewGoalIndex).Object1Tag = GlobalDeclarations.JctObj(JctIndex).Number
                                .GoalObj(NewGoalIndex).Object1Location = .GoalObj(GoalIndex).Object1Location
                                .GoalObj(NewGoalIndex).ObjectType = .GoalObj(GoalIndex).ObjectType
                                .GoalObj(NewGoalIndex).ParameterType = .GoalObj(GoalIndex).ParameterType
                                .GoalObj(NewGoalIndex).Differential = .GoalObj(GoalIndex).Differential
                                .GoalObj(NewGoalIndex).GoalOperator = .GoalObj(GoalIndex).GoalOperator
                                .GoalObj(NewGoalIndex).GoalValue = .GoalObj(GoalIndex).GoalValue
                                .GoalObj(NewGoalIndex).GoalValueUnits = .GoalObj(GoalIndex).GoalValueUnits
                                .GoalObj(NewGoalIndex).GoalWeighting = .GoalObj(GoalIndex).GoalWeighting

                                'Special Processing is required if the goal is a differential goal
                                If .GoalObj(NewGoalIndex).Differential Then
                                    GoalObject2Tag = CommonNumbers.CInteger(.GoalObj(GoalIndex).Object2Tag)
                                    NewGoalObject2Tag = GoalObject2Tag + IncrementValue
                                    ' The junction case uses the same rule, checking the shifted
                                    ' tag with JctIndexFromTag.
                                    NewGoalObject2Index = JctIndexFromTag(NewGoalObject2Tag)
                                    If NewGoalObject2Index > 0 Then
                                        .GoalObj(NewGoalIndex).Object2Tag = NewGoalObject2Tag
                                        .GoalObj(NewGoalIndex).Object2Location = .GoalObj(GoalIndex).Object2Location
                                    Else
                                        'simply copy everything
                                        .GoalObj(NewGoalIndex).Object2Tag = .GoalObj(GoalIndex).Object2Tag
                                        .GoalObj(NewGoalIndex).Object2Location = .GoalObj(GoalIndex).Object2Location

                                    End If

                                End If

                                Exit For
                            End If
                        Next Ctr
                End Select
            Next GoalIndex
        End With 'GSCManager

    End Sub
End Class
