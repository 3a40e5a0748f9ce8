' Drives the sizing objective panel: a grid of radio buttons sets, for each of four cost
' categories, whether it is sized, only reported or left out, alongside the cost profile list, the
' three sizing level buttons, the objective buttons and the cost inputs. Grid clicks and profile
' picks both end in GridSelectionChanged, which reads the grid into a four by three matrix,
' matches it to a profile, enables the energy, system life and initial cost limit frames, and
' writes each category's level into OptimizationData. The sizing level handlers first set
' OptimizationData.OptimizeLevel, and RefreshGridColumnsEnabled then removes or restores the
' buttons that level allows before the grid is read again. LoadFlag stays raised for the whole of
' Load so the handlers that filling controls raises store nothing, and StatusUpdateQueued holds
' back SetOptControlStatus until a handler's last step. LockStatusChanged locks or unlocks the
' panel when PanelLockStatus(0) differs from the state it last applied.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Web
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class SizingObjective_UC
    Inherits System.Windows.Forms.UserControl

''' <summary>
''' Acts as a radio group per row: the clicked cell is checked and every other checked cell in its
''' row is cleared. The cell comes from mouseRow and mouseCol, which MouseEnterCell keeps current,
''' since Click carries no cell. Example: clicking row 5, column 2 checks (5,2) and clears (5,1) or
''' (5,3), so energy becomes cost report only.
''' </summary>
Private Sub GRD_CostTypes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_CostTypes.Click
        ' While the panel is locked no cell changes; the lock indicator is shown near the pointer
        ' instead.
        If OptimizationData.PanelLockStatus(0) Then
            ShowLockNearMouse()
            Exit Sub
        End If
        ' Raised so the GridSelectionChanged below skips its own SetOptControlStatus; the status
        ' is refreshed once at the end of this handler instead.
        StatusUpdateQueued = True
        Dim GRD As RENVEVIAGrid
        GRD = GRD_CostTypes
        ' Columns the current sizing level has disabled ignore clicks: with no sizing only column
        ' 3 (not included) reacts, with a cost report columns 2 and 3.
        If OPT_NoSizing.Checked Then
            If mouseCol < 3 Then Exit Sub
        ElseIf OPT_CostReport.Checked Then
            If mouseCol < 2 Then Exit Sub
        End If

        ' Row 0 holds the column headings and column 0 the row labels, so neither is a button.
        If mouseCol >= 1 And mouseCol <= 3 And mouseRow > 0 Then
            SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, mouseRow, mouseCol)
            For i As Integer = 1 To GRD.Cols - 1
                If i <> mouseCol Then
                    If GetGridRadioButtonState(GRD_CostTypes, mouseRow, i) = CellCheckedSettings.Checked Then
                        SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, mouseRow, i)
                    End If
                End If
            Next i
        End If
        GRD = Nothing
        GRD_CostTypes.Refresh()

        ' The grid now holds the new choice; GridSelectionChanged turns it into cost levels, the
        ' matching profile and the enabled frames.
        GridSelectionChanged()
        If Not LoadFlag Then SetOptControlStatus()
        StatusUpdateQueued = False

