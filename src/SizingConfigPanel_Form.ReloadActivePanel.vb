Imports DevExpress.XtraBars.Docking2010.Views.BaseNavigation
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed

Partial Friend Class SizingConfigPanel_Form
    Inherits System.Windows.Forms.Form

    'Last sizing object type under which a cost assignment was made:

    'Last sizing object type for which design requirements were defined:

    'Last sizing object type for which cost database was defined:

    'Last sizing object type for which dependent design case was defined:

    '****************************************************************************************************************************************************************************************************
    'refresh Data in a Sizing Panel that may have changed because of a change to data in another sizing panel
    Friend Sub ReloadActiveSizingPanel(ByVal changeType As WorkspaceSizingChangeEnum)

        'ensure that the Workspace and the sizing panels are displayed appropriately for programmed case
        If FORMMenus.APS_ANS_SizingMode <> aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then

            Dim Objectives() As Control

            CurrentButton = sizingpanelButtonsEnum.sizingpanelObjective
            ' Unchecking and then rechecking the same button makes its checked handler run again,
            ' even though the button is already checked. Setting Checked to True alone would not
            ' fire it. The same toggle is used wherever a panel is refreshed below.
            PNL_SizingButtonPanel.Buttons.Item(CurrentButton).Properties.Checked = False
            PNL_SizingButtonPanel.Buttons.Item(CurrentButton).Properties.Checked = True

            'set the objective panel:
            Objectives = SplitContainerControl1.Panel1.Controls.Find("SizingObjective_UC", True)
            If Objectives.Length > 0 Then
                Dim objectivepnl As SizingObjective_UC
                ' Find searches all nested controls by name and only the first match is used. The
                ' match must be a SizingObjective_UC or this assignment fails at run time.
                objectivepnl = Objectives(0)
                objectivepnl.SetupFormForSizingModeNoSizing()
            End If

            ' Outside network sizing mode every step and lock button is disabled. The method then
            ' exits before any pending or refresh flag is touched, so PendingChanges keeps
            ' whatever value it had.
            EnableOrDisableAllButtons(False)

            BTN_Lock.Enabled = False
            BTN_UnlockAll.Enabled = False
            BTN_LockAll.Enabled = False
            BTN_ShowPanel.Enabled = False

            Exit Sub

        End If

        ' CurrentButton can still be the objective step from an earlier non-network call.
        ' Switching back to network mode re-enables everything only through this branch.
        If CurrentButton = sizingpanelButtonsEnum.sizingpanelObjective Then

            Dim Objectives() As Control

            'set the objective panel:
            Objectives = SplitContainerControl1.Panel1.Controls.Find("SizingObjective_UC", True)
            If Objectives.Length > 0 Then
                Dim objectivepnl As SizingObjective_UC
                objectivepnl = Objectives(0)
                objectivepnl.SetupFormForSizingModeNetwork()
            End If

            EnableOrDisableAllButtons(True)

            BTN_Lock.Enabled = True
            BTN_UnlockAll.Enabled = True
            BTN_LockAll.Enabled = True
            BTN_ShowPanel.Enabled = True

            OptLevelChanged()
            ObjectiveTypeChanged(OptimizationData.ObjectiveCategory)

        End If

        If changeType = WorkspaceSizingChangeEnum.workspaceJctChanged Or _
            changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged Or _
            changeType = WorkspaceSizingChangeEnum.workpaceRenumber Then

            'need to call now so problem isn't magnified later as other sizing panels are changed to be
            'consistent with the new junction number
            OptimizationData.DependentDesignJctMgr.ReconstructOnLoad()

        End If

        OptLevelChanged()
        ' This is set on every call that gets past the non-network exit. Nothing in this method
        ' clears it.
        PendingSummaryChange = True
        Dim ProceedWithChange As Boolean
        Dim RecalcRequired As Boolean
        If changeType <> WorkspaceSizingChangeEnum.workspaceSizingGotFocus Then

            'If Gaining focus- don't process nor reset the flag
            'If gaining focus then fall through and see if a cost assignment or set of CSG's or pipe
            'size assignment has been made. In that case, need to see if leaving focus based on 
            'deleted cost assignment or recalculated reqs or newly defined cost database, or changed CSG
            'or sizing preferences. In either case need to refresh current panel
            ProceedWithChange = False
            Dim mdiChild As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document
            Dim myTabbedView As TabbedView = FORMMDI.DockLayer.TabbedView1

            For Each grp As DocumentGroup In myTabbedView.DocumentGroups
                ' The control tree must be fixed: a docked document holds the form two levels down
                ' and a floating one three levels down. Each group must have a selected document.
                ' If any level has no child control, indexing Controls(0) throws.
                If grp.SelectedDocument.Control.Controls(0).Controls(0).Name = "SizingConfigPanelForm" Then
                    ProceedWithChange = True
                End If
            Next

            For Each mdiChild In myTabbedView.FloatPanels
                If mdiChild.Control.Controls(0).Controls(0).Controls(0).Name = "SizingConfigPanelForm" Then
                    ProceedWithChange = True
                End If
            Next

            myTabbedView = Nothing

            If ProceedWithChange Then

                RecalcRequired = False

                ' This stays True while the checked button is toggled below, and every Exit Sub
                ' path clears it first.
                RefreshingPanel = True

                'In case workspace sizing preference change is made then update the dialog UOM fields used in 
                'calculations and update what is displayed on the dialog wherever the data arises from 
                'workspace sizing preferences
                If changeType = WorkspaceSizingChangeEnum.workspaceSizingPrefsChanged Then
                    'Ensure that the dialog reflects what is contained in the file system setting
                    'sizing preferences UOM conversion fields are updated by default init prior to loading the UC
                    If ComponentData.SizingPrefs.SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientBottom Then
                        ' The click handlers are called with Nothing for sender and event args, so
                        ' they must not use either. Orientations other than top and bottom leave
                        ' the layout as it is.
                        BTN_DockBottom_Click(Nothing, Nothing)
                    ElseIf ComponentData.SizingPrefs.SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientTop Then
                        BTN_DockTop_Click(Nothing, Nothing)
                    End If
                    ' This True carries into whichever step branch below is checked. A preferences
                    ' change therefore re-toggles steps 1 to 4 and 6 whatever their object type.
                    RecalcRequired = True
                End If

                'If a new renumbering has been performed, then need to update the current sizing panel if displayed
                If changeType = WorkspaceSizingChangeEnum.workpaceRenumber Then
                    ' After a renumber the current step is re-toggled here. The step branches
                    ' below may toggle the same button a second time.
                    PNL_SizingButtonPanel.Buttons.Item(CurrentButton).Properties.Checked = False
                    PNL_SizingButtonPanel.Buttons.Item(CurrentButton).Properties.Checked = True
                End If

                ' The step-0 block does not exit, so control still falls into the If/ElseIf chain
                ' below for steps 1 to 6.
                If PNL_SizingButtonPanel.Buttons.Item(0).IsChecked Then

                    If changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged Or _
                     changeType = WorkspaceSizingChangeEnum.workspaceJctChanged Or _
                     changeType = WorkspaceSizingChangeEnum.workspacePipeChanged Then

                        PNL_SizingButtonPanel.Buttons.Item(0).Properties.Checked = False
                        PNL_SizingButtonPanel.Buttons.Item(0).Properties.Checked = True

                    End If
                End If

                ' Only buttons 0 to 4 and 6 are handled here. Buttons 5 and 8 get no refresh from
                ' this method.
                If PNL_SizingButtonPanel.Buttons.Item(1).IsChecked Then
                    'WorkpaceRenumber Case handled previously and handled by reset of Cost Assignment even if the objecttype had not changed
                    If changeType = WorkspaceSizingChangeEnum.workspacePipeChanged Or
                    changeType = WorkspaceSizingChangeEnum.workspaceCSGsChanged Or
                    changeType = WorkspaceSizingChangeEnum.workspaceSizeAssignmentsChanged Then

                        ' MaxPipeIndex below 1 means there are no pipes. The cost assignment step
                        ' is then rebuilt even when pipes were not the last object type used.
                        If mostRecentCostAssignObjectType = sizingpanelObjectTypes.sizingpanelPipes Or _
                                MaxPipeIndex < 1 Then

                            RecalcRequired = True

                        End If

                    ElseIf changeType = WorkspaceSizingChangeEnum.workspaceJctChanged And _
                        mostRecentCostAssignObjectType <> sizingpanelObjectTypes.sizingpanelObjectNone Then

                        RecalcRequired = True

                    ElseIf changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged Then
                        RecalcRequired = True
                    End If

                    'Now deal with case other than special cases treated in manner above
                    'If a value is assigned for a jct that suddenly goes to using pipes without entering a value for a pipe then need to 
                    'reset the cost assignment status flags according to pipe collection (may have been zeroed with GotFocus event trigger)
                    If MaxPipeIndex < 1 And mostRecentCostAssignObjectType = sizingpanelObjectTypes.sizingpanelPipes Then 'only objectType that would not exist is pipes here
                        RecalcRequired = True
                    End If

                    'If reset condition is found then the panel needs to be recalculated
                    If RecalcRequired Then

                        'In case the data has been updated to a point at which a cost assignment is appropriate when a change to pipe is present then
                        'need to re-trigger the click button code for cost assignment (button = 0) which was presumably set permanently to false 
                        'in gotfocus event of sizing panel in recent BUG-11000 code offerings
                        PNL_SizingButtonPanel.Buttons.Item(1).Properties.Checked = False
                        PNL_SizingButtonPanel.Buttons.Item(1).Properties.Checked = True

                    End If

                    ' Each handled branch clears both flags and exits, so it never reaches the
                    ' final reset at the end of the method.
                    RefreshingPanel = False
                    PendingChanges = False

                    Exit Sub

                ElseIf PNL_SizingButtonPanel.Buttons.Item(2).IsChecked Then

                    If changeType = WorkspaceSizingChangeEnum.workspaceCSGsChanged Or _
                     changeType = WorkspaceSizingChangeEnum.workspacePipeChanged Or _
                     changeType = WorkspaceSizingChangeEnum.workspaceSizeAssignmentsChanged Or _
                     changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged Then

                        RecalcRequired = True

                    End If

                    If RecalcRequired Then

                        'In case the data has been updated to a point at which a cost assignment is appropriate when a change to pipe is present then
                        'need to re-trigger the click button code for cost assignment (button = 0) which was presumably set permanently to false 
                        'in gotfocus event of sizing panel in recent BUG-11000 code offerings
                        PNL_SizingButtonPanel.Buttons.Item(2).Properties.Checked = False
                        PNL_SizingButtonPanel.Buttons.Item(2).Properties.Checked = True

                    End If

                    RefreshingPanel = False
                    PendingChanges = False

                    Exit Sub

                ElseIf PNL_SizingButtonPanel.Buttons.Item(3).IsChecked Then
                    'WorkpaceRenumber Case handled previously and handled by reset of DRs even if the objecttype had not changed
                    If changeType = WorkspaceSizingChangeEnum.workspaceDesReqChanged Or _
                    changeType = WorkspaceSizingChangeEnum.workspacePipeChanged Or _
                    changeType = WorkspaceSizingChangeEnum.workspaceCSGsChanged Then

                        If mostRecentDRObjectType = sizingpanelObjectTypes.sizingpanelPipes Then
                            'if pipes were not left as the last object for which DRs were defined then no recalc is required

                            RecalcRequired = True

                        End If

                    ElseIf changeType = WorkspaceSizingChangeEnum.workspaceJctChanged Then

                        If mostRecentDRObjectType <> sizingpanelObjectTypes.sizingpanelObjectNone Then
                            'if None objects were not left as the last object for which DRs were defined then no recalc is required

                            RecalcRequired = True

                        End If

                    ElseIf changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged Then

                        RecalcRequired = True

                    End If

                    'Now deal with case other than special cases treated in manner above
                    'If a value is assigned for a jct that suddenly goes to using pipes without entering a value for a pipe then need to 
                    'reset the cost assignment status flags according to pipe collection (may have been zeroed with GotFocus event trigger)
                    If MaxPipeIndex < 1 And mostRecentDRObjectType = sizingpanelObjectTypes.sizingpanelPipes Then 'only objectType that would not exist is pipes here
                        RecalcRequired = True
                    End If

                    'If reset condition is found then the panel needs to be recalculated
                    If RecalcRequired Then

                        'In case the data has been updated to a point at which a DR assignment is appropriate when a change to pipe is present then
                        'need to re-trigger the click button code for DR (button = 0) which was presumably set permanently to false 
                        'in gotfocus event of sizing panel in recent BUG-11000 code offerings
                        PNL_SizingButtonPanel.Buttons.Item(3).Properties.Checked = False
                        PNL_SizingButtonPanel.Buttons.Item(3).Properties.Checked = True

                    End If

                    RefreshingPanel = False
                    PendingChanges = False

                    Exit Sub

                ElseIf PNL_SizingButtonPanel.Buttons.Item(4).IsChecked Then

                    If changeType = WorkspaceSizingChangeEnum.workspaceCostDBsChanged Then

                        RecalcRequired = True

                    ElseIf changeType = WorkspaceSizingChangeEnum.workspacePipeChanged Or _
                         changeType = WorkspaceSizingChangeEnum.workspaceCSGsChanged Then

                        If mostRecentCostDBObjectType = sizingpanelObjectTypes.sizingpanelPipes Then
                            'if pipes were not left as the last object for which cost databases were defined then no recalc is required

                            RecalcRequired = True

                        End If

                    ElseIf changeType = WorkspaceSizingChangeEnum.workspaceJctChanged Then

                        If mostRecentCostDBObjectType <> sizingpanelObjectTypes.sizingpanelObjectNone Then
                            'if None objects were not left as the last object for which cost databases were defined then no recalc is required

                            RecalcRequired = True

                        End If

                    ElseIf changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged Then

                        RecalcRequired = True

                    End If

                    'If a value is assigned for a jct that suddenly goes to using pipes without entering a value for a pipe then need to 
                    'reset the cost assignment status flags according to pipe collection (may have been zeroed with GotFocus event trigger)
                    If MaxPipeIndex < 1 And mostRecentCostDBObjectType = sizingpanelObjectTypes.sizingpanelPipes Then 'only objectType that would not exist is pipes here
                        RecalcRequired = True
                    End If

                    'In case the data has been updated to a point at which a cost assignment is appropriate when a change to pipe is present then
                    'need to re-trigger the click button code for cost assignment (button = 0) which was presumably set permanently to false 
                    'in gotfocus event of sizing panel in recent BUG-11000 code offerings
                    If RecalcRequired Then

                        'In case the data has been updated to a point at which a DR assignment is appropriate when a change to pipe is present then
                        'need to re-trigger the click button code for DR (button = 0) which was presumably set permanently to false 
                        'in gotfocus event of sizing panel in recent BUG-11000 code offerings
                        PNL_SizingButtonPanel.Buttons.Item(4).Properties.Checked = False
                        PNL_SizingButtonPanel.Buttons.Item(4).Properties.Checked = True

                    End If

                    RefreshingPanel = False
                    PendingChanges = False

                    Exit Sub

                ElseIf PNL_SizingButtonPanel.Buttons.Item(6).IsChecked Then
                    'WorkpaceRenumber Case handled previously and handled by reset of DDCs even if the objecttype had not changed
                    'DDC panel can be reset in response to a length change to an existing or new jct or pipe, or a JctPipeCollectionRenum
                    'change- done with workspaceJctandPipeChanged case

                    'A change for a pipe can trigger the DDC panel cost update if it is the most recent object type for which DDCs are 
                    'defined and, if the pipe is the most recent object type for which data was input for DDCs. The DDC panel then needs to be 
                    'recalculated

                    'A change for a jct can trigger the DDC panel cost update if it is the most recent object type for which DDCs are 
                    'defined and, if the jct is the most recent object type for which data was input for DDCs

                    'Therefore, the DDC panel needs to be refreshed if a DDC has been defined and the change is being initiated by a change
                    'in a pipe or a jct for which DDCs have been defined most recently

                    If (changeType = WorkspaceSizingChangeEnum.workspacePipeChanged Or _
                    changeType = WorkspaceSizingChangeEnum.workspaceSizeAssignmentsChanged Or _
                    changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged Or _
                    changeType = WorkspaceSizingChangeEnum.workspaceDesReqChanged Or _
                    changeType = WorkspaceSizingChangeEnum.workspaceCSGsChanged) And _
                    mostRecentDDCObjectType = sizingpanelObjectTypes.sizingpanelPipes Then

                        RecalcRequired = True

                    ElseIf (changeType = WorkspaceSizingChangeEnum.workspaceJctChanged Or _
                        changeType = WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged) And _
                        mostRecentDDCObjectType <> sizingpanelObjectTypes.sizingpanelObjectNone Then

                        RecalcRequired = True

                    End If

                    ' Unlike the other step branches, this one has no Exit Sub and leaves
                    ' PendingChanges unchanged. RefreshingPanel is cleared at the end of the
                    ' method.
                    If RecalcRequired Then

                        'In case the data has been updated to a point at which a DDC assignment is appropriate when a change to pipe or jct is present then
                        'need to re-trigger the click button code for DDC (button = 0) which was presumably set permanently to false 
                        'in gotfocus event of sizing panel in recent BUG-11000 code offerings
                        PNL_SizingButtonPanel.Buttons.Item(6).Properties.Checked = False
                        PNL_SizingButtonPanel.Buttons.Item(6).Properties.Checked = True

                    End If

                End If

            Else

                'Sizing panel is not the displayed document: remember that the checked panel must be refreshed when focus is gained
                If PNL_SizingButtonPanel.Buttons.Item(1).IsChecked Or _
                    PNL_SizingButtonPanel.Buttons.Item(2).IsChecked Or _
                    PNL_SizingButtonPanel.Buttons.Item(3).IsChecked Or _
                    PNL_SizingButtonPanel.Buttons.Item(4).IsChecked Or _
                    PNL_SizingButtonPanel.Buttons.Item(6).IsChecked Or _
                    PNL_SizingButtonPanel.Buttons.Item(0).IsChecked Then

                    ' The refresh is deferred. The workspaceSizingGotFocus call below sees this
                    ' flag and re-toggles the checked step once the window is shown again.
                    PendingChanges = True

                End If

            End If

        ElseIf changeType = WorkspaceSizingChangeEnum.workspaceSizingGotFocus Then

            'Gaining focus- Only need to see if leaving focus based on 
            'deleted cost assignment or recalculated reqs or newly defined cost database
            'in either case need to refresh current panel
            If PendingChanges Then
                ' Steps are tested in the order 1, 2, 3, 4, 6, 0, and only the first checked one
                ' is re-toggled. If none is checked, the flags are still cleared.
                RefreshingPanel = True
                If PNL_SizingButtonPanel.Buttons.Item(1).IsChecked Then
                    'Synchronize so that when current button is clicked it does something-
                    'otherwise button click action wouldn't be triggered because the button
                    'is already presumed pressed and additional clicks will have no effect
                    PNL_SizingButtonPanel.Buttons.Item(1).Properties.Checked = False
                    PNL_SizingButtonPanel.Buttons.Item(1).Properties.Checked = True
                ElseIf PNL_SizingButtonPanel.Buttons.Item(2).IsChecked Then
                    PNL_SizingButtonPanel.Buttons.Item(2).Properties.Checked = False
                    PNL_SizingButtonPanel.Buttons.Item(2).Properties.Checked = True
                ElseIf PNL_SizingButtonPanel.Buttons.Item(3).IsChecked Then
                    PNL_SizingButtonPanel.Buttons.Item(3).Properties.Checked = False
                    PNL_SizingButtonPanel.Buttons.Item(3).Properties.Checked = True
                ElseIf PNL_SizingButtonPanel.Buttons.Item(4).IsChecked Then
                    PNL_SizingButtonPanel.Buttons.Item(4).Properties.Checked = False
                    PNL_SizingButtonPanel.Buttons.Item(4).Properties.Checked = True
                ElseIf PNL_SizingButtonPanel.Buttons.Item(6).IsChecked Then
                    PNL_SizingButtonPanel.Buttons.Item(6).Properties.Checked = False
                    PNL_SizingButtonPanel.Buttons.Item(6).Properties.Checked = True
                ElseIf PNL_SizingButtonPanel.Buttons.Item(0).IsChecked Then
                    PNL_SizingButtonPanel.Buttons.Item(0).Properties.Checked = False
                    PNL_SizingButtonPanel.Buttons.Item(0).Properties.Checked = True
                End If

                RefreshingPanel = False
                PendingChanges = False

                Exit Sub
            End If
        End If

        ' This is reached when focus is gained with nothing pending, when the window is not the
        ' displayed document, and after the step 6 branch.
        RefreshingPanel = False

    End Sub

    ''' <summary>
    ''' This uses the same orientation mapping as the preferences-change case: bottom calls
    ''' BTN_DockBottom_Click and top calls BTN_DockTop_Click. Any other value does nothing.
    ''' </summary>
    Friend Sub SetSNPOrientation()
        If ComponentData.SizingPrefs.SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientBottom Then
            BTN_DockBottom_Click(Nothing, Nothing)
        ElseIf ComponentData.SizingPrefs.SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientTop Then
            BTN_DockTop_Click(Nothing, Nothing)
        End If
    End Sub

