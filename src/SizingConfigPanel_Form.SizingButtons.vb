Partial Class SizingConfigPanel_Form

    ''' <summary>
    ''' Enables or disables the sizing step buttons after the objective (button 0), which stays
    ''' usable so the sizing level can always be changed.
    ''' </summary>
    Friend Sub EnableOrDisableAllButtons(ByVal Enable As Boolean)
        For i As Integer = 1 To PNL_SizingButtonPanel.Buttons.Count - 1
            PNL_SizingButtonPanel.Buttons.Item(i).Properties.Enabled = Enable
        Next
    End Sub

    ''' <summary>
    ''' Follows the sizing level chosen on the objective or method step: with no sizing (level 0)
    ''' only the objective applies; a cost report (level 2) uses the size/cost assignments, the cost
    ''' libraries and the summary; sizing (levels 4 and 5) uses every step.
    ''' </summary>
    Friend Sub OptLevelChanged()
        If FORMMenus.APS_ANS_SizingMode <> aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then Exit Sub

        Select Case OptimizationData.OptimizeLevel
            Case optlevelEnum.optlevelNone
                EnableOrDisableAllButtons(False)
            Case optlevelEnum.optlevelCostReportOnly
                EnableOrDisableAllButtons(True)
                PNL_SizingButtonPanel.Buttons.Item(sizingpanelButtonsEnum.sizingpanelCandidateSets).Properties.Enabled = False
                PNL_SizingButtonPanel.Buttons.Item(sizingpanelButtonsEnum.sizingpanelDesignRequirements).Properties.Enabled = False
                PNL_SizingButtonPanel.Buttons.Item(sizingpanelButtonsEnum.sizingpanelSizingMethod).Properties.Enabled = False
                PNL_SizingButtonPanel.Buttons.Item(sizingpanelButtonsEnum.sizingpanelDependentDesignCases).Properties.Enabled = False
            Case Else
                EnableOrDisableAllButtons(True)
        End Select
        ShowOrHideDDCButton()
    End Sub

    ''' <summary>
    ''' The assignments step is named for what the objective sizes: size and cost for a monetary
    ''' objective, sizing alone otherwise (as FillDescriptionText names it).
    ''' </summary>
    Friend Sub ObjectiveTypeChanged(ByVal Category As optobjCategoryEnum)
        If Category = optobjCategoryEnum.optobjCatMonetary Then
            PNL_SizingButtonPanel.Buttons(sizingpanelButtonsEnum.sizingpanelSizeCostAssignments).Properties.Caption = "Size/Cost" & vbCrLf & "Assignments"
        Else
            PNL_SizingButtonPanel.Buttons(sizingpanelButtonsEnum.sizingpanelSizeCostAssignments).Properties.Caption = "Sizing" & vbCrLf & "Assignments"
        End If
    End Sub

    ''' <summary>
    ''' The dependent design cases step and its status group are shown only while dependent design
    ''' cases are enabled on the objective step.
    ''' </summary>
    Friend Sub ShowOrHideDDCButton()
        Dim Show As Boolean = OptimizationData.DependentDesignCase <> 0
        PNL_SizingButtonPanel.Buttons.Item(sizingpanelButtonsEnum.sizingpanelDependentDesignCases).Properties.Visible = Show
        GRP_DDCs.Visible = Show
        ' The button strip is wider with the step shown, so the scroll buttons are rechecked.
        SizingConfigPanelForm_Resize(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Locks every sizing step, as after a run when LockAfterRun is set, and reloads the step shown
    ''' so its controls lock at once.
    ''' </summary>
    Friend Sub LockAllSizingControls()
        LockingAllFlag = True
        For Panel As Integer = 0 To UBound(OptimizationData.PanelLockStatus)
            SetLockStatus(Panel, True)
        Next
        BTN_Lock.Down = True
        RefreshSizingIconsStatus(undefinedItems, IsDefined)
        RefreshingPanel = True
        PNL_SizingButtonPanel.Buttons.Item(CurrentButton).Properties.Checked = False
        PNL_SizingButtonPanel.Buttons.Item(CurrentButton).Properties.Checked = True
        RefreshingPanel = False
        LockingAllFlag = False
    End Sub

End Class