End Sub

    ''' <summary>
    ''' Turns the grid into settings. Rows 2, 3, 5 and 6 are copied into GridSettings rows 0 to 3
    ''' (material, installation, energy, maintenance), and columns 1 to 3 into 0 to 2 (sized, cost
    ''' report only, not included). Passing False leaves the model save flag alone, for callers that
    ''' only reapply the grid rather than change it.
    ''' </summary>
    Private Sub GridSelectionChanged(Optional ByVal UpdateModelSaveFlag As Boolean = True)
        Dim GridSettings(3, 2) As C1.Win.C1FlexGrid.Classic.CellCheckedSettings
        Dim CheckedVal As C1.Win.C1FlexGrid.Classic.CellCheckedSettings
        Dim MinInitialCostSetFlag As Boolean
        Dim RecurringCostSetFlag As Boolean
        Dim SystemLifeSetFlag As Boolean

        GridChangingFlag = True
        ' Never during load, so showing stored settings does not mark the model as changed.
        If UpdateModelSaveFlag And Not LoadFlag Then FORMSizingPanel.SetModelSaveFlag()

        CheckedVal = CellCheckedSettings.Checked

         Dim GRD As RENVEVIAGrid
        Dim j As Integer
        GRD = GRD_CostTypes
        ' j counts the rows skipped at or above the current one: heading row 1 at first, then also
        ' heading row 4. Example: r = 5 gives 5 - 1 - 2 = 2, the energy row of GridSettings.
        j = 1
        For r As Integer = 2 To GRD.Rows - 1
            If r = 4 Then j += 1 : Continue For
            For c As Integer = 1 To GRD.Cols - 1
                GridSettings(r - 1 - j, c - 1) = GetGridRadioButtonState(GRD_CostTypes, r, c)
            Next c
        Next r
        GRD = Nothing

        ' Each preset profile fixes all four rows. The initial cost profile has material and
        ' installation sized, energy and maintenance not included.
        If GridSettings(0, 0) = CheckedVal And GridSettings(1, 0) = CheckedVal And _
           GridSettings(2, 2) = CheckedVal And GridSettings(3, 2) = CheckedVal Then
            ' listBoxSelectFlag is raised when the profile list itself started this call, so its
            ' selection is not written back to it.
            If Not listBoxSelectFlag Then LSB_CostProfiles.SelectedIndex = 0
            OptimizationData.CostSettingType = costsettingtypeEnum.costsettingtypeInitialCost
        ElseIf GridSettings(0, 0) = CheckedVal And GridSettings(1, 0) = CheckedVal And _
               GridSettings(2, 1) = CheckedVal And GridSettings(3, 2) = CheckedVal Then
            ' Material and installation sized, energy cost report only, maintenance not included.
            If Not listBoxSelectFlag Then LSB_CostProfiles.SelectedIndex = 1
            OptimizationData.CostSettingType = costsettingtypeEnum.costsettingtypeInitialCostShowEnergy
        ElseIf GridSettings(0, 0) = CheckedVal And GridSettings(1, 0) = CheckedVal And _
               GridSettings(2, 0) = CheckedVal And GridSettings(3, 2) = CheckedVal Then
            ' Energy sized along with material and installation is the life cycle profile, split
            ' by whether an initial cost limit is ticked.
            If Not listBoxSelectFlag Then LSB_CostProfiles.SelectedIndex = 2
            If FRM_InitialCostLimit.AFTChecked Then
                OptimizationData.CostSettingType = costsettingtypeEnum.costsettingtypeRecurringCostWithLimit
            Else
                OptimizationData.CostSettingType = costsettingtypeEnum.costsettingtypeRecurringCost
            End If
        Else
            ' Any other combination is Custom; CostSettingType keeps its last value.
            If Not listBoxSelectFlag Then LSB_CostProfiles.SelectedIndex = 3
        End If

        MinInitialCostSetFlag = False
        RecurringCostSetFlag = False
        SystemLifeSetFlag = False

        ' The energy cost inputs matter only when energy is sized or reported.
        If GridSettings(2, 0) = CheckedVal Or GridSettings(2, 1) = CheckedVal Then
            RecurringCostSetFlag = True
            FRM_EnergyCost.Enabled = True
            If OPT_EnergyCostSource_CostDatabases.Checked Then
                ' During load only the enabled states are set; otherwise the source's handler runs
                ' again with no sender to reapply its explanation text, enabled inputs, stored
                ' source and highlighting.
                If LoadFlag Then
                    LBL_EnergyCost.Enabled = False
                    TXT_EnergyCost.Enabled = False
                    CMB_EnergyMonetaryUnit.Enabled = False
                    LBL_EnergyPer.Enabled = False
                    CMB_EnergyCostPerUnits.Enabled = False
                Else
                    OPT_EnergyCostSource_CostDatabases_CheckedChanged(Nothing, Nothing)
                End If
            ElseIf OPT_EnergyCostSource_ThisInformation.Checked Then
                If LoadFlag Then
                    LBL_EnergyCost.Enabled = True
                    TXT_EnergyCost.Enabled = True
                    CMB_EnergyMonetaryUnit.Enabled = True
                    LBL_EnergyPer.Enabled = True
                    CMB_EnergyCostPerUnits.Enabled = True
                Else
                    OPT_EnergyCostSource_ThisInformation_CheckedChanged(Nothing, Nothing)
                End If
            Else
                ' With neither source chosen the fixed cost is picked, which raises that button's
                ' own CheckedChanged handler.
                OPT_EnergyCostSource_ThisInformation.Checked = True
            End If
        Else
            FRM_EnergyCost.Enabled = False
        End If

        ' System life applies when a recurring cost, energy or maintenance, is sized or reported;
        ' the initial cost limit frame is enabled only while sizing.
        If GridSettings(2, 0) = CheckedVal Or GridSettings(2, 1) = CheckedVal Or _
           GridSettings(3, 0) = CheckedVal Or GridSettings(3, 1) = CheckedVal Then
            SystemLifeSetFlag = True
            MinInitialCostSetFlag = OPT_Size.Checked
            FRM_InitialCostLimit.Enabled = MinInitialCostSetFlag
            FRM_SystemLife.Enabled = True
        Else
            FRM_SystemLife.Enabled = False
            FRM_InitialCostLimit.Enabled = False
            FRM_InitialCostLimit.AFTChecked = False
        End If

        ' Each row's checked column sets that category's level; a row with no checked cell leaves
        ' its level unchanged.
        If GridSettings(0, 0) = CheckedVal Then
            OptimizationData.MaterialOptLevel = optlevelEnum.optlevelDiscrete
        ElseIf GridSettings(0, 1) = CheckedVal Then
            OptimizationData.MaterialOptLevel = optlevelEnum.optlevelCostReportOnly
        ElseIf GridSettings(0, 2) = CheckedVal Then
            OptimizationData.MaterialOptLevel = optlevelEnum.optlevelNone
        End If

        If GridSettings(1, 0) = CheckedVal Then
            OptimizationData.InstallOptLevel = optlevelEnum.optlevelDiscrete
        ElseIf GridSettings(1, 1) = CheckedVal Then
            OptimizationData.InstallOptLevel = optlevelEnum.optlevelCostReportOnly
        ElseIf GridSettings(1, 2) = CheckedVal Then
            OptimizationData.InstallOptLevel = optlevelEnum.optlevelNone
        End If

        If GridSettings(2, 0) = CheckedVal Then
            OptimizationData.EnergyOptLevel = optlevelEnum.optlevelDiscrete
        ElseIf GridSettings(2, 1) = CheckedVal Then
            OptimizationData.EnergyOptLevel = optlevelEnum.optlevelCostReportOnly
        ElseIf GridSettings(2, 2) = CheckedVal Then
            OptimizationData.EnergyOptLevel = optlevelEnum.optlevelNone
        End If

        If GridSettings(3, 0) = CheckedVal Then
            OptimizationData.MaintOptLevel = optlevelEnum.optlevelDiscrete
        ElseIf GridSettings(3, 1) = CheckedVal Then
            OptimizationData.MaintOptLevel = optlevelEnum.optlevelCostReportOnly
        ElseIf GridSettings(3, 2) = CheckedVal Then
            OptimizationData.MaintOptLevel = optlevelEnum.optlevelNone
        End If

        ' Runs after all four levels are stored, so UpdateObjectiveCostTypes sees the whole new
        ' choice.
        UpdateObjectiveCostTypes()
        ' Skipped when a caller has queued the status update to run it once itself.
        If Not LoadFlag And Not StatusUpdateQueued Then SetOptControlStatus()

        ' Recolors the required inputs for the frames just enabled or disabled.
        ToggleHighlightTwice()

        SaveObjectiveGridState()

        GridChangingFlag = False

    End Sub