'****************************************************************************************************************************************************************************************************
' Check if a button is checked. If none are checked, check the Objective button
'  called mostly by Windows_Deactivate, or if form is restored
'****************************************************************************************************************************************************************************************************
    Public Sub CheckChecked()
        ' Index 7 is never tested, so a checked button 7 alone does not stop the objective step
        ' from being checked.
        If PNL_SizingButtonPanel.Buttons.Item(0).IsChecked Then Exit Sub
        If PNL_SizingButtonPanel.Buttons.Item(1).IsChecked Then Exit Sub
        If PNL_SizingButtonPanel.Buttons.Item(2).IsChecked Then Exit Sub
        If PNL_SizingButtonPanel.Buttons.Item(3).IsChecked Then Exit Sub
        If PNL_SizingButtonPanel.Buttons.Item(4).IsChecked Then Exit Sub
        If PNL_SizingButtonPanel.Buttons.Item(5).IsChecked Then Exit Sub
        If PNL_SizingButtonPanel.Buttons.Item(6).IsChecked Then Exit Sub
        If PNL_SizingButtonPanel.Buttons.Item(8).IsChecked Then Exit Sub
        ' A hidden window is left with no checked step. The objective is checked only while the
        ' form is visible.
        If Visible Then
            PNL_SizingButtonPanel.Buttons.Item(0).Properties.Checked = True

        End If
    End Sub

