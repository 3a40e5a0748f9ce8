Imports DevExpress.XtraEditors

Partial Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

    Private WithEvents BTN_Undo As Button
    Private WithEvents ToolTip1 As ToolTip
    Private WithEvents BTN_Redo As Button
    Public WithEvents LBL_NumDesignVariables As Label

    Private Sub SetOptButtonIconImages()

        ' The order of these images must match the image indexes 0 to 3 passed to TabPages.Add in
        ' Load.
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PipeParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PumpParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_ControlValveParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_GeneralJunctionParameters)

    End Sub

    Private Sub SizingCostAssignmentsUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Make the data grid NOT visible during set up - this seems to stop error msgs when setting combo list values
        GRD_SizeCostAssignments.Visible = False
        Panel1.BackColor = SystemColors.Control

        Dim AvailableWidth As Integer = 10
        Dim HiddenTabs As Integer = 0

        'change value of LoadFlag
        LoadFlag = True

        'Initialize the combolists (based on locations in SystemData.mdb)
        CommonControls.InitListControls(Me)

        'Set fonts
        CommonControls.SetFonts(Me)

        'Set optimization panel lock control
        If OptimizationData.PanelLockStatus(1) = True Then
            CHK_Lock.Checked = True
            CHK_Lock.Image = My.Resources.Sizing_16x16_Locked
        Else
            CHK_Lock.Image = My.Resources.Sizing_16x16_Unlocked
        End If
        'To update alternative name in navbar and title bar
        FORMSizingPanel.SetNavBarLockText(OptimizationData.PanelLockStatus(1))

        PIC_LockMouseIcon.Image = My.Resources.Sizing_16x16_Locked

        'Child must "claim" all PictureBox objects that need to render through parent container's BackColor.
        GRD_SizeCostAssignments.Controls.Add(PIC_LockMouseIcon)

        'set heading label based on obj cat
        If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
            LBL_SizeCostAssignment.Text = "Sizing Assignments"
        Else
            LBL_SizeCostAssignment.Text = "Size/Cost Assignments"
        End If

        'figure out which of the tabs should be visible
        With TBS_SizeCostAssignmentsType
            ' The tab strip is rebuilt on each load with only the tabs whose object types exist in
            ' the model.
            .TabPages.Clear()
            .Appearance = TabAppearance.Buttons

            SetOptButtonIconImages()

            .ImageList = OptimizationButtonIcons

            If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                'no cost assignments (no costing objects to make), so init to pipes
                FORMSizingPanel.mostRecentCostAssignObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPipes
            End If

            If ApplicableObjectsExist(sizecostTypeEnum.sizecostPipes) Then
                ' The tab strip width is summed from a 10 pixel base plus a fixed button width per
                ' shown tab. For example, Pipes and Comp./Fans give 10 + 61 + 98 = 169.
                AvailableWidth = AvailableWidth + 61
                .TabPages.Add("TAB_Pipes", "Pipes", 0)
                .TabPages("TAB_Pipes").ToolTipText = "Pipe Sizing Parameters"
            Else
                ' Only count this hidden tab when the remembered tab comes after it, because only
                ' then does its absence shift the remembered tab's position.
                If CInt(FORMSizingPanel.mostRecentCostAssignObjectType) > 0 Then
                    'tab won't be visible, so subtract 1 from 1st visible tab index
                    HiddenTabs = HiddenTabs + 1
                End If
            End If

            ' Only the Pipes tab is offered for the engineering category.
            If Not OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                If ApplicableObjectsExist(sizecostTypeEnum.sizecostPumps) Then
                    AvailableWidth = AvailableWidth + 98
                    .TabPages.Add("TAB_Pumps", "Comp./Fans", 1)
                    .TabPages("TAB_Pumps").ToolTipText = "Compressor/Fan Sizing Parameters"
                Else
                    If CInt(FORMSizingPanel.mostRecentCostAssignObjectType) > 1 Then
                        'tab won't be visible, so subtract 1 from 1st visible tab index
                        HiddenTabs = HiddenTabs + 1
                    End If
                End If
            End If

            If Not OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                If ApplicableObjectsExist(sizecostTypeEnum.sizecostCVs) Then
                    AvailableWidth = AvailableWidth + 106
                    .TabPages.Add("TAB_ControlValves", "Control Valves", 2)
                    .TabPages("TAB_ControlValves").ToolTipText = "Control Valve Sizing Parameters"
                Else
                    If CInt(FORMSizingPanel.mostRecentCostAssignObjectType) > 2 Then
                        'tab won't be visible, so subtract 1 from 1st visible tab index
                        HiddenTabs = HiddenTabs + 1
                    End If
                End If
            End If

            If Not OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                If ApplicableObjectsExist(sizecostTypeEnum.sizecostJcts) Then
                    AvailableWidth = AvailableWidth + 122
                    .TabPages.Add("TAB_GeneralJunctions", "General Junctions", 3)
                    .TabPages("TAB_GeneralJunctions").ToolTipText = "Junction Sizing Parameters"
                End If
            End If

            .Width = AvailableWidth

            ' The lock, undo and redo controls are lined up after the tab strip, so this has to
            ' follow the width calculation.
            CHK_Lock.Left = .Right
            BTN_Undo.Left = CHK_Lock.Right + 5
            BTN_Redo.Left = BTN_Undo.Right + 5

            'Call undo method to change undo button to gray image if no undo events exist
            'Note - Do this before calling .SelectedIndexChanged so both undo & redo buttons will be set right
            FORMSizingPanel.CheckForEnableUndo()

            ' Tabs are added in enum order, so the remembered type index is reduced by the number
            ' of hidden tabs that come before it. For example, with Control Valves remembered (2),
            ' Pipes shown and Comp./Fans hidden, HiddenTabs is 1 and index 1 is the Control Valves
            ' tab.
            .SelectedIndex = CInt(FORMSizingPanel.mostRecentCostAssignObjectType) - HiddenTabs
            ' When the first added tab is already selected, setting SelectedIndex to 0 does not
            ' raise SelectedIndexChanged, so the handler is called directly to build the grid.
            If .SelectedIndex = 0 Then
                TBS_SizeCostAssignmentsType_SelectedIndexChanged(TBS_SizeCostAssignmentsType, Nothing)
            End If

            ' With no tabs the panel shows only the message, and the button setup and design
            ' variable updates below are skipped.
            If .TabCount = 0 Then
                'no tabs to deal with, so set up the filter selection list with a message
                LBL_SizeCostAssignment.Text = "To start configuring sizing and cost assignments, add an object to the workspace."
                FRM_CostAssignmentButtons.Visible = False
                GRD_SizeCostAssignments.Visible = False
                Panel4.Visible = False
                Panel1.BackColor = System.Drawing.SystemColors.Control
                Exit Sub
            End If
        End With

        BTN_RenameGroup.ImageOptions.ImageToTextAlignment = ImageAlignToText.TopCenter
        BTN_DeleteGroup.ImageOptions.ImageToTextAlignment = ImageAlignToText.TopCenter
        BTN_DeleteGroup.ImageOptions.Image = My.Resources.ti_tb_P_Delete
        BTN_MoveSelected.ImageOptions.ImageToTextAlignment = ImageAlignToText.TopCenter

        CMB_CostGroupEditor.Visible = False
        BTN_EditGrouping.Visible = False
        PIC_EditGrouping.Visible = False
        BTN_SizeAndCostOptions.Visible = False
        PIC_SizeAndCostOptions.Visible = False
        ' This resets the remembered grid row for the newly loaded panel.
        PreviouslySelectedRow = 0

        LeftMouseIsDown = False
        TT_DisableInfo.Active = False

        'make sure the design varialbles update properly (# labels are correct)
        UpdateDisplayedNumDesignVariables()
        'Update Design Variable lock status
        LockStatusChanged()
        'there are changes that do NOT trigger the "has changed" code, 
        'so there is nothing being recorded in the changes collection - and hence NO UNDO
        'can happen when the minimum should be to record one undo for the changes
        'here. So here is the FIX:
        LoadFlag = False
    End Sub

    Private Function ApplicableObjectsExist(jctType As sizecostTypeEnum) As Boolean

        Select Case jctType
            Case sizecostTypeEnum.sizecostPipes
                If PipeObj Is Nothing Then Return False
                ' The Pipes tab is shown only when MaxPipeIndex is above zero, even if PipeObj is
                ' allocated.
                If MaxPipeIndex > 0 Then Return True

            Case sizecostTypeEnum.sizecostPumps
                If JctObj Is Nothing Then Return False
                For Each jct As JunctionCommon In JctObj
                    If jct IsNot Nothing Then
                        ' Type 17 junctions belong to the Comp./Fans tab and type 9 junctions to
                        ' the Control Valves tab. The General Junctions case excludes both, so
                        ' each junction shows on exactly one tab.
                        If jct.JctType = JunctionTypeEnum.PUMP Then Return True
                    End If
                Next

            Case sizecostTypeEnum.sizecostCVs
                If JctObj Is Nothing Then Return False
                For Each jct As JunctionCommon In JctObj
                    If jct IsNot Nothing Then
                        If jct.JctType = JunctionTypeEnum.CONTROL_VALVE Then Return True
                    End If
                Next

            Case sizecostTypeEnum.sizecostJcts
                If JctObj Is Nothing Then Return False
                If JctObj.Length > 1 Then
                    ' The scan starts at index 1 and skips null entries, so empty slots never make
                    ' the tab appear.
                    For i As Integer = 1 To JctObj.Length - 1
                        If JctObj(i) IsNot Nothing Then
                            If Not JctObj(i).JctType = JunctionTypeEnum.PUMP And Not JctObj(i).JctType = JunctionTypeEnum.CONTROL_VALVE Then Return True
                        End If
                    Next
                End If

            Case Else
                Return False
        End Select

        ' This is reached when a type has no match, including a PipeObj with MaxPipeIndex of zero.
        Return False

    End Function

    Private Sub TBS_SizeCostAssignmentsType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TBS_SizeCostAssignmentsType.SelectedIndexChanged

        ' Sort state is reset on every tab change so that a sort column from one object type is
        ' not applied to another type's grid.
        sortType = sortTypeEnum.sortTypeNumber
        previousSortType = sortTypeEnum.sortTypeNumber
        SortColumn = -1
        previousSortColumn = -1
        sortedGroup = ""
        SortAscending = True
        With TBS_SizeCostAssignmentsType

            If .TabPages.Count > 0 Then
                'set up the grid for the tab selected
                Select Case .SelectedTab.Name
                    Case TAB_Pipes.Name

                        ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes
                        ' Storing the type here lets the next load reselect the same tab.
                        FORMSizingPanel.mostRecentCostAssignObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPipes

                        SetupSizeCostGrid(ActiveSizeCostObjType)

                        BTN_Select_Special.Enabled = True

                    Case TAB_Pumps.Name

                        ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps

                        FORMSizingPanel.mostRecentCostAssignObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPumps

                        SetupSizeCostGrid(ActiveSizeCostObjType)

                        BTN_Select_Special.Enabled = True
                    Case TAB_ControlValves.Name

                        ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs

                        FORMSizingPanel.mostRecentCostAssignObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelCVs

                        SetupSizeCostGrid(ActiveSizeCostObjType)

                        BTN_Select_Special.Enabled = True

                    Case TAB_GeneralJunctions.Name

                        'set up the grid
                        ActiveSizeCostObjType = sizecostTypeEnum.sizecostJcts

                        FORMSizingPanel.mostRecentCostAssignObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelJcts

                        SetupSizeCostGrid(ActiveSizeCostObjType)

                        BTN_Select_Special.Enabled = True

                End Select
            End If

        End With


        'Put Add/Remove buttons in correct place based on grid Top
        ShowHidePlaceButtons()

        'UPDATE THE # DESIGN VARIABLES LABELED FOR EACH OBJECT
        UpdateDisplayedNumDesignVariables()

        ' This redraws after the grid and buttons have been rearranged for the new tab.
        Refresh()


    End Sub


End Class