Private Sub GRD_CostTypes_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_CostTypes.MouseDown
    MouseX = eventArgs.X + 7
    MouseY = eventArgs.Y - 7
End Sub

    ''' <summary>
    ''' Click gives no cell, so the cell under the pointer is remembered here for
    ''' GRD_CostTypes_Click. The tooltip is switched on only over a column the current sizing level
    ''' disables.
    ''' </summary>
    Private Sub GRD_CostTypes_MouseEnterCell(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CostTypes.MouseEnterCell
     Dim Col As Integer = eventArgs.Col
Dim Row As Integer = eventArgs.Row

        mouseCol = Col
        mouseRow = Row

        ' With a cost report only the sized column is off; its tooltip text was set when the cost
        ' report level was chosen.
        If OPT_CostReport.Checked Then
            If Col = 1 Then
                TT_DisableInfo.Active = True
            Else
                TT_DisableInfo.Active = False
            End If

        ElseIf OPT_NoSizing.Checked Then
            ' With no sizing both the sized and the cost report columns are off, each with its own
            ' hint.
            If Col = 1 Then
                TT_DisableInfo.SetToolTip(GRD_CostTypes, "This cost option is currently unavailable. Select 'Perform Sizing' to enable.")
                TT_DisableInfo.Active = True
            ElseIf Col = 2 Then
                TT_DisableInfo.SetToolTip(GRD_CostTypes, "This cost option is currently unavailable. Select 'Calculate Cost, Do Not Size' or 'Perform Sizing' to enable.")
                TT_DisableInfo.Active = True
            Else
                TT_DisableInfo.Active = False
            End If

        Else
            TT_DisableInfo.Active = False

        End If

    End Sub

''' <summary>
''' Applies a preset profile to the grid, then lets GridSelectionChanged store it. Example: index 1
''' checks (2,1), (3,1), (5,2) and (6,3): material and installation sized, energy reported only,
''' maintenance not included.
''' </summary>
Private Sub LSB_CostProfiles_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LSB_CostProfiles.SelectedIndexChanged

  ' Load fills and sets the list itself; nothing is applied until it ends.
  If LoadFlag Then Exit Sub

    With GRD_CostTypes

        ' Custom keeps the grid as it is; every preset first clears all buttons so only its four
        ' cells end up checked.
        If LSB_CostProfiles.SelectedIndex <> 3 Then
            For r As Integer = 1 To .Rows - 1
                For c As Integer = 1 To .Cols - 1
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, r, c)
                Next
            Next
        End If

        Select Case LSB_CostProfiles.SelectedIndex
            Case 0 'Initial Cost with Discrete Material and Installation Cost Options
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 2, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 3, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 5, 3)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 6, 3)
            Case 1
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 2, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 3, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 5, 2)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 6, 3)
            Case 2
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 2, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 3, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 5, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, 6, 3)
            Case 3
                'Don't do anything
        End Select
        .Refresh()
    End With

    ' Tells GridSelectionChanged not to set the list's selection back while it is the list that
    ' changed.
    listBoxSelectFlag = True
    GridSelectionChanged()
    listBoxSelectFlag = False

End Sub

''' <summary>
''' Sets the no sizing level: every cost row is forced to not included, the profile list is disabled
''' and the objective and cost frames are hidden.
''' </summary>
Private Sub OPT_NoSizing_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_NoSizing.CheckedChanged

    ' CheckedChanged also fires for the button being unchecked; only the newly checked button
    ' acts.
    If Not (OPT_NoSizing.Checked) Then Exit Sub
    If LoadFlag Then Exit Sub
    ' StatusUpdateQueued keeps the GridSelectionChanged run inside RefreshGridColumnsEnabled from
    ' refreshing the status early; it is refreshed once below.
    StatusUpdateQueued = True
    SizingLevelChanging = True

    TT_DisableInfo.SetToolTip(GRD_CostTypes, "This cost option is currently unavailable. Select 'Calculate Cost, Do Not Size' or 'Perform Sizing' to enable.")
    OptimizationData.OptimizeLevel = OptimizeLevelEnum.OLCostOnly
    ' Hatches the sized and cost report columns and checks not included in every cost row, then
    ' reads the grid back.
    RefreshGridColumnsEnabled()
    FORMSizingPanel.OptLevelChanged()

    LSB_CostProfiles.Enabled = False

    SetSizingLevelButtonColors()

    previousSizingLevel = optlevelEnum.optlevelNone
    UpdateObjectiveCostTypes()

    If Not LoadFlag Then SetOptControlStatus()
    StatusUpdateQueued = False

    FRM_Objective.Visible = False
    FRM_CostSettings.Visible = False

    SizingLevelChanging = False

End Sub

''' <summary>
''' Sets the cost report level: sized cells become cost report only, the profile list is disabled
''' and the objective frame is shown.
''' </summary>
Private Sub OPT_CostReport_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_CostReport.CheckedChanged

    If Not (OPT_CostReport.Checked) Then Exit Sub
    If LoadFlag Then Exit Sub
    StatusUpdateQueued = True
    SizingLevelChanging = True

    ' Hint shown by MouseEnterCell over the disabled sized column.
    TT_DisableInfo.SetToolTip(GRD_CostTypes, "This cost option is currently unavailable. Select 'Perform Sizing' to enable.")
    OptimizationData.OptimizeLevel = OptimizeLevelEnum.OLReportOnly
    RefreshGridColumnsEnabled()
    FORMSizingPanel.OptLevelChanged()

    SetSizingLevelButtonColors()
    LSB_CostProfiles.Enabled = False

    RestorePreviousGridState()
    previousSizingLevel = optlevelEnum.optlevelCostReportOnly

    ' Stores the restored grid without marking the model changed; the profile list selection may
    ' change to match it.
    GridSelectionChanged(False)
    UpdateObjectiveCostTypes()
    If Not LoadFlag Then SetOptControlStatus()
    StatusUpdateQueued = False

    FRM_Objective.Visible = True
    ' The cost inputs show only for a monetary objective.
    If OPT_Obj_Monetary.Checked Then FRM_CostSettings.Visible = True

    SizingLevelChanging = False

