' Fills the pipe editing form from FormPipeObj, the form's working copy of the selected pipe, and
' sets up the elevation grid header. NewPipeLoad is the entry point. It raises LoadFlag, copies
' PipeObj(CurrentPipeIndex) into FormPipeObj and loads units and lists. It then calls LoadPipeData
' to push every property into controls, applies read-only setup, restores highlighting and lowers
' LoadFlag. While LoadFlag is True, handlers such as LST_SizeRanges_SelectedIndexChanged and
' ToggleHighlightTwice return at once, so programmatic selections made during the load do not
' trigger reloads.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies every FormPipeObj property into its control, section by section, and finishes by
    ''' refreshing the tab highlight checks. A property at its "unset" value (zero, negative, empty
    ''' or Color.Empty) leaves the control blank, sets it to "1" or selects the workspace-default
    ''' option, as each block shows.
    ''' </summary>
    Private Sub LoadPipeData()

        ' In EXE_Mode any runtime error skips only the failing statement, so one bad value cannot
        ' stop the rest of the form from filling.
        If EXE_Mode Then On Error Resume Next

        Dim RangeIndex As Integer
        ' Upstream, Downstream and TableRow are reused as general loop counters and list indices
        ' throughout and do not refer to junctions.
        Dim Upstream, TableRow, Downstream, TempColumn As Integer
        Dim IsListed As Boolean


        LoadComboNames()

        ColOnFocusHT = 0
        RowOnFocusHT = 0

        'Clear constraints if automated sizing is used anywhere
        If IsAutomatedSizingUsedAny() Then
            ' These are defaults only: the automated-sizing block further down selects the option
            ' buttons from OptimizeFlag and checks the constraints again from FormPipeObj.
            OPT_Optimize_DoNotOptimize.Checked = True
            ClearListBoxSelections(LST_Constraints, False)
        End If

        With FormPipeObj
            CHK_IsJctConnector.Checked = .isJctConnector

            TXT_Length.Text = ""
            ' IsListed is True only when the stored units matched a combo entry, and the length is
            ' shown only then and only if at least one segment exists. Only segment 1's length is
            ' displayed.
            IsListed = Change_ComboBox_ListIndex(CMB_Length, .LengthUnits, False, False, False)
            If IsListed And .NumLengthSegments > 0 Then TXT_Length.Text = ToSTR(.LengthSegmentLength(1))

            TXT_TotalK.Text = ""

            Call LoadMSTandFrictionData(FormPipeObj, True, -1)

            ' TempLossDataString always ends as either the pipe's loss string or "", never
            ' Nothing, because null and empty are both mapped to "".
            TempLossDataString = ""
            If .Losses > 0 Then
                TXT_TotalK.Text = ToSTR(.Losses)
            Else
                TXT_TotalK.Text = ""
            End If
            If Not String.IsNullOrEmpty(.PipeLossString) Then
                TempLossDataString = .PipeLossString
            Else
                TempLossDataString = ""
            End If

            ' Rows 1 to 7 of grid column 1 receive the fitting quantities, rounded by CInt. Zero
            ' or negative quantities leave their cells untouched.
            For Upstream = 1 To 7
                If .PipeEquivLengthTableQuantities(Upstream) > 0 Then
                    GRD_Equivalent_Lengths.set_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, Upstream, 1, CInt(.PipeEquivLengthTableQuantities(Upstream)))
                End If
            Next Upstream

            ' Index 0 holds the user-entered equivalent length rather than a fitting count, and it
            ' is shown with two decimals: 12.5 becomes "12.50" and 0.456 becomes "0.46".
            If .PipeEquivLengthTableQuantities(0) > 0 Then
                TXT_EquivLength_User.Text = Format(.PipeEquivLengthTableQuantities(0), "####0.00")
            End If

            ' Runs after the grid and user value are filled so the derived equivalent-length
            ' display reflects them.
            Call Update_Pipe_EquivLengths_In_Form()

            Call Change_ComboBox_ListIndex(CMB_EquivLengthUnits, .EquivLengthUnits, False, False, False)
            TGL_ShowEquivLengths.IsOn = .ShowEquivalentLengths

            ' Both branches select flow parameter type index 1. They differ only in whether the
            ' flow units and value are loaded or the value is cleared.
            If UnitsExist(.InitialFlowUnits) Then
                CMB_FlowParameterType.SelectedIndex = 1
                IsListed = Change_ComboBox_ListIndex(CMB_InitialFlowUnits, .InitialFlowUnits, False, False, False)
                TXT_InitialFlow.Text = ToSTR(.InitialFlow)
            Else
                CMB_FlowParameterType.SelectedIndex = 1
                TXT_InitialFlow.Text = ""
            End If

            'Load sizing constraints if available
            If IsAutomatedSizingUsedAny() Then
                ' Constraint names are matched against the freshly loaded list, and a name not
                ' found (index below 0) is skipped silently. The three select buttons are enabled
                ' only when the list has at least one item.
                Call PipeConstraints.LoadConstraintList(LST_Constraints, -2)
                For Upstream = 1 To .NumConstraints
                    Downstream = Find_ListBox_ListIndex(LST_Constraints, .ConstraintName(Upstream), False, False)
                    If Downstream >= 0 Then LST_Constraints.SetItemChecked(Downstream, True)
                Next Upstream
                BTN_SelectConstraint_All.Enabled = (LST_Constraints.Items.Count > 0)
                BTN_SelectConstraint_None.Enabled = (LST_Constraints.Items.Count > 0)
                BTN_SelectConstraint_Invert.Enabled = (LST_Constraints.Items.Count > 0)

                'Load size ranges (must be done before optimization flag is sent)
                Call LoadPipeSizeRangeList(LST_SizeRanges)

                ' The link combos must be populated before the Select Case below, because the link
                ' target is selected by searching them for the pipe's number-and-name text.
                Call LoadPipeLinkList(CMB_LinkToPipe)
                Call LoadPipeOptList(CMB_LinkDependentToPipe, -1)

                ' Both option frames are cleared so only the buttons chosen for this OptimizeFlag
                ' end up checked.
                Call ClearOptions(FRM_Sizing)
                Call ClearOptions(FRM_Cost)
                CHK_ZeroInitialCost.CheckState = System.Windows.Forms.CheckState.Unchecked

                ' OptimizeFlag values map as follows. 0 means no optimization and no cost. 1 means
                ' optimize without cost, using dependent design-case linking. 2 means no
                ' optimization with cost reported only. 5 means optimize with all costs. For 3 and
                ' any other value, WriteLog is called and the option frames stay cleared.
                Select Case .OptimizeFlag
                    Case 0
                        OPT_Optimize_DoNotOptimize.Checked = True
                        OPT_IncludeCost_DoNotInclude.Checked = True
                    Case 1
                        OPT_Optimize_Optimize.Checked = True
                        OPT_IncludeCost_DoNotInclude.Checked = True

                        'Size ranges are already loaded
                        If EmptyString(.PipeSizeRangeName) Then
                            'Do nothing
                        Else
                            ' The range is selected only when its name is found, so a stale range
                            ' name leaves the list unselected.
                            RangeIndex = Find_ListBox_ListIndex(LST_SizeRanges, .PipeSizeRangeName, False, False)
                            If RangeIndex >= 0 Then LST_SizeRanges.SetSelected(RangeIndex, True)
                        End If

                        ' Range materials are loaded only when the global OptimizeLevel exceeds 2.
                        If OptimizationData.OptimizeLevel > 2 Then
                            Call LoadPipeRangeMaterials()
                        End If

                        ' LinkData is converted to a pipe index. When that index is 0 or less, the
                        ' dependent design-case button is replaced by NoLink, and the dependent
                        ' combo is left unselected.
                        OPT_Linking_DependentDesignCase.Checked = True
                        Upstream = PipeIndexFromTag(.LinkData)
                        If Upstream > 0 Then
                            CMB_LinkDependentToPipe.SelectedIndex = Find_ComboBox_ListIndex(CMB_LinkDependentToPipe, PipeObj(Upstream).NumberAndName(False, 1, False), False, False)
                        Else
                            OPT_Linking_NoLink.Checked = True
                        End If

                    Case 2
                        OPT_Optimize_DoNotOptimize.Checked = True
                        OPT_IncludeCost_ReportOnly.Checked = True
                    Case 3
                        Call WriteLog()
                    Case 5
                        OPT_Optimize_Optimize.Checked = True
                        OPT_IncludeCost_All.Checked = True

                        ' Unlike case 1, SelectedIndex is assigned directly, so a name not found
                        ' (-1) clears the selection. When reached from NewPipeLoad, LoadFlag is
                        ' True, so the SelectedIndexChanged handler does not reload range
                        ' materials here.
                        If EmptyString(.PipeSizeRangeName) Then
                            'Do nothing
                        Else
                            'Size ranges are already loaded
                            LST_SizeRanges.SelectedIndex = Find_ListBox_ListIndex(LST_SizeRanges, .PipeSizeRangeName, False, False)

                        End If
                        If OptimizationData.OptimizeLevel > 2 Then
                            Call LoadPipeRangeMaterials()
                        End If

                        ' In this case LinkData is overloaded: -1 links to the basis, 0 means no
                        ' link, and any other value is a tag resolved to a pipe. An unresolvable
                        ' tag falls back to NoLink.
                        Select Case .LinkData
                            Case -1  'Link to basis
                                OPT_Linking_LinkBasis.Checked = True
                            Case 0 'Do not link
                                OPT_Linking_NoLink.Checked = True
                            Case Else  'Link to pipe number
                                OPT_Linking_LinkToPipe.Checked = True
                                Upstream = PipeIndexFromTag(.LinkData)
                                If Upstream > 0 Then
                                    CMB_LinkToPipe.SelectedIndex = Find_ComboBox_ListIndex(CMB_LinkToPipe, PipeObj(Upstream).NumberAndName(False, 1, False), False, False)
                                Else
                                    OPT_Linking_NoLink.Checked = True
                                End If
                        End Select

                        ' Any nonzero value checks the box. It was unchecked earlier, so zero
                        ' leaves it unchecked.
                        If .ZeroCostIfOptIsInitial <> 0 Then
                            CHK_ZeroInitialCost.CheckState = System.Windows.Forms.CheckState.Checked
                        End If

                    Case Else
                        Call WriteLog()
                End Select
            Else
                ' Without automated sizing, Optimize is never selected. Every flag except 0 shows
                ' cost as report-only, including the optimizing flags 1 and 5.
                Select Case .OptimizeFlag
                    Case 0
                        OPT_Optimize_DoNotOptimize.Checked = True
                        OPT_IncludeCost_DoNotInclude.Checked = True
                    Case 2
                        OPT_Optimize_DoNotOptimize.Checked = True
                        OPT_IncludeCost_ReportOnly.Checked = True
                    Case Else
                        OPT_Optimize_DoNotOptimize.Checked = True
                        OPT_IncludeCost_ReportOnly.Checked = True
                End Select
            End If

            Call FillPipeCostInfo(LST_CostsInfo, FormPipeObj)

            ' Exactly one of heat transfer or insulation data is loaded, depending on whether heat
            ' transfer is modeled.
            If IsHeatTransferModeled() Then
                Call LoadHeatTransferData(FormPipeObj)
            Else
                Call LoadInsulationData(FormPipeObj)
            End If

            Call LoadFillingDrainingData(FormPipeObj)

            ' Only 0 and 1 set an option. Any other value leaves both buttons in whatever state
            ' they already had.
            If .SpecialCondition = 0 Then
                OPT_SpecialCondition_None.Checked = True
            ElseIf .SpecialCondition = 1 Then
                OPT_SpecialCondition_Closed.Checked = True
            Else
                'No other special condition
            End If

            ' All four display boxes are unchecked first, then each is checked when
            ' IsTextShownOnWksp reports True for its argument 1, 2, 4 or 8.
            CHK_DisplayNumber.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHK_DisplayName.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHK_DisplaySize.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHK_DisplaySchedule.CheckState = System.Windows.Forms.CheckState.Unchecked
            If .IsTextShownOnWksp(1) Then
                CHK_DisplayNumber.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If .IsTextShownOnWksp(2) Then
                CHK_DisplayName.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If .IsTextShownOnWksp(4) Then
                CHK_DisplaySize.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If .IsTextShownOnWksp(8) Then
                CHK_DisplaySchedule.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            ' A negative thickness means the workspace default. Otherwise the combo index is
            ' thickness minus 1, so thickness 3 selects index 2, and the sample line height is set
            ' to the same value.
            If .PipeThickness < 0 Then
                OPT_SizeDefaults_Workspace.Checked = True
            Else
                OPT_SizeDefaults_Customize.Checked = True
                CMB_PipeThickness.SelectedIndex = .PipeThickness - 1
                Lin_Sample.Height = .PipeThickness
            End If

            'Set user-specified color
            If .PipeColor = System.Drawing.Color.Empty Then
                OPT_ColorDefaults_Workspace.Checked = True
            Else
                OPT_ColorDefaults_Customize.Checked = True
                LBL_PipeColor.BackColor = .PipeColor
            End If

            ' Each design factor defaults to "1" when the stored value is zero or negative.
            If (.DesignFactor(diaChangeEnum.diaInput) > 0) Then
                TXT_DesignFactorPipe.Text = ToSTR(.DesignFactor(diaChangeEnum.diaInput))
            Else
                TXT_DesignFactorPipe.Text = "1"
            End If

            If (.DesignFactorLosses > 0) Then
                TXT_DesignFactorPipeLosses.Text = ToSTR(.DesignFactorLosses)
            Else
                TXT_DesignFactorPipeLosses.Text = "1"
            End If

            If (.DesignFactorHeatTransfer > 0) Then
                TXT_DesignFactorHeatTransfer.Text = ToSTR(.DesignFactorHeatTransfer)
            Else
                TXT_DesignFactorHeatTransfer.Text = "1"
            End If

            'Load scaling factor
            If (.ScalingFactor(diaChangeEnum.diaInput) > 0) Then
                CHK_Scaling.CheckState = System.Windows.Forms.CheckState.Checked
                TXT_ScalingFactor.Text = ToSTR(.ScalingFactor(diaChangeEnum.diaInput))
            Else
                CHK_Scaling.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' Counts of 1 or less, including 0, display as "1".
            If .NumParallelPipes > 1 Then
                TXT_ParallelPipes.Text = ToSTR(.NumParallelPipes)
            Else
                TXT_ParallelPipes.Text = "1"
            End If

            'Changed to not be available at all if cavitation model is filling/draining
            If TransientControl.CavitationModel <> cavitationModelEnum.cavitationModelFillingDraining Then
                If .PartialFullPct < 0 Then
                    CHK_PartiallyFull.CheckState = System.Windows.Forms.CheckState.Unchecked
                Else
                    CHK_PartiallyFull.CheckState = System.Windows.Forms.CheckState.Checked
                    TXT_PartiallyFull.Text = ToSTR(.PartialFullPct)
                End If
            End If

            'Load and save the design alert set IDs
            NumSaveDAIDs = .NumDesignAlerts
            ' The array is sized 0 to N and filled from 1, so index 0 is unused. The saved copy
            ' keeps the pipe's alert IDs separate from the list that is rebuilt next.
            ReDim SaveDAIDs(NumSaveDAIDs)
            For TableRow = 1 To .NumDesignAlerts
                SaveDAIDs(TableRow) = .DesignAlertSetID(TableRow)
            Next TableRow

            ' Rebuilding the checked list clears any checks, so the pipe's alerts are re-checked
            ' in the loop that follows.
            Call DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 2, False)

            'Now select them again
            For TableRow = 1 To FormPipeObj.NumDesignAlerts
                ' Only alerts with version 2 or higher are re-checked, matched by their set ID
                ' stored in the list's item data. IDs not found in the list are skipped.
                If FormPipeObj.DesignAlertVersion(TableRow) >= 2 Then
                    TempColumn = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, FormPipeObj.DesignAlertSetID(TableRow))
                    If TempColumn >= 0 Then
                        LST_DesignAlerts.SetItemChecked(TempColumn, True)

                    End If
                End If
            Next TableRow

            ' Wavespeed, restraint and soil rigidity data are loaded only for waterhammer
            ' transient analysis. A WavespeedSource other than 0 or 1 leaves both option buttons
            ' unchanged.
            If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
                Select Case .WavespeedSource
                    Case 0
                        OPT_Wavespeed_User.Checked = True
                    Case 1
                        OPT_Wavespeed_Calculated.Checked = True
                End Select

                IsListed = Change_ComboBox_ListIndex(CMB_RockSoilModRigidityUnits, .RockSoilRigidityUnits, False, False, False)
                If IsListed And .RockSoilRigidity > 0 Then
                    TXT_RockSoilModRigidity.Text = ToSTR(.RockSoilRigidity)
                Else
                    TXT_RockSoilModRigidity.Text = ""
                End If

                ' Unlike the neighbouring fields, zero is displayed here, because the test is >=
                ' 0. Only negative values blank the box.
                If .BuriedPipePercentWavespeedIncreased >= 0 Then
                    TXT_WavespeedIncrease.Text = ToSTR(.BuriedPipePercentWavespeedIncreased)
                Else
                    TXT_WavespeedIncrease.Text = ""
                End If

                IsListed = Change_ComboBox_ListIndex(CMB_WavespeedUnits, .WavespeedUnits, False, False, False)
                If IsListed And .Wavespeed > 0 Then
                    TXT_Wavespeed.Text = ToSTR(.Wavespeed)
                Else
                    TXT_Wavespeed.Text = ""
                End If

                If .RestraintValue > 0 Then
                    TXT_C1.Text = ToSTR(.RestraintValue)
                Else
                    TXT_C1.Text = ""
                End If
                ' Clearing to -1 first makes the next assignment a real change even when the
                ' target index equals the previous selection. If the restraint type is not found,
                ' the combo can also end up with no selection.
                CMB_RestraintType.SelectedIndex = -1
                CMB_RestraintType.SelectedIndex = CMB_RestraintType.RENVEVIAListGetIndex(.RestraintType)
            End If

            TXT_Notes.Text = AddNotesCRLF(.Notes, "", True)
            ' The notes tab is marked according to whether any notes text was loaded.
            Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)

            ' An angle greater than 0 turns the special loss on, and MomentumMixingLossUpstream
            ' chooses between the two upstream methods. A zero or negative angle selects None, and
            ' the angle text box is not changed.
            If PipeStaticPressureBoundaryAvailable Then
                If .StaticBoundaryAngle > 0 Then
                    If .MomentumMixingLossUpstream Then
                        OPT_UpstreamSpecialLoss_UseMomentumMix.Checked = True
                    Else
                        OPT_UpstreamSpecialLoss_UseStaticPress.Checked = True
                    End If
                    TXT_AngleUpstream.Text = ToSTR(.StaticBoundaryAngle)
                Else
                    OPT_UpstreamSpecialLoss_None.Checked = True
                End If

                'Downstream
                If .StaticBoundaryAngleDownstream > 0 Then
                    CHK_UseStaticDownstream.CheckState = System.Windows.Forms.CheckState.Checked
                    TXT_AngleDownstream.Text = ToSTR(.StaticBoundaryAngleDownstream)
                Else
                    CHK_UseStaticDownstream.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
            '-------------------------------
            'Check to see if additional loss data exists on other tabs and highlight
            '-------------------------------
        End With

        ' These run after all controls are filled, because each inspects the loaded values to
        ' decide whether its tab should be highlighted.
        CheckHeatTransferOnTab()
        CheckInsulationOnTab()
        CheckDesignAlertsOnTab()
        CheckFillingDrainingOnTab()
        CheckAdditionalLossesOnTab()
        CheckOptionalDataOnTab()

    End Sub

    ''' <summary>
    ''' Rebuilds the three-column elevation grid. Rows are a header plus intermediate count + 1
    ''' points, so 3 intermediate elevations give 5 rows with points numbered 1 to 4 in column 0.
    ''' </summary>
    Private Sub LoadElevGridHeader()

        Dim J, I As Integer

        With GRD_PipeElev

            .Cols = 3

            ' When an elevation table is being imported, the grid's row count is already set, and
            ' the combo is instead synced to it (Rows - 2).
            If ImportingElevationTable Then
                Call FillIntermediateElevationsCombobox()
                CMB_NumIntermediateElevations.RENVEVIAListSetSelectedItem((GRD_PipeElev.Rows - 2).ToString, True)
            Else
                .Rows = (CInteger((CMB_NumIntermediateElevations.Text), False)) + 2
            End If

            .set_TextMatrix(0, 0, "")
            Call UpdateElevGridHeaderRowOnly()

            'We want to clear out old data
            If Not ImportingElevationTable Then
                ' Running the units-changed handler clears existing elevation data. It is skipped
                ' during import so the imported rows survive.
                CMB_ElevationUnits_SelectedIndexChanged(CMB_ElevationUnits, New System.EventArgs)
            End If

            For J = 0 To .Cols - 1
                ' Fixed columns and data columns receive different alignment settings. Every
                ' column's fixed-row cell gets the same alignment.
                .set_FixedAlignment(J, CType(5, C1.Win.C1FlexGrid.Classic.AlignmentSettings)) 'fixed row alignment
                If J < .FixedCols Then
                    .set_ColAlignment(J, CType(5, C1.Win.C1FlexGrid.Classic.AlignmentSettings))
                Else
                    .set_ColAlignment(J, CType(8, C1.Win.C1FlexGrid.Classic.AlignmentSettings))
                End If
            Next J
            For I = 1 To .Rows - 1
                .set_TextMatrix(I, 0, ToSTR(I)) 'Fill elevation number
            Next I

            ' The header row and column 0 are shaded as buttons, rows 1 to Rows - 2 are white, and
            ' the last row is wheat. With 5 rows, rows 1 to 3 are white and row 4 is wheat.
            Call SetGridCellColor(GRD_PipeElev, System.Drawing.SystemColors.ButtonFace, 0, 0, 0, .Cols - 1)
            Call SetGridCellColor(GRD_PipeElev, System.Drawing.SystemColors.ButtonFace, 0, 0, .Rows - 1, 0)
            Call SetGridCellColor(GRD_PipeElev, System.Drawing.Color.White, 1, 1, .Rows - 2, .Cols - 1)
            Call SetGridCellColor(GRD_PipeElev, System.Drawing.Color.Wheat, .Rows - 1, 1, .Rows - 1, .Cols - 1)

        End With

        ' Column widths are sized only after headers and numbers are written, so their text is
        ' measured.
        Call SizeGridGeneric(GRD_PipeElev, 10, 0, False, False)

    End Sub

    ''' <summary>
    ''' Rewrites only the column 1 caption, choosing point-to-point or cumulative wording from
    ''' OPT_PointToPoint and appending the current length units in parentheses. Grid contents are
    ''' left intact.
    ''' </summary>
    Private Sub UpdateElevGridHeaderRowOnly()

        With GRD_PipeElev
            If OPT_PointToPoint.Checked Then
                .set_TextMatrix(0, 1, "Point to Point" & vbNewLine & "Length " & AddParen(CMB_Length.Text, False))
            Else
                .set_TextMatrix(0, 1, "Total Length" & vbNewLine & "To Point " & AddParen(CMB_Length.Text, False))
            End If
        End With

    End Sub

    ''' <summary>
    ''' Fills CMB_Material with the pipe materials list.
    ''' </summary>
    Private Sub LoadUserMats()

        Call LoadPipeMaterialsIntoList(CMB_Material, True, False, False)

    End Sub

    ''' <summary>
    ''' Double-clicking the color swatch behaves exactly like clicking BTN_SetColors.
    ''' </summary>
    Private Sub LBL_PipeColor_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles LBL_PipeColor.DoubleClick
        Call BTN_SetColors_Click(BTN_SetColors, New System.EventArgs())
    End Sub

    Private Sub LST_SizeRanges_SelectedIndexChanged(eventSender As Object, eventArgs As System.EventArgs) Handles LST_SizeRanges.SelectedIndexChanged

        If EXE_Mode Then On Error Resume Next

        ' Selections made while the form is loading must not reload materials, because
        ' LoadPipeData handles that itself.
        If LoadFlag Then Exit Sub

        Call LoadPipeRangeMaterials()

    End Sub

    ''' <summary>
    ''' Opens the losses window only when BTN_Losses is enabled, so a disabled losses button also
    ''' blocks this shortcut.
    ''' </summary>
    Private Sub LST_Summary_DoubleClick(eventSender As Object, eventArgs As System.EventArgs)

        If BTN_Losses.Enabled Then
            Call BTN_Losses_Click(BTN_Losses, New System.EventArgs())
        End If

    End Sub

    ''' <summary>
    ''' Entry point for showing a pipe. It captures the highlight state, raises LoadFlag and copies
    ''' the pipe into FormPipeObj. It then fills units, lists and data, applies read-only or
    ''' navigation restrictions, restores highlighting and finally clears LoadFlag.
    ''' </summary>
    Private Sub NewPipeLoad()

        If EXE_Mode Then On Error Resume Next

        ' The highlight state is read before loading and reapplied only after the controls are
        ' filled.
        Dim NeedToHighlightAfterLoad As Integer

        Dim SaveToNode, SaveFromNode As Integer

        'Do not highlight junctions during load as it can cause problems with toggle high beeing out of sync
        NeedToHighlightAfterLoad = CheckHighlight()

        ' Stays True until the load finishes, so event handlers fired by programmatic changes exit
        ' early.
        LoadFlag = True
        BTN_Cancel.Enabled = True
        ' Index 0 takes the global-edit layout: the number and connection labels are blanked and
        ' disabled. FormPipeObj is still copied from PipeObj(0).
        If CurrentPipeIndex = 0 Then 'Assume if pipe index is zero it is a new pipe
            Call SetGlblEdt()
            FormPipeObj.CopyMeFrom(PipeObj(CurrentPipeIndex), 1)
        Else
            ' Connected junctions are refreshed on the stored pipe before it is copied, so the
            ' copied upstream and downstream labels are current.
            Call PipeObj(CurrentPipeIndex).SetConnectedJcts(True, False, False)
            FormPipeObj.CopyMeFrom(PipeObj(CurrentPipeIndex), 1)

            TXT_PipeNumber.Text = ToSTR((FormPipeObj.Number))
            FormPipeObj.PipeIndex = CurrentPipeIndex

            ' SaveToNode holds the upstream label and SaveFromNode the downstream label. A label
            ' of 0 or less is shown as "None".
            SaveToNode = FormPipeObj.UpstreamJctLabel
            SaveFromNode = FormPipeObj.DownstreamJctLabel
            If SaveToNode > 0 Then
                LBL_ConnectedJct_Upstream.Text = ToSTR(SaveToNode)
            Else
                LBL_ConnectedJct_Upstream.Text = "None"
            End If
            If SaveFromNode > 0 Then
                LBL_ConnectedJct_Downstream.Text = ToSTR(SaveFromNode)
            Else
                LBL_ConnectedJct_Downstream.Text = "None"
            End If
        End If
        CHK_IsJctConnector.Checked = FormPipeObj.isJctConnector
        Call Load_Units()  'Units may not exist but will get reloaded below

        ' Only two entries, Upstream (1) and Downstream (2), are added between BindStart and
        ' BindEnd, and item 1 is selected as the default.
        With CMB_RefPressureUpDown
            .BindStart()
            .RENVEVIAListAdd("Upstream", 1)
            .RENVEVIAListAdd("Downstream", 2)
            .BindEnd()
            .RENVEVIAListSetSelectedItem(1, True)
        End With

        Call LoadOtherPipeNums()
        ' Runs after Load_Units and LoadOtherPipeNums so the combos it searches are already
        ' populated.
        Call LoadPipeData()
        Call LoadAddLossLocal()

        'Eliminate ability to update some fields for SS analysis
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            TXT_WallThickness.BackColor = System.Drawing.SystemColors.Control
            TXT_ModulusElasticity.BackColor = System.Drawing.SystemColors.Control
            TXT_PoissonRatio.BackColor = System.Drawing.SystemColors.Control
        End If

        ' Data review use and read-only scenarios both get the read-only layout. The no-jump usage
        ' keeps editing but disables navigation.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Then
            'Setup as read only
            Call SetupReadOnly()
        ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            Call SetupReadOnly()
        ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            'Pipe_Prev and Next navigation not available
            'This is used for scenario manager where navigation to individual junction types would be cumbersome
            BTN_Jump.Enabled = False
        End If
        CloseFormFlag = False

        ' HighlightOn is set from the state captured before loading, then the F2 key handler is
        ' invoked to apply it.
        HighlightOn = (NeedToHighlightAfterLoad <> 0)
        Call PipeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

        DiameterChangeFlag = False

        ' Cleared last, after every programmatic change, so later handler calls come only from
        ' user edits.
        LoadFlag = False

        'Set last created material
        If CMB_Material.Text = "(User Specified)" And String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
            ' Runs after LoadFlag is cleared. Only a user-specified material with a blank inner
            ' diameter takes the last material's data.
            Call SetLastMaterialData()
        End If

        Call UpdatePipeFillingInterface()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Read-only layout: OK is hidden, Cancel becomes Close, same-as and navigation controls are
    ''' disabled, and the read-only label takes OK's position.
    ''' </summary>
    Private Sub SetupReadOnly()

        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        BTN_SameAsPrev.Visible = False

        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Used when CurrentPipeIndex is 0: the number, navigation and junction-connection controls are
    ''' disabled, and both junction labels read "None".
    ''' </summary>
    Private Sub SetGlblEdt()

        TXT_PipeNumber.Text = ""
        TXT_PipeNumber.Enabled = False
        LBL_PipeNumber.Enabled = False
        BTN_Jump.Enabled = False
        BTN_SameAsPrev.Enabled = False
        LBL_Upstream.Enabled = False
        LBL_Downstream.Enabled = False

        LBL_ConnectedJct_Upstream.Text = "None"
        LBL_ConnectedJct_Upstream.Enabled = False
        LBL_ConnectedJct_Downstream.Text = "None"
        LBL_ConnectedJct_Downstream.Enabled = False

    End Sub

    Private Sub SetListTabs()

        Dim tabs(2) As Integer
        Dim Result As Integer

        If EXE_Mode Then On Error Resume Next

        ' Three tab positions in increasing order set the column stops for the summary list.
        tabs(0) = 300
        tabs(1) = 345
        tabs(2) = 385

        Result = SetTabStopsInRENVEVIAListBox(LST_Summary, tabs)

    End Sub

    Private Sub ToggleHighlightTwice()

        ' Does nothing during a load, which keeps highlight handling out of sync-sensitive load
        ' steps.
        If LoadFlag Then Exit Sub

        PipeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        PipeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

    End Sub

End Class