'****************************************************************************************************************************************************************************************************
' Check next/previous enabled & visible button in the button panel
' returns an integer pointing to the next button checked
'****************************************************************************************************************************************************************************************************
    Public Function CheckNext(ByVal Prev As Boolean) As Integer
        Dim Level As Integer
        Dim Count As Integer
        Dim Index As Integer
        Dim x As Integer

        ' The panel must hold at least nine buttons, because indexes up to 8 are read below.
        Count = PNL_SizingButtonPanel.Buttons.Count - 1
        ' If no button is checked, Level ends equal to Buttons.Count. Moving forward then finds
        ' nothing and returns -1. Moving back searches from the last button down to 0.
        For Level = 0 To Count
            If PNL_SizingButtonPanel.Buttons.Item(Level).IsChecked Then Exit For
        Next Level

        ' At either end the current index is returned and no button is re-checked.
        If Level = 0 AndAlso Prev Then Return 0
        If Level = 8 AndAlso Not Prev Then Return 8

        Index = -1
        ' The bounds and step are evaluated once. For example, from Level 6 going forward, 7 is
        ' skipped and 8 is returned if it is enabled and visible. Otherwise the result is -1.
        For x = Level + If(Prev, -1, 1) To If(Prev, 0, 8) Step If(Prev, -1, 1)
            If Not x = 7 Then ' Option Optimization

                If PNL_SizingButtonPanel.Buttons.Item(x).Properties.Enabled And PNL_SizingButtonPanel.Buttons.Item(x).Properties.Visible Then
                    Index = x
                    Exit For
                End If
            End If
        Next x
        ' With -1 the check state is unchanged and the caller must handle the negative result.
        If Index > -1 Then PNL_SizingButtonPanel.Buttons.Item(Index).Properties.Checked = True

        Return Index
    End Function

    Private Sub SizingConfigPanelForm_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin

        ' This records the height below the splitter when a drag resize starts, so Resize can keep
        ' that lower area fixed.
        DescriptionHeight = SplitContainerControl1.Height - SplitContainerControl1.SplitterPosition

    End Sub

    Private Sub SizingConfigPanelForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' The lower area keeps its recorded height while the control is more than 1.5 times that
        ' height. Otherwise the splitter moves to two thirds of the height. Example: with 200
        ' saved, a height of 600 puts the splitter at 400, and a height of 250 puts it at 167.
        If SplitContainerControl1.Height > DescriptionHeight * 1.5 Then
            ' Resize also fires without a preceding ResizeBegin, for example on maximise or at
            ' load. The last saved value is then used, and that is 0 before any drag, which puts
            ' the splitter at the full height.
            SplitContainerControl1.SplitterPosition = SplitContainerControl1.Height - DescriptionHeight
        Else
            SplitContainerControl1.SplitterPosition = CInt(SplitContainerControl1.Height * 0.67)
        End If

        If FORMMDI IsNot Nothing Then

            ' The button colours follow the MDI background on every resize. Hover and normal get
            ' the same pair, so hovering shows no colour change.
            PNL_SizingButtonControl.GradientButtonHoverLight = FORMMDI.MDIBackColor
            PNL_SizingButtonControl.GradientButtonNormalLight = FORMMDI.MDIBackColor
            PNL_SizingButtonControl.GradientButtonHoverDark = ControlPaint.Dark(FORMMDI.MDIBackColor)
            PNL_SizingButtonControl.GradientButtonNormalDark = ControlPaint.Dark(FORMMDI.MDIBackColor)

            BackColor = FORMMDI.MDIBackColor

        End If

        ' A dependent design case needs 670 pixels instead of 600 before the scroll buttons can be
        ' hidden. Example: at a width of 650 they are hidden with no dependent design case and
        ' shown with one.
        Dim minWidth = If(OptimizationData.DependentDesignCase <> 0, 670, 600)
        If Me.Width < minWidth Then
            BTN_ButtonPanelLeft.Visible = True
            BTN_ButtonPanelRight.Visible = True
        Else
            BTN_ButtonPanelLeft.Visible = False
            BTN_ButtonPanelRight.Visible = False
        End If
    End Sub

End Class
