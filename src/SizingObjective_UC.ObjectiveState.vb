Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class SizingObjective_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Outside network sizing mode the objective step only says that sizing is not used and offers
    ''' to turn it on.
    ''' </summary>
    Friend Sub SetupFormForSizingModeNoSizing()
        Panel2.Visible = False
        FRM_Objective.Visible = False
        FRM_CostSettings.Visible = False
        FRM_Locking.Visible = False
        FRM_DDC.Visible = False
        PNL_SizingOff.Visible = True
        PNL_SizingOff.BringToFront()
    End Sub

    ''' <summary>
    ''' In network sizing mode the sizing level and the frames it calls for are shown again, as Load
    ''' shows them.
    ''' </summary>
    Friend Sub SetupFormForSizingModeNetwork()
        PNL_SizingOff.Visible = False
        Panel2.Visible = True
        FRM_Locking.Visible = True
        FRM_DDC.Visible = True
        FRM_Objective.Visible = Not OPT_NoSizing.Checked
        FRM_CostSettings.Visible = OPT_Obj_Monetary.Checked And Not OPT_NoSizing.Checked
        CheckToDisableDDCCheckbox()
    End Sub

    ''' <summary>
    ''' Shows the lock icon at the last mouse-down point in the cost grid, fading out over
    ''' LockDelayMax ticks of TIM_ShowLock.
    ''' </summary>
    Private Sub ShowLockNearMouse()
        LockShowDelay = LockDelayMax
        PIC_LockMouseIcon.Image = My.Resources.Sizing_16x16_Locked
        ' The icon is moved into the grid, where the stored mouse coordinates belong.
        GRD_CostTypes.Controls.Add(PIC_LockMouseIcon)
        PIC_LockMouseIcon.Location = New Point(MouseX, MouseY)
        PIC_LockMouseIcon.Visible = True
        TIM_ShowLock.Start()
    End Sub

    Private Sub TIM_ShowLock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TIM_ShowLock.Tick
        PIC_LockMouseIcon.Image = Graphics.GetTranslucentImageFromBitmap(My.Resources.Sizing_16x16_Locked, CInt(Math.Floor(LockShowDelay / LockDelayMax * 255)))
        LockShowDelay -= 1
        If LockShowDelay <= 0 Then
            TIM_ShowLock.Stop()
            PIC_LockMouseIcon.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' For a monetary objective, the cost types set to size go into the objective and those set to
    ''' cost report only into the information-only list, from the per-type levels that
    ''' GridSelectionChanged stores (the reverse of UpdateMonetaryOptLevelVariables). The other
    ''' objectives keep the single type chosen for them. Nothing is written while loading.
    ''' </summary>
    Private Sub UpdateObjectiveCostTypes()
        If LoadFlag Then Exit Sub

        With OptimizationData
            If .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                Dim Levels() As optlevelEnum = {.MaterialOptLevel, .InstallOptLevel, .EnergyOptLevel, .MaintOptLevel}
                Dim CostTypes() As optobjCostTypeEnum = {optobjCostTypeEnum.optobjCostTypeMaterial, optobjCostTypeEnum.optobjCostTypeInstallation,
                                                         optobjCostTypeEnum.optobjCostTypeOperation, optobjCostTypeEnum.optobjCostTypeMaintenance}
                .NumObjectiveCostTypes = 0
                .InfoOnlyCostTypes.Clear()
                For i As Integer = 0 To 3
                    If Levels(i) = optlevelEnum.optlevelDiscrete Then
                        .NumObjectiveCostTypes += 1
                        .ObjectiveCostType(.NumObjectiveCostTypes) = CostTypes(i)
                    ElseIf Levels(i) = optlevelEnum.optlevelCostReportOnly Then
                        .InfoOnlyCostTypes.Add(CostTypes(i))
                    End If
                Next
            End If
            FORMSizingPanel.ObjectiveTypeChanged(.ObjectiveCategory)
        End With
    End Sub

    ''' <summary>
    ''' Remembers the column checked in each cost row, so a later change of sizing level can put the
    ''' user's choices back. The selections forced while the level changes are not remembered.
    ''' </summary>
    Private Sub SaveObjectiveGridState()
        If SizingLevelChanging Then Exit Sub
        previousGridConfig.Clear()
        For Each Row As costSelectionMtxCostCatEnum In {costSelectionMtxCostCatEnum.Material, costSelectionMtxCostCatEnum.Installation, costSelectionMtxCostCatEnum.Energy, costSelectionMtxCostCatEnum.Maintenance}
            For Col As Integer = costGridColEnum.Sized To costGridColEnum.NotIncluded
                If GetGridRadioButtonState(GRD_CostTypes, Row, Col) = CellCheckedSettings.Checked Then
                    previousGridConfig(Row) = Col
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Checks again the column remembered for each cost row. A row remembered as sized goes to cost
    ''' report only where the sized column has no checkbox in the current level.
    ''' </summary>
    Private Sub RestorePreviousGridState()
        For Each Item As KeyValuePair(Of costSelectionMtxCostCatEnum, costGridColEnum) In previousGridConfig
            Dim Col As Integer = Item.Value
            If GetGridRadioButtonState(GRD_CostTypes, Item.Key, Col) = CellCheckedSettings.NoCheckbox Then Col = costGridColEnum.ReportOnly
            If GetGridRadioButtonState(GRD_CostTypes, Item.Key, Col) = CellCheckedSettings.NoCheckbox Then Continue For
            For c As Integer = costGridColEnum.Sized To costGridColEnum.NotIncluded
                If c = Col Then
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, Item.Key, c)
                ElseIf GetGridRadioButtonState(GRD_CostTypes, Item.Key, c) = CellCheckedSettings.Checked Then
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, Item.Key, c)
                End If
            Next
        Next
        GRD_CostTypes.Refresh()
    End Sub

    ''' <summary>
    ''' A life cycle cost objective has a variant with an initial cost limit; the limit's checkbox
    ''' picks which one applies.
    ''' </summary>
    Private Sub UpdateInitialCostLimit()
        With OptimizationData
            If .CostSettingType = costsettingtypeEnum.costsettingtypeRecurringCost Or
               .CostSettingType = costsettingtypeEnum.costsettingtypeRecurringCostWithLimit Then
                .CostSettingType = If(FRM_InitialCostLimit.AFTChecked, costsettingtypeEnum.costsettingtypeRecurringCostWithLimit, costsettingtypeEnum.costsettingtypeRecurringCost)
            End If
        End With
        FORMSizingPanel.SetModelSaveFlag()
        SetOptControlStatus()
    End Sub

    ''' <summary>
    ''' Dependent design cases apply only when sizing, so their checkbox is usable only then and
    ''' while the panel is unlocked.
    ''' </summary>
    Private Sub CheckToDisableDDCCheckbox()
        CHK_EnableDDC.Enabled = OPT_Size.Checked And Not OptimizationData.PanelLockStatus(0)
    End Sub

End Class