End Sub

''' <summary>
''' Sets the sizing level, discrete or continuous as OptimizationData already says, reenables the
''' profile list and syncs each optimized pipe's cost databases with its candidate set.
''' </summary>
Private Sub OPT_Size_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Size.CheckedChanged
    'This can come from several sources, so we always need to check its value rather than passing by ref
    If Not (OPT_Size.Checked) Then Exit Sub
    If LoadFlag Then Exit Sub
    StatusUpdateQueued = True
    SizingLevelChanging = True
    If OptimizationData.OptLevelIsDiscrete Then
        OptimizationData.OptimizeLevel = OptimizeLevelEnum.OLDiscrete
    Else
        OptimizationData.OptimizeLevel = OptimizeLevelEnum.OLContinious
    End If

    SetSizingLevelButtonColors()

    RefreshGridColumnsEnabled()

    FORMSizingPanel.OptLevelChanged()

    LSB_CostProfiles.Enabled = True

    RestorePreviousGridState()

    If OptimizationData.OptLevelIsDiscrete Then
        previousSizingLevel = optlevelEnum.optlevelDiscrete
    Else
        previousSizingLevel = optlevelEnum.optlevelContinous
    End If

    ' Stores the restored grid without marking the model changed.
    GridSelectionChanged(False)
    UpdateObjectiveCostTypes()

    ' Pipes are indexed from 1 to MaxPipeIndex; only those with OptimizeFlag above zero are
    ' synced, each by the number of its size range.
    For PipeID As Integer = 1 To MaxPipeIndex
        If PipeObj(PipeID).OptimizeFlag > 0 Then
            SyncSinglePipeCostDatabasesWithCandSetDBs(PipeID, GetPipeSizeRangeNumber(PipeObj(PipeID).PipeSizeRangeName))
        End If
    Next

    If Not LoadFlag Then SetOptControlStatus()
    StatusUpdateQueued = False

    FRM_Objective.Visible = True
    If OPT_Obj_Monetary.Checked Then FRM_CostSettings.Visible = True

    SizingLevelChanging = False

