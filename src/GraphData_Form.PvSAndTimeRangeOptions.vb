' Event handlers for a graph data form's options for pump vs. system curves, system curves,
' transient time ranges and profiles. Each handler reacts to one combo box or radio button. It
' reloads a units combo, shows or hides and enables or disables the matching inputs, and sets
' DirtySet when a type selection changes. Most paths end with ValidateMe so validation sees the
' new state. The flow-type handler calls the automatic flow-range handler directly, so the end
' flow is recomputed after the units list changes. The profile animation handler saves the checked
' pipes and groups, reloads the list, then restores those checks by pipe number and group row
' data.
Option Compare Text

Imports C1.Win.C1FlexGrid.Classic

Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 0 loads volumetric units and index 1 loads mass units into the X-units combo, and the
    ''' start-units label copies the newly selected unit name. Any other index only revalidates,
    ''' without marking the form dirty.
    ''' </summary>
    Private Sub cmb_PVSFlowType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_PVSFlowType.SelectedIndexChanged

        If cmb_PVSFlowType.SelectedIndex = 0 Then
            Load_VolumetricFlowRate_Units(cmb_PvSXUnits)
            lbl_PvSFlowStartUnits.Text = cmb_PvSXUnits.RENVEVIAListSelectedNameText
            ' Calling the automatic-range handler directly, with the option button as sender,
            ' recomputes the end flow text after the unit list has been reloaded. It does nothing
            ' when the user range is selected.
            If opt_PvSFlowRangeAutomatic.Checked Then opt_PvSFlowRangeAutomatic_CheckedChanged(opt_PvSFlowRangeAutomatic, New System.EventArgs())
            DirtySet = True
        End If
        If cmb_PVSFlowType.SelectedIndex = 1 Then
            Load_MassFlowRate_Units(cmb_PvSXUnits)
            lbl_PvSFlowStartUnits.Text = cmb_PvSXUnits.RENVEVIAListSelectedNameText
            If opt_PvSFlowRangeAutomatic.Checked Then opt_PvSFlowRangeAutomatic_CheckedChanged(opt_PvSFlowRangeAutomatic, New System.EventArgs())
            DirtySet = True
        End If
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Index 0 loads length units and index 1 loads pressure-differential units into the Y-units
    ''' combo. Unlike the flow-type handler, no units label is refreshed here.
    ''' </summary>
    Private Sub cmb_PvSPressureType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_PvSPressureType.SelectedIndexChanged

        If cmb_PvSPressureType.SelectedIndex = 1 Then
            Load_PressureDifferential_Units(cmb_PvSYUnits)
            DirtySet = True
        End If

        If cmb_PvSPressureType.SelectedIndex = 0 Then
            Load_Length_Units(cmb_PvSYUnits)
            DirtySet = True

        End If
        ValidateMe()

    End Sub

    ''' <summary>
    ''' Fixes the flow start at 0 and sets the end to the total FlowEndOfCurve of the pumps the
    ''' curve type uses. Curve types outside 0 to 3 leave TotalQ at 0, so the end shows a formatted
    ''' zero. Both boxes end up disabled in either branch; only the user-range handler enables them
    ''' again.
    ''' </summary>
    Private Sub opt_PvSFlowRangeAutomatic_CheckedChanged(sender As Object, e As EventArgs) Handles opt_PvSFlowRangeAutomatic.CheckedChanged

        If opt_PvSFlowRangeAutomatic.Checked Then
            Dim TotalQ As Single

            txt_PvSFlowStart.Text = "0"

            Select Case cmb_PvSCurveType.SelectedIndex

                ' Curve types 0 and 3 take one pump from the single-pump list. With nothing
                ' selected, the end box is cleared and the handler leaves before ValidateMe runs.
                Case 0, 3
                    If Not lst_PvSSinglePumps.SelectedIndex < 0 Then
                        ' The list value is a junction tag, which is mapped to a position in
                        ' PumpData.
                        Dim PumpDataIndex As Integer = GetPumpDataIndexFromJctTag(lst_PvSSinglePumps.RENVEVIAListSelectedValue)
                        TotalQ = PumpData(PumpDataIndex).FlowEndOfCurve
                    Else
                        txt_PvSFlowEnd.Text = ""
                        txt_PvSFlowStart.Enabled = False
                        txt_PvSFlowEnd.Enabled = False
                        Exit Sub
                    End If

                Case 1

                    TotalQ = 0
                    ' PumpDataIndex is incremented before use, so checked-list item 0 reads
                    ' PumpData(1). This assumes list order matches PumpData order from 1. Example:
                    ' items 0 and 2 checked, with end flows 100 and 50, give TotalQ = 150 from
                    ' PumpData(1) and PumpData(3).
                    Dim PumpDataIndex As Integer = 0
                    With chklst_PvSMultiplePumps
                        For PumpIndex As Integer = 0 To .Items.Count - 1
                            PumpDataIndex = PumpDataIndex + 1
                            If .GetItemChecked(PumpIndex) Then
                                TotalQ += PumpData(PumpDataIndex).FlowEndOfCurve
                            End If
                        Next PumpIndex
                    End With


                Case 2
                    TotalQ = 0
                    ' Same mapping as case 1, but Exit For stops at the first checked item.
                    ' Example: items 1 and 2 checked use only PumpData(2).
                    Dim PumpDataIndex As Integer = 0
                    With chklst_PvSMultiplePumps
                        For PumpIndex As Integer = 0 To .Items.Count - 1
                            PumpDataIndex = PumpDataIndex + 1
                            If .GetItemChecked(PumpIndex) Then
                                TotalQ += PumpData(PumpDataIndex).FlowEndOfCurve
                                Exit For
                            End If
                        Next PumpIndex
                    End With

            End Select

            With txt_PvSFlowEnd
                .Text = FormattedNumber(TotalQ, TotalQ, TotalQ, 3)
            End With

            txt_PvSFlowStart.Enabled = False
            txt_PvSFlowEnd.Enabled = False
        Else
            ' When automatic becomes unchecked the boxes also stay disabled here; enabling them is
            ' left to the user-range handler.
            txt_PvSFlowStart.Enabled = False
            txt_PvSFlowEnd.Enabled = False
        End If
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Acts only for the button becoming checked. It enables both range boxes and shows the
    ''' user-range layout and label.
    ''' </summary>
    Private Sub OPT_FlowRangePumpSystem_User_CheckedChanged(sender As Object, e As EventArgs) Handles opt_PvSFlowRangeUser.CheckedChanged

        If opt_PvSFlowRangeUser.Checked = False Then Exit Sub
        txt_PvSFlowStart.Enabled = True
        txt_PvSFlowEnd.Enabled = True
        With txt_PvSFlowStart
            ' Focus is requested only when the start box is visible and enabled, because focus
            ' cannot move to a hidden or disabled control.
            If .Visible And .Enabled Then .Focus()
        End With
        tl_PvSFlowRateUser.Visible = True
        lbl_PvSFlowRateUser.Visible = True
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Index 1 loads mass units and index 0 loads volumetric units into the system X combo, and the
    ''' label copies the selected unit name. In both branches the junction flow data is updated
    ''' before the junction list is reloaded; keep that order.
    ''' </summary>
    Private Sub cmb_SystemFlowType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SystemFlowType.SelectedIndexChanged

        If cmb_SystemFlowType.SelectedIndex = 1 Then
            Load_MassFlowRate_Units(cmb_SystemXUnits)
            LBL_SystemFlowUnits.Text = cmb_SystemXUnits.RENVEVIAListSelectedNameText
            UpdateSystemJctFlowData()
            Load_SystemJctsIntoList()
            DirtySet = True
        End If

        If cmb_SystemFlowType.SelectedIndex = 0 Then
            Load_VolumetricFlowRate_Units(cmb_SystemXUnits)
            LBL_SystemFlowUnits.Text = cmb_SystemXUnits.RENVEVIAListSelectedNameText
            UpdateSystemJctFlowData()
            Load_SystemJctsIntoList()
            DirtySet = True
        End If
        ValidateMe()

    End Sub

    ''' <summary>
    ''' Same mapping as the pump vs. system pressure combo: index 0 loads length units and index 1
    ''' loads pressure-differential units.
    ''' </summary>
    Private Sub cmb_SystemPressureType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SystemPressureType.SelectedIndexChanged


        If cmb_SystemPressureType.SelectedIndex = 0 Then
            Load_Length_Units(cmb_SystemYUnits)
            DirtySet = True

        End If

        If cmb_SystemPressureType.SelectedIndex = 1 Then
            Load_PressureDifferential_Units(cmb_SystemYUnits)
            DirtySet = True

        End If
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Returns on the unchecking event so that only the newly checked radio button acts. Choosing
    ''' all times disables the pipe start and stop boxes and hides their layout and label.
    ''' </summary>
    Private Sub OPT_StartStopTimePipe_AllTimes_CheckedChanged(sender As Object, e As EventArgs) Handles opt_TransientPipeStartStoptimeAllTimes.CheckedChanged

        If opt_TransientPipeStartStoptimeAllTimes.Checked = False Then Exit Sub
        txt_TransientPipeStartTime.Enabled = False
        txt_TransientPipeStoptime.Enabled = False
        tl_TransientPipeTimes.Visible = False
        lbl_TransientPipeTimes.Visible = False
        ValidateMe()

    End Sub

    ''' <summary>
    ''' Shows the pipe time inputs and resets the start to 0; the integer is converted implicitly to
    ''' the text "0".
    ''' </summary>
    Private Sub OPT_StartStopTimePipe_UserSpecified_CheckedChanged(sender As Object, e As EventArgs) Handles opt_TransientPipeStartStoptimeUserSpecified.CheckedChanged

        If opt_TransientPipeStartStoptimeUserSpecified.Checked = False Then Exit Sub

        txt_TransientPipeStartTime.Enabled = True
        txt_TransientPipeStoptime.Enabled = True
        lbl_TransientPipeTimes.Visible = True
        tl_TransientPipeTimes.Visible = True
        txt_TransientPipeStartTime.Text = 0
        ' The stop time is the transient StopTime multiplied by the factor from
        ' TransientControl.TimeUnits to the selected X unit. Example: StopTime 2 with a factor of
        ' 60 gives "120". If the unit name is not recognised, the stop box keeps its previous
        ' text.
        If UnitsExist(cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText) Then
            txt_TransientPipeStoptime.Text = ToSTR(TransientControl.StopTime * GetConversionFactor(24, TransientControl.TimeUnits, cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText()))
        End If
        ValidateMe()

    End Sub
    ''' <summary>
    ''' Junction counterpart of the pipe all-times handler.
    ''' </summary>
    Private Sub OPT_StartStopTimeJct_AllTimes_CheckedChanged(sender As Object, e As EventArgs) Handles opt_TransientJunctionsTimeAllTimes.CheckedChanged

        If opt_TransientJunctionsTimeAllTimes.Checked = False Then Exit Sub

        txt_TransientJunctionsStartTime.Enabled = False
        txt_TransientJunctionsStoptime.Enabled = False
        lbl_TransientJunctionTimes.Visible = False
        tl_TransientJunctionTimes.Visible = False
        ValidateMe()
        ' The top layout's height grows by one each time this option becomes checked, and the
        ' growth accumulates over repeated selections.
        tl_TransientJctTop.Height = tl_TransientJctTop.Height + 1

    End Sub

    ''' <summary>
    ''' Junction counterpart of the pipe user-specified handler: start reset to 0 and stop converted
    ''' from StopTime into the selected junction X unit.
    ''' </summary>
    Private Sub OPT_StartStopTimeJct_UserSpecified_CheckedChanged(sender As Object, e As EventArgs) Handles opt_TransientJunctionsTimeUserSpecified.CheckedChanged

        If opt_TransientJunctionsTimeUserSpecified.Checked = False Then Exit Sub
        txt_TransientJunctionsStartTime.Enabled = True
        txt_TransientJunctionsStoptime.Enabled = True
        lbl_TransientJunctionTimes.Visible = True
        tl_TransientJunctionTimes.Visible = True
        txt_TransientJunctionsStartTime.Text = 0
        If UnitsExist(cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText) Then
            txt_TransientJunctionsStoptime.Text = ToSTR(TransientControl.StopTime * GetConversionFactor(24, TransientControl.TimeUnits, cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText()))
        End If
        ValidateMe()

    End Sub

    Private Sub cmb_ProfilePathType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_ProfilePathType.SelectedIndexChanged

        ' PROFILE - Enable/disable profile controls

        If cmb_ProfilePathType.SelectedIndex = 1 Then
            ' Index 1 switches to the group grid, hides the pipe list and its selection buttons,
            ' and unchecks design alerts without disabling that check box.
            GRD_ProfilePipes.Visible = True
            chklst_ProfilePipes.Visible = False
            btn_ProfilePipesSelectList_Workspace.Visible = False
            btn_ProfilePipesSelectList_Special.Visible = False
            chk_ProfileDesignAlerts.CheckState = CheckState.Unchecked
            lbl_ProfilePipes.Text = "Sequential Pipe Groups:"
            ' The grid is rebuilt only when the workspace groups have changed; otherwise its
            ' existing rows and checks are kept.
            If WkspGroups.Changed Then
                SetupProfileGrid()
            End If
            DirtySet = True
        End If

        If cmb_ProfilePathType.SelectedIndex = 0 Then
            ' Index 0 brings back the pipe list and its buttons and re-enables design alerts.
            GRD_ProfilePipes.Visible = False
            chklst_ProfilePipes.Visible = True
            btn_ProfilePipesSelectList_Workspace.Visible = True
            btn_ProfilePipesSelectList_Special.Visible = True
            chk_ProfileDesignAlerts.Enabled = True
            lbl_ProfilePipes.Text = "Pipes:"
            DirtySet = True
        End If
        ValidateMe()

    End Sub

    ''' <summary>
    ''' Shared by the three animation radio buttons. lbl_Error is cleared even on the unchecking
    ''' event, and the rest runs only for the button that became checked.
    ''' </summary>
    Private Sub opt_ProfileAnimateCheckChanged(sender As Object, e As EventArgs) Handles Opt_ProfileAnimateSolver.CheckedChanged, Opt_ProfileAnimateOutput.CheckedChanged, opt_ProfileAnimateNone.CheckedChanged

        '--------------------------------
        'Enable/disable animation
        '--------------------------------
        lbl_Error.Text = ""
        Dim TempCheckList() As Boolean
        Dim GroupChecked() As Boolean
        If CType(sender, System.Windows.Forms.RadioButton).Checked Then
        Else
            Exit Sub
        End If

        Dim Filled As Boolean = False

        ' Output animation snapshots the pipe and group checks, reloads the list only when needed,
        ' then restores the checks.
        If sender Is Opt_ProfileAnimateOutput Then
            Dim ListGotLoaded As Boolean = False

            '----------------------
            ' Setup
            '----------------------
            If Not LoadFlag Then
                'Store checked state of existing list
                ReDim TempCheckList(MaxPipeIndex)
                With chklst_ProfilePipes
                    Dim Index As Integer
                    For Index = 0 To .Items.Count - 1
                        Try
                            ' The snapshot is indexed by pipe index taken from the item's tag. An
                            ' item whose tag fails to map is skipped by the empty Catch, and the
                            ' loop goes on.
                            TempCheckList(PipeIndexFromTag(chklst_ProfilePipes.Items(Index).Value)) = .GetItemChecked(Index)
                        Catch EX As Exception
                        End Try
                    Next Index
                End With

                If WkspGroups IsNot Nothing AndAlso WkspGroups.NumGroups > 0 Then
                    ' GroupChecked is sized to NumGroups so group numbers 1 to NumGroups fit. Grid
                    ' rows start at 1 because row 0 is not read as a data row.
                    ReDim GroupChecked(WkspGroups.NumGroups)
                    With GRD_ProfilePipes
                        Dim GroupIndex As Integer
                        For TruRow As Integer = 1 To .Rows - 1
                            If .Cell(CellPropertySettings.flexcpChecked, TruRow, 0, TruRow, 0) = CellCheckedSettings.flexChecked Then
                                GroupIndex = CType(.RowData(TruRow), Integer)
                                GroupChecked(GroupIndex) = True
                            End If
                        Next TruRow
                    End With
                End If


            End If
            '----------------------
            ' End of Setup
            '----------------------

            ' Animate profile
            If cmb_ProfilePathType.SelectedIndex = 0 Then
                'PIPES
                If AllStationsInOutput = False Or chklst_ProfilePipes.Items.Count = 0 Then
                    ' Pipes mode reloads when not all stations are in the output or the list is
                    ' empty. Setting ListGotLoaded lets the restore step run.
                    LoadPipesIntoListDisabled(chklst_ProfilePipes, True, True, True)
                    SetupProfileGrid()
                    ListGotLoaded = True
                End If
            Else
                'GROUPS
                If AllStationsInOutput = False Then
                    ' Groups mode reloads only when not all stations are in the output; an empty
                    ' list alone does not trigger a reload here.
                    LoadPipesIntoList(chklst_ProfilePipes, True, True, True, Pipe_Mod.pipeListLoadType.All, -1)
                    SetupProfileGrid()
                    ListGotLoaded = True
                End If
            End If

            'Restore checked state of list
            If Not LoadFlag And ListGotLoaded Then
                With chklst_ProfilePipes
                    Dim PipeIndex As Integer
                    ' The snapshot is taken and restored under the same Not LoadFlag guard, so
                    ' TempCheckList is allocated whenever it is read. Pipes are found again by
                    ' number in the new list, and those missing from it (index below 0) stay
                    ' unchecked.
                    For Pipecount As Integer = 1 To MaxPipeIndex
                        If TempCheckList(Pipecount) = True Then
                            PipeIndex = chklst_ProfilePipes.RENVEVIAListGetIndex(PipeObj(Pipecount).Number())
                            If Not PipeIndex < 0 Then .SetItemChecked(PipeIndex, True)
                        End If
                    Next PipeCount
                End With

                If WkspGroups IsNot Nothing AndAlso WkspGroups.NumGroups > 0 Then
                    With GRD_ProfilePipes
                        Dim TruRow As Integer
                        For GroupIndex As Integer = 1 To WkspGroups.NumGroups
                            If GroupChecked(GroupIndex) = True Then
                                For TruRow = 1 To .Rows - 1
                                    ' Rows are matched by their RowData group number, not by
                                    ' position, so checks survive a grid rebuild that reorders
                                    ' rows.
                                    If .RowData(TruRow) = GroupIndex Then
                                        .Cell(CellPropertySettings.flexcpChecked, TruRow, 0, TruRow, 0) = CellCheckedSettings.flexChecked
                                    End If
                                Next TruRow
                            End If
                        Next GroupIndex
                    End With
                End If
            End If

            chklst_ProfilePipes.DrawMode = DrawMode.OwnerDrawFixed

            For index As Integer = 0 To chklst_ProfilePipes.Items.Count - 1
                If chklst_ProfilePipes.Items.Item(index).Name.ToString.Substring(0, 1) = "*" Then
                    Filled = True
                End If
            Next
            ' The disabled-pipe check runs after the list has its final contents and draw mode.
            ProfileDisabledPipesCheck()
            DirtySet = True
        End If

        If sender Is Opt_ProfileAnimateSolver Or sender Is opt_ProfileAnimateNone Then

            ' The solver and no-animation path always reloads with the fourth argument False,
            ' unlike the output path. The empty Catch swallows any failure during snapshot, reload
            ' or restore, and DirtySet is still set afterwards.
            Try
                Dim ListGotLoaded As Boolean = False

                '----------------------
                ' Setup
                '----------------------
                If Not LoadFlag Then
                    'Store checked state of existing list
                    ReDim TempCheckList(MaxPipeIndex)
                    With chklst_ProfilePipes
                        Dim Index As Integer
                        For Index = 0 To .Items.Count - 1
                            Try
                                TempCheckList(PipeIndexFromTag(chklst_ProfilePipes.Items(Index).Value)) = .GetItemChecked(Index)
                            Catch ex As Exception
                            End Try
                        Next Index
                    End With

                    ' With no workspace groups object there is nothing to snapshot, and the
                    ' matching restore block below is skipped as well.
                    If WkspGroups Is Nothing Then
                    Else
                        'Check rows in the profile grid
                        If WkspGroups.NumGroups > 0 Then
                            ReDim GroupChecked(WkspGroups.NumGroups)
                            With GRD_ProfilePipes
                                Dim GroupIndex As Integer
                                For TruRow As Integer = 1 To .Rows - 1
                                    If .Cell(CellPropertySettings.flexcpChecked, TruRow, 0, TruRow, 0) = CellCheckedSettings.flexChecked Then
                                        GroupIndex = CType(.RowData(TruRow), Integer)
                                        GroupChecked(GroupIndex) = True
                                    End If
                                Next TruRow
                            End With
                        End If
                    End If

                End If
                '----------------------
                ' End of Setup
                '----------------------

                'Animate profile
                If cmb_ProfilePathType.SelectedIndex = 0 Then
                    'Animations based on pipes
                    LoadPipesIntoList(chklst_ProfilePipes, True, True, False, Pipe_Mod.pipeListLoadType.All, -1)
                    SetupProfileGrid()
                    ListGotLoaded = True
                Else
                    'GROUPS
                    'Animations based on groups
                    LoadPipesIntoList(chklst_ProfilePipes, True, True, False, Pipe_Mod.pipeListLoadType.All, -1)
                    SetupProfileGrid()
                    ListGotLoaded = True
                End If

                'Restore checked state of list
                If Not LoadFlag And ListGotLoaded Then
                    With chklst_ProfilePipes
                        Dim PipeIndex As Integer
                        For Pipecount As Integer = 1 To MaxPipeIndex
                            If TempCheckList(Pipecount) = True Then
                                PipeIndex = chklst_ProfilePipes.RENVEVIAListGetIndex(PipeObj(PipeCount).Number())
                                If Not PipeIndex < 0 Then .SetItemChecked(PipeIndex, True)
                            End If
                        Next PipeCount
                    End With

                    'GRID - Check groups that were checked before
                    If WkspGroups Is Nothing Then
                    Else
                        If WkspGroups.NumGroups > 0 Then
                            With GRD_ProfilePipes
                                Dim TruRow As Integer
                                For GroupIndex As Integer = 1 To WkspGroups.NumGroups
                                    If GroupChecked(GroupIndex) = True Then
                                        'GRID - Check group if it was checked before
                                        For TruRow = 1 To .Rows - 1
                                            If .RowData(TruRow) = GroupIndex Then
                                                .Cell(CellPropertySettings.flexcpChecked, TruRow, 0, TruRow, 0) = CellCheckedSettings.flexChecked
                                            End If
                                        Next TruRow
                                    End If
                                Next GroupIndex
                            End With
                        End If
                    End If
                End If

            Catch EX As Exception

            End Try

            DirtySet = True

        End If
        ' Runs after either animation branch.
        ValidateMe()
    End Sub

End Class