End Sub

    ''' <summary>
    ''' All three buttons are reset first so only the checked one is light yellow; with none checked
    ''' all keep the face color.
    ''' </summary>
    Private Sub SetSizingLevelButtonColors()
        OPT_Size.BackColor = System.Drawing.SystemColors.ButtonFace
        OPT_CostReport.BackColor = System.Drawing.SystemColors.ButtonFace
        OPT_NoSizing.BackColor = System.Drawing.SystemColors.ButtonFace

        If OPT_Size.Checked Then
            OPT_Size.BackColor = Color.LightYellow
        ElseIf OPT_CostReport.Checked Then
            OPT_CostReport.BackColor = Color.LightYellow
        ElseIf OPT_NoSizing.Checked Then
            OPT_NoSizing.BackColor = Color.LightYellow
        End If
    End Sub

    ''' <summary>
    ''' Makes the grid match the sizing level. Only rows 2, 3, 5 and 6 are touched: the loops start
    ''' at 2 and skip 4, so the heading rows stay as they are. Columns a level disallows lose their
    ''' button and are hatched; allowed ones get their button back unchecked.
    ''' </summary>
    Private Sub RefreshGridColumnsEnabled()

        ' No sizing: not included is checked in every row and the other two columns are emptied
        ' and hatched.
        If OPT_NoSizing.Checked Then
            For i As Integer = 2 To GRD_CostTypes.Rows - 1
                If i = 4 Then Continue For
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, i, 3)
                For j As Integer = 1 To GRD_CostTypes.Cols - 1
                    If j = 3 Then Continue For 'Ignore the active column
                    If GetGridRadioButtonState(GRD_CostTypes, i, j) = CellCheckedSettings.Checked Then
                        SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, i, j)
                    End If
                Next
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.NoCheckbox, i, 1)
                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.NoCheckbox, i, 2)
                SetGridHatchStyle(GRD_CostTypes, Drawing2D.HatchStyle.LightDownwardDiagonal, i, 1)
                SetGridHatchStyle(GRD_CostTypes, Drawing2D.HatchStyle.LightDownwardDiagonal, i, 2)
                SetGridHatchForeColor(GRD_CostTypes, Color.Black, i, 1)
                SetGridHatchForeColor(GRD_CostTypes, Color.Black, i, 2)
            Next i
        ElseIf OPT_CostReport.Checked Then
            For i As Integer = 2 To GRD_CostTypes.Rows - 1
                If i = 4 Then Continue For
                ' Cost report: the report column gets its button back if a no sizing pass removed
                ' it.
                If GetGridRadioButtonState(GRD_CostTypes, i, 2) = CellCheckedSettings.NoCheckbox Then
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, i, 2)
                End If

                ClearGridHatching(GRD_CostTypes, i, 2)
                ' A sized row moves to cost report only before the sized column loses its button,
                ' so the row keeps a choice. Example: material sized becomes material cost report
                ' only.
                If GetGridRadioButtonState(GRD_CostTypes, i, 1) = CellCheckedSettings.Checked Then
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, i, 1)
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Checked, i, 2)
                End If

                SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.NoCheckbox, i, 1)
                SetGridHatchStyle(GRD_CostTypes, Drawing2D.HatchStyle.LightDownwardDiagonal, i, 1)
                SetGridHatchForeColor(GRD_CostTypes, Color.Black, i, 1)

                ' During load LoadFlag is lowered around UpdateObjectiveCostTypes so that call
                ' sees it as False, then raised again; this happens once per cost row.
                If LoadFlag Then
                    LoadFlag = False
                    UpdateObjectiveCostTypes()
                    LoadFlag = True
                End If
            Next i
        Else
            ' Sizing: both columns get their buttons back and are tinted with light versions of
            ' the sized and cost only colors from the sizing preferences.
            For i As Integer = 2 To GRD_CostTypes.Rows - 1
                If i = 4 Then Continue For
                If GetGridRadioButtonState(GRD_CostTypes, i, 1) = CellCheckedSettings.NoCheckbox Then
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, i, 1)
                End If
                If GetGridRadioButtonState(GRD_CostTypes, i, 2) = CellCheckedSettings.NoCheckbox Then
                    SetGridRadioButtonState(GRD_CostTypes, CellCheckedSettings.Unchecked, i, 2)
                End If
                ClearGridHatching(GRD_CostTypes, i, 1)
                ClearGridHatching(GRD_CostTypes, i, 2)
                SetGridCellColor(GRD_CostTypes, ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized)), i, 1)
                SetGridCellColor(GRD_CostTypes, ControlPaint.LightLight(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCostOnly)), i, 2)
            Next i
        End If
        ' The grid is read back; during load the model save flag is left alone.
        GridSelectionChanged(Not LoadFlag)
        GRD_CostTypes.Refresh()

    End Sub

    ''' <summary>
    ''' Unticking the limit empties its box, which raises TextChanged and so CostSettingChanged,
    ''' before the limit is updated.
    ''' </summary>
    Private Sub FRM_InitialCostLimit_CheckedChanged() Handles FRM_InitialCostLimit.CheckedChanged

        If LoadFlag Then Exit Sub

        If Not FRM_InitialCostLimit.AFTChecked Then TXT_MaxInitialCost.Text = ""
        UpdateInitialCostLimit()
        ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Applies PanelLockStatus(0) to the panel's controls. Locking disables the profile list and
    ''' the warning and DDC boxes and locks the containers; unlocking restores them and reapplies
    ''' the grid so frames the grid rules out stay off. LockState holds the last state applied.
    ''' </summary>
    Friend Sub LockStatusChanged()
        Dim SystemLifeLocked As Boolean
        Dim MinInitialCostLocked As Boolean
        Dim EnergyCostLocked As Boolean

        'Exit if not necessary
        If Not LoadFlag Then
            ' Outside load nothing is done unless the lock state changed; during load it always
            ' applies.
            If LockState = OptimizationData.PanelLockStatus(0) Then Exit Sub
        End If

        LockStatusChangingFlag = True

        ' Read before anything is locked: only frames enabled now are locked or unlocked, so an
        ' unlock does not turn on a frame the grid had disabled.
        EnergyCostLocked = FRM_EnergyCost.Enabled
        SystemLifeLocked = FRM_SystemLife.Enabled
        MinInitialCostLocked = FRM_InitialCostLimit.Enabled

        If OptimizationData.PanelLockStatus(0) Then

            LSB_CostProfiles.Enabled = False
            CHK_AlwaysWarn.Enabled = False
            'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

            CommonControls.LockControlsInContainer(Panel2, True, True, True)
            'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object Panel2. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'

            CommonControls.LockControlsInContainer(FRM_Objective, True, True, True)
            ' The cost frames are handled only for a monetary objective.
            If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then

                CommonControls.LockFrame(FRM_CostSettings, True, True)
                If EnergyCostLocked Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_EnergyCost. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                    CommonControls.LockControlsInContainer(FRM_EnergyCost, True, True, True)
                End If
                If SystemLifeLocked Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_SystemLife. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                    CommonControls.LockControlsInContainer(FRM_SystemLife, True, True, True)
                End If
                If MinInitialCostLocked Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_InitialCostLimit. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                    CommonControls.LockControlsInContainer(FRM_InitialCostLimit, True, True, True)
                End If

            End If
            CHK_EnableDDC.Enabled = False
            ToggleHighlightTwice()
        Else
            'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            CommonControls.LockControlsInContainer(Panel2, False, True, Not LoadFlag)
            'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object Panel2. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'

            CommonControls.LockControlsInContainer(FRM_Objective, False, True, Not LoadFlag)
            ' The profile list is usable only while sizing.
            If OPT_Size.Checked Then LSB_CostProfiles.Enabled = True
            If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                CommonControls.LockFrame(FRM_CostSettings, False, True)
                If EnergyCostLocked Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_EnergyCost. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                    CommonControls.LockControlsInContainer(FRM_EnergyCost, False, True, Not LoadFlag)
                End If
                If SystemLifeLocked Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_SystemLife. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'

                    CommonControls.LockControlsInContainer(FRM_SystemLife, False, True, Not LoadFlag)
                End If
                If MinInitialCostLocked Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object LockControlsInContainer(). Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object FRM_InitialCostLimit. Click for more: 'ms-help://MS.VSCC.v110/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                    CommonControls.LockControlsInContainer(FRM_InitialCostLimit, False, True, Not LoadFlag)
                End If
            End If
            ' Reads the grid again without marking the model changed, which resets the frames'
            ' enabled state after the unlock.
            GridSelectionChanged(False)
            CHK_AlwaysWarn.Enabled = True
            CheckToDisableDDCCheckbox()
            ToggleHighlightTwice()
        End If
        LockState = OptimizationData.PanelLockStatus(0)
        LockStatusChangingFlag = False
    End Sub

    ''' <summary>
    ''' Shows an information box about the automatic locking after each run, naming the application
    ''' by AFTAppName.
    ''' </summary>
    Private Sub BTN_Help_LockAftrRn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim MsgText As String
        MsgText = "In order to prevent the erasing of output results, which can occur as a result of changing settings, the " & AFTAppName & " ANS Module automatically locks all of the sizing panel settings after each run. To turn this feature off, please uncheck the checkbox."
        Call ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Fills the unit and profile lists and shows the stored objective and cost settings. LoadFlag
    ''' keeps the handlers this raises from writing back.
    ''' </summary>
    Private Sub SizingObjectiveUC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Raised first so each control set below skips its handler's write-back; lowered only at
        ' the end.
        LoadFlag = True
        ' The grid is built from the stored levels before a sizing level button is checked.
        SetupCostTypesGrid()
        Load_Time_Long_Units(CMB_SystemLifeUnits)
        Load_Time_Long_Units(CMB_RatePerPeriod)
        Load_Monetary_Units(CMB_EnergyMonetaryUnit)
        Load_Energy_Units(CMB_EnergyCostPerUnits)
        Load_Monetary_Units(CMB_MaxInitialCostUnits)
        CMB_MinOrMax.BindStart()
        ' The item index is what is stored as MinMaxFlag: 0 minimize, 1 maximize.
        CMB_MinOrMax.RENVEVIAListAdd("Minimize", 0)
        CMB_MinOrMax.RENVEVIAListAdd("Maximize", 1)
        CMB_MinOrMax.BindEnd()
        ' The order matches the profile indexes GridSelectionChanged and the list handler use.
        LSB_CostProfiles.Items.AddRange({"Initial Cost", "Initial Cost, Report Energy Cost", "Life Cycle Cost", "Custom"})

        With CostSettings
            ' Life and its units are shown only when the stored units are known.
            If UnitsExist(.SystemLifeUnits) Then
                TXT_Life.Text = ToSTR(.SystemLife)
                Change_ComboBox_ListIndex(CMB_SystemLifeUnits, .SystemLifeUnits, False, False, False)
            End If
            TXT_InterestRate.Text = ToSTR(.InterestRate)
            TXT_InflationRate.Text = ToSTR(.InflationRate)
            Change_ComboBox_ListIndex(CMB_RatePerPeriod, .RatePerPeriod, False, False, False)
            ' A limit of zero or less is stored for no limit and shows as blank.
            If .MaxInitialCost > 0 Then TXT_MaxInitialCost.Text = ToSTR(.MaxInitialCost)
            Change_ComboBox_ListIndex(CMB_MaxInitialCostUnits, .MaxInitialCostUnits, False, False, False)
            FRM_InitialCostLimit.AFTChecked = (.MaxInitialCost > 0)
            ' Source 0 is the cost databases and 1 a fixed cost; any other value leaves both
            ' unchecked.
            OPT_EnergyCostSource_CostDatabases.Checked = (.EnergyCostSource = 0)
            OPT_EnergyCostSource_ThisInformation.Checked = (.EnergyCostSource = 1)
            ' A stored energy cost of zero or less shows as a blank box.
            If .EnergyCostValue > 0 Then TXT_EnergyCost.Text = ToSTR(.EnergyCostValue)
            Change_ComboBox_ListIndex(CMB_EnergyMonetaryUnit, .EnergyCostUnits, False, False, False)
            Change_ComboBox_ListIndex(CMB_EnergyCostPerUnits, .EnergyCostPerUnits, False, False, False)
            ' Any nonzero stored value ticks the warning box.
            CHK_AlwaysWarn.Checked = (.WarnForNoPipeSubCosts <> 0)
        End With

        With OptimizationData
            CMB_MinOrMax.SelectedIndex = .MinMaxFlag
            CHK_LockAll.Checked = .LockAfterRun
            ' A monetary category, or no stored cost types, selects the monetary objective;
            ' otherwise the engineering button matching cost type 1 is checked, and if none
            ' matches, none is.
            If .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Or .NumObjectiveCostTypes = 0 Then
                OPT_Obj_Monetary.Checked = True
            Else
                OPT_Obj_FlowVolume.Checked = (.ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypeFlowVolume)
                OPT_Obj_SurfaceArea.Checked = (.ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypeInnerSurface)
                OPT_Obj_PipeWeight.Checked = (.ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypePipeWeight)
                OPT_Obj_PipeAndFluidWeight.Checked = (.ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypePipeFluidWeight)
            End If
            ' No sizing for cost only, cost report for report only, and sizing for any other
            ' level.
            Select Case .OptimizeLevel
                Case OptimizeLevelEnum.OLCostOnly
                    OPT_NoSizing.Checked = True
                Case OptimizeLevelEnum.OLReportOnly
                    OPT_CostReport.Checked = True
                Case Else
                    OPT_Size.Checked = True
            End Select
        End With
        ' Cost inputs show only for a monetary objective outside no sizing; the objective frame
        ' shows whenever sizing or reporting.
        FRM_CostSettings.Visible = OPT_Obj_Monetary.Checked And Not OPT_NoSizing.Checked
        FRM_Objective.Visible = Not OPT_NoSizing.Checked
        SetSizingLevelButtonColors()
        ' Runs while LoadFlag is still raised, so it skips its unchanged state exit and always
        ' applies the lock.
        LockStatusChanged()
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Lays out the cost grid as its handlers read it: rows 2, 3, 5 and 6 hold material,
    ''' installation, energy and maintenance (costSelectionMtxCostCatEnum) under the initial and
    ''' recurring cost headings of rows 1 and 4; columns 1 to 3 are sized, cost report only and not
    ''' included (costGridColEnum). Each cost row has the column of its stored level checked, the
    ''' reverse of GridSelectionChanged.
    ''' </summary>
    Private Sub SetupCostTypesGrid()
        ' CostRows and Levels are parallel: entry i pairs a grid row with its stored level.
        Dim CostRows() As costSelectionMtxCostCatEnum = {costSelectionMtxCostCatEnum.Material, costSelectionMtxCostCatEnum.Installation, costSelectionMtxCostCatEnum.Energy, costSelectionMtxCostCatEnum.Maintenance}
        Dim Levels() As optlevelEnum = {OptimizationData.MaterialOptLevel, OptimizationData.InstallOptLevel, OptimizationData.EnergyOptLevel, OptimizationData.MaintOptLevel}
        With GRD_CostTypes
            .Rows = 7
            .Cols = 4
            .FixedRows = 1
            .FixedCols = 1
            .TextMatrix(0, costGridColEnum.Sized) = "Sized"
            .TextMatrix(0, costGridColEnum.ReportOnly) = "Cost Report Only"
            .TextMatrix(0, costGridColEnum.NotIncluded) = "Not Included"
            .TextMatrix(1, 0) = "Initial Costs"
            .TextMatrix(4, 0) = "Recurring Costs"
            For i As Integer = 0 To 3
                ' The row label is the enum member's name, indented under its heading.
                .TextMatrix(CostRows(i), 0) = "    " & CostRows(i).ToString()
                ' Any level other than discrete or cost report only, continuous included, shows as
                ' not included. Example: InstallOptLevel optlevelCostReportOnly checks the
                ' installation row's report column and unchecks its other two.
                Dim CheckedCol As costGridColEnum = costGridColEnum.NotIncluded
                If Levels(i) = optlevelEnum.optlevelDiscrete Then CheckedCol = costGridColEnum.Sized
                If Levels(i) = optlevelEnum.optlevelCostReportOnly Then CheckedCol = costGridColEnum.ReportOnly
                For Col As Integer = costGridColEnum.Sized To costGridColEnum.NotIncluded
                    SetGridRadioButtonState(GRD_CostTypes, If(Col = CheckedCol, CellCheckedSettings.Checked, CellCheckedSettings.Unchecked), CostRows(i), Col)
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' F2 toggles the highlighting of the required inputs, as on the other input windows.
    ''' </summary>
    Private Sub SizingObjectiveUC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Any other key is ignored.
        If e.KeyCode <> Keys.F2 Then Exit Sub
        FORMMDI.MNU_OptionsHighlight(True)
        ' The combo's color serves as the normal background; with highlighting on, the required
        ' inputs take the highlight color instead.
        Dim LifeColor As System.Drawing.Color = CMB_MinOrMax.BackColor
        If ComponentData.ParameterData.Highlight Then LifeColor = GetHighlightColor()
        ' System life is recolored only while its box is enabled, and highlighted only while its
        ' frame is; the energy cost box is highlighted only when it and its frame are both
        ' enabled.
        If TXT_Life.Enabled Then TXT_Life.BackColor = If(FRM_SystemLife.Enabled, LifeColor, CMB_MinOrMax.BackColor)
        TXT_EnergyCost.BackColor = If(TXT_EnergyCost.Enabled And FRM_EnergyCost.Enabled, LifeColor, CMB_MinOrMax.BackColor)
    End Sub

    ''' <summary>
    ''' Each F2 toggles the global highlight, so two leave the setting as it was, while the second
    ''' pass colors the boxes for their current enabled state.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        SizingObjectiveUC_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        SizingObjectiveUC_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub

    ''' <summary>
    ''' Also called with no arguments by GridSelectionChanged to reapply the checked source, so it
    ''' does not read Checked.
    ''' </summary>
    Private Sub OPT_EnergyCostSource_CostDatabases_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_EnergyCostSource_CostDatabases.CheckedChanged
        LBL_EnergyExplanation.Text = "Set costs in 'Energy Cost Libraries' and enable them using the Library Manager."
        ' The fixed cost inputs are disabled since the libraries supply the cost.
        LBL_EnergyCost.Enabled = False
        TXT_EnergyCost.Enabled = False
        CMB_EnergyMonetaryUnit.Enabled = False
        LBL_EnergyPer.Enabled = False
        CMB_EnergyCostPerUnits.Enabled = False
        ' Stores the new source; CostSettingChanged does nothing during load.
        CostSettingChanged(sender, e)
        ToggleHighlightTwice()
    End Sub

    Private Sub OPT_EnergyCostSource_ThisInformation_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_EnergyCostSource_ThisInformation.CheckedChanged
        LBL_EnergyExplanation.Text = "Only this fixed energy cost set here will be used. All Energy Cost settings in the Library Manager will be ignored."
        ' The fixed cost inputs are enabled since this value replaces the libraries.
        LBL_EnergyCost.Enabled = True
        TXT_EnergyCost.Enabled = True
        CMB_EnergyMonetaryUnit.Enabled = True
        LBL_EnergyPer.Enabled = True
        CMB_EnergyCostPerUnits.Enabled = True
        CostSettingChanged(sender, e)
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' The panel applies each change at once: the cost inputs are stored in CostSettings, as the
    ''' cost control window stores them on OK.
    ''' </summary>
    Private Sub CostSettingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TXT_EnergyCost.TextChanged, TXT_InflationRate.TextChanged, TXT_InterestRate.TextChanged, TXT_Life.TextChanged, TXT_MaxInitialCost.TextChanged,
        CMB_EnergyCostPerUnits.SelectedIndexChanged, CMB_EnergyMonetaryUnit.SelectedIndexChanged, CMB_MaxInitialCostUnits.SelectedIndexChanged, CMB_RatePerPeriod.SelectedIndexChanged, CMB_SystemLifeUnits.SelectedIndexChanged,
        CHK_AlwaysWarn.CheckedChanged
        ' During load controls are filled one at a time; storing then would save half-set values.
        If LoadFlag Then Exit Sub
        With CostSettings
            .SystemLife = ConvertToNumber(TXT_Life.Text)
            ' No unit selected is stored as None.
            .SystemLifeUnits = If(CMB_SystemLifeUnits.SelectedIndex = -1, "None", CMB_SystemLifeUnits.Text)
            .InterestRate = CSingle(TXT_InterestRate.Text, False, False)
            .InflationRate = CSingle(TXT_InflationRate.Text, False, False)
            .RatePerPeriod = CMB_RatePerPeriod.Text
            .MaxInitialCost = CSingle(TXT_MaxInitialCost.Text, False, False)
            ' Zero or less means no limit and is stored as -1, which Load shows blank and
            ' unticked. Example: typing 0 stores -1.
            If .MaxInitialCost <= 0 Then .MaxInitialCost = -1
            .MaxInitialCostUnits = CMB_MaxInitialCostUnits.Text
            ' With neither source checked the stored source stays as it was.
            If OPT_EnergyCostSource_CostDatabases.Checked Then
                .EnergyCostSource = 0
            ElseIf OPT_EnergyCostSource_ThisInformation.Checked Then
                .EnergyCostSource = 1
            End If
            .EnergyCostValue = ConvertToNumber(TXT_EnergyCost.Text)
            .EnergyCostUnits = CMB_EnergyMonetaryUnit.Text
            .EnergyCostPerUnits = CMB_EnergyCostPerUnits.Text
            .WarnForNoPipeSubCosts = CHK_AlwaysWarn.Checked
        End With
        ' The fields are passed on only after all are set, then the model is marked changed.
        XferOptCostInfo()
        FORMSizingPanel.SetModelSaveFlag()
    End Sub

    ''' <summary>
    ''' A blank box is allowed; a typed life, limit or energy cost must be above zero.
    ''' </summary>
    Private Sub TXT_Cost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TXT_EnergyCost.Leave, TXT_InflationRate.Leave, TXT_InterestRate.Leave, TXT_Life.Leave, TXT_MaxInitialCost.Leave
        ' Only text boxes raise this handler, so the cast holds.
        Dim Box As TextBox = CType(sender, TextBox)
        ' A blank box is left for the user to fill later.
        If String.IsNullOrEmpty(Box.Text) Then Exit Sub
        Select Case True
            Case Box Is TXT_Life
                CheckParameterMagnitude(Box, "System Life", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum)
            Case Box Is TXT_MaxInitialCost
                CheckParameterMagnitude(Box, "Max Initial Cost", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum)
            Case Box Is TXT_EnergyCost
                CheckParameterMagnitude(Box, "Energy Cost", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum)
            ' Interest and inflation rates have no bounds, so negative rates are accepted.
            Case Box Is TXT_InterestRate
                CheckParameterMagnitude(Box, "Interest Rate", 0, magnitudeValueTypeEnum.magnitudeNoMinimum, 0, magnitudeValueTypeEnum.magnitudeNoMaximum)
            ' Only the inflation rate box reaches this case.
            Case Else
                CheckParameterMagnitude(Box, "Inflation Rate", 0, magnitudeValueTypeEnum.magnitudeNoMinimum, 0, magnitudeValueTypeEnum.magnitudeNoMaximum)
        End Select
    End Sub

    Private Sub CMB_MinOrMax_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_MinOrMax.SelectedIndexChanged
        ' A cleared selection, index -1, is not stored.
        If LoadFlag Or CMB_MinOrMax.SelectedIndex < 0 Then Exit Sub
        OptimizationData.MinMaxFlag = CMB_MinOrMax.SelectedIndex
        FORMSizingPanel.SetModelSaveFlag()
    End Sub

    Private Sub CHK_LockAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_LockAll.CheckedChanged
        If LoadFlag Then Exit Sub
        OptimizationData.LockAfterRun = CHK_LockAll.Checked
        FORMSizingPanel.SetModelSaveFlag()
    End Sub

    ''' <summary>
    ''' A monetary objective takes its cost types from the grid; the others size for one
    ''' engineering quantity.
    ''' </summary>
    Private Sub OPT_Obj_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        OPT_Obj_Monetary.CheckedChanged, OPT_Obj_FlowVolume.CheckedChanged, OPT_Obj_SurfaceArea.CheckedChanged, OPT_Obj_PipeWeight.CheckedChanged, OPT_Obj_PipeAndFluidWeight.CheckedChanged
        ' Every button in the group raises this, the one being unchecked too; only the newly
        ' checked sender stores, so one change writes once.
        If LoadFlag Or Not CType(sender, RadioButton).Checked Then Exit Sub
        With OptimizationData
            If OPT_Obj_Monetary.Checked Then
                .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary
            Else
                .ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering
                ' An engineering objective uses exactly one cost type, kept at index 1.
                .NumObjectiveCostTypes = 1
                Select Case True
                    Case OPT_Obj_FlowVolume.Checked
                        .ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypeFlowVolume
                    Case OPT_Obj_SurfaceArea.Checked
                        .ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypeInnerSurface
                    Case OPT_Obj_PipeWeight.Checked
                        .ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypePipeWeight
                    ' The remaining button is pipe plus fluid weight.
                    Case Else
                        .ObjectiveCostType(1) = optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                End Select
            End If
        End With
        FRM_CostSettings.Visible = OPT_Obj_Monetary.Checked
        ' The objective cost types are rebuilt for the new category before the model is marked
        ' changed.
        UpdateObjectiveCostTypes()
        FORMSizingPanel.SetModelSaveFlag()
    End Sub

    ''' <summary>
    ''' The cost grid is a set of radio buttons set by clicking, so its cells are never typed in.
    ''' </summary>
    Private Sub GRD_CostTypes_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CostTypes.BeforeEdit
        e.Cancel = True
    End Sub

    Private Sub LSB_CostProfiles_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LSB_CostProfiles.DrawItem
        ' DrawItem can arrive with index -1, which has no item to draw.
        If e.Index < 0 Then Exit Sub
        e.DrawBackground()
        ' The selected item is white on the selection background DrawBackground painted, even
        ' while the list is disabled; other items are black, or dim gray when the list is
        ' disabled.
        If LSB_CostProfiles.SelectedIndex = e.Index Then
            e.Graphics.DrawString(LSB_CostProfiles.Items(e.Index).ToString, e.Font, Brushes.White, e.Bounds)
        ElseIf LSB_CostProfiles.Enabled Then
            e.Graphics.DrawString(LSB_CostProfiles.Items(e.Index).ToString, e.Font, Brushes.Black, e.Bounds)
        Else
            e.Graphics.DrawString(LSB_CostProfiles.Items(e.Index).ToString, e.Font, Brushes.DimGray, e.Bounds)
        End If
    End Sub

End Class
