' Fills the tank junction editor from the junction object FormJctObj and its JTank data. LoadUnits
' fills the unit and fluid combos and LoadInitiallyKnownParametersComboBox fills the
' known-initially list; Load_TankData then blanks the inputs and copies stored values into text
' boxes, option buttons, the pipe connection grid, the transient grids, the event controls and the
' design alert list. Most numeric values are shown only when their saved unit is found in the
' matching combo, so a unit miss leaves the box blank instead of showing a number against the
' wrong unit. Transient and event controls are filled only when XTSEnabled is set, and the
' finite-tank options only under the product check on GetAppNumber. The shared junction loader and
' the tab indicator checks run last, after every control holds its loaded value.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EstimatorDotNetStandard
Imports DevExpress.XtraCharts
Imports Northwoods.Go
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads FormJctObj into the controls, but also writes back to FormJctObj.JTank when it clamps
    ''' negative transient option codes to zero, so loading changes the model in that one respect.
    ''' When EXE_Mode is set, any runtime error is skipped and execution resumes at the next
    ''' statement, so a failure in one section leaves that control partly filled instead of stopping
    ''' the whole load.
    ''' </summary>
    Private Sub Load_TankData()
        ' This subroutine loads the tank data into the form.
        ' Initialize variables
        If EXE_Mode Then On Error Resume Next

        ' Index is reused: first as the pipe grid row, then as the transient number (0 or 1), then
        ' as the event number (0 or 1).
        Dim Index As Integer
        ' PipeIndex is also reused later to hold the position found in the transient model combo.
        Dim PipeIndex As Integer
        ' SelIndex holds positions returned by RENVEVIAListGetIndex and
        ' Find_ListBox_ItemData_ListIndex; the code treats a negative result as not found and
        ' never selects it.
        Dim SelIndex As Integer
        Dim i As Integer, j As Integer

        ' Clear current values
        Me.GRD_TransientData_FirstTransient.Clear(ClearFlags.Content)
        ' Only cell content is cleared, so grid layout stays; the row count for each transient
        ' grid is set later from its point count.
        Me.GRD_TransientData_SecondTransient.Clear(ClearFlags.Content)

        SetupJctName(Me)

        ' Every input is blanked or unchecked before filling, so a value whose unit or option
        ' isn't matched below stays empty instead of keeping data from a junction shown earlier.
        Me.TXT_LiquidElevation.Text = ""
        Me.TXT_SurfacePressure.Text = ""
        Me.CHK_UpdateDensity.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.TXT_LiquidTemperature.Text = ""
        Me.TXT_LiquidDensity.Text = ""
        Me.TXT_TankArea.Text = ""
        Me.TXT_TankBottom.Text = ""
        Me.TXT_TankHeight.Text = ""
        ' Clears text only in scrollable cells, so the fixed header cells of the volume grid keep
        ' their captions.
        Me.GRD_TankVolume.Clear(ClearWhereSettings.flexClearScrollable, ClearWhatSettings.flexClearText)
        Me.TXT_Polytropic.Text = ""
        Me.CHK_MaxPressure.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.CHK_MinPressure.CheckState = System.Windows.Forms.CheckState.Unchecked


        Dim MaxNodeIndex As Integer
        ' Starts as the current number of data rows; only the FillGrid branch recomputes it, and
        ' only that branch passes it on to SizeGrid.
        If GRD_PipeData.Rows > 1 Then MaxNodeIndex = GRD_PipeData.Rows - 1
        ' Focus tracking is reset to the origin cell because the pipe grid may be rebuilt below.
        ColOnFocus = 0
        RowOnFocus = 0
        With GRD_PipeData
            ' When FillGrid is set, the grid is rebuilt with a header row plus one row per pipe.
            ' Example: a junction with 3 pipes gets Rows = 4 and MaxNodeIndex = 3; a junction with
            ' no pipes still gets Rows = 2 while MaxNodeIndex stays 0; the global junction
            ' (CurrentJctIndex 0) always gets one data row and MaxNodeIndex = 1.
            If FillGrid Then
                .Rows = 1
                .Cols = 4
                If CurrentJctIndex > 0 Then
                    MaxNodeIndex = FormJctObj.NumberOfPipes
                    If MaxNodeIndex >= 1 Then
                        .Rows = MaxNodeIndex + 1
                    Else
                        .Rows = 2
                    End If
                Else
                    MaxNodeIndex = 1
                    .Rows = MaxNodeIndex + 1
                End If
            End If
        End With

        ' Reset first so only a junction with a custom name holds a snapshot; the snapshot is
        ' taken from JTank.BuildJctTypeData(True) after SetCustomCombo has set the custom combo.
        Me.OriginalCustomData = ""
        If Not EmptyString(FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            Me.OriginalCustomData = FormJctObj.JTank.BuildJctTypeData(True)
        End If

        ' Set elevation parameters
        With FormJctObj
            ' Change_ComboBox_ListIndex reports whether the saved unit was selected; the elevation
            ' text is written only when it was.
            If Change_ComboBox_ListIndex(Me.CMB_ElevationUnits, .ElevationUnits, False, False, False) Then
                Me.TXT_Elevation.Text = ToSTR(.Elevation)
            End If
            ' The suffix is appended to the frame's current caption when the acceleration source
            ' is Distance.
            If ComponentData.SystemData.AccelerationSource = FlowAndTransientCommon.DynamicCommon.AccelerationSource.Distance Then
                Me.FRM_Elevation.Text = Me.FRM_Elevation.Text & " (Distance to Centerline)"
            End If
        End With

        'Find which parameters are known
        With FormJctObj.JTank
            Me.TXT_TankPressure.Text = ""
            ' Same rule as elevation: the pressure is shown only if its saved unit was found in
            ' the combo.
            If Change_ComboBox_ListIndex(Me.CMB_TankPressureUnits, .SurfacePressureUnits, False, False, False) Then
                Me.TXT_TankPressure.Text = ToSTR(.SurfacePressure)
            End If
            ' A HeatType matching neither constant leaves both heat option buttons in their
            ' current state.
            Select Case .HeatType
                Case HeatTypeConstants.Temperature
                    Me.OPT_HeatType_Temperature.Checked = True
                Case HeatTypeConstants.Enthalpy
                    Me.OPT_HeatType_Enthalpy.Checked = True
            End Select
            Me.TXT_TankTemperature.Text = ""
            If Change_ComboBox_ListIndex(Me.CMB_TankTemperatureUnits, .TemperatureUnits, False, False, False) Then
                Me.TXT_TankTemperature.Text = ToSTR(.Temperature)
            End If
            ' Finite-tank settings are read only when GetAppNumber returns the first product code
            ' tested, or the second one with XTSEnabled; in every other case the else branch
            ' forces the infinite reservoir, known initial conditions and adiabatic defaults.
            ' TankType 0 selects the infinite reservoir and any other value selects the finite
            ' closed tank.
            If GetAppNumber("") = RENVEVIA_ProductCode.RENVEVIA_Estimator OrElse (GetAppNumber("") = RENVEVIA_ProductCode.RENVEVIA_Arrow AndAlso XTSEnabled) Then
                If .TankType = 0 Then
                    Me.OPT_ReservoirModel_InfiniteReservoir.Checked = True
                Else
                    Me.OPT_ReservoirModel_FiniteClosed.Checked = True
                End If
                Me.TXT_InitialVolume.Text = ""
                If Change_ComboBox_ListIndex(Me.CMB_InitialVolumeUnits, .InitialTankVolume_Units, False, False, False) Then
                    ' Assigned without ToSTR; Option Strict Off converts the value implicitly, so
                    ' its formatting can differ from the other boxes.
                    Me.TXT_InitialVolume.Text = .InitialTankVolume
                End If

                If .KnownInitialConditions Then
                    Me.OPT_InitialCondition_Known.Checked = True
                Else
                    Me.OPT_InitialCondition_SS.Checked = True
                End If

                ' A thermodynamic type matching none of the three cases leaves those option
                ' buttons as they are.
                Select Case .FiniteTankThermodynamics
                    Case Tank.FiniteTankThermodynamicType.Adiabatic
                        Me.OPT_ThermoAdiabatic.Checked = True
                    Case Tank.FiniteTankThermodynamicType.Isothermal
                        Me.OPT_ThermoIsothermal.Checked = True
                    Case Tank.FiniteTankThermodynamicType.KnownHeatAndVolume
                        Me.OPT_ThermoHeatVol.Checked = True
                End Select
                ' The return value is ignored because no value box is tied to the heat units here;
                ' only the combo selection matters.
                Change_ComboBox_ListIndex(Me.CMB_HeatUnits, .FiniteTankHeat_Units, False, False, False)
            Else
                Me.OPT_ReservoirModel_InfiniteReservoir.Checked = True
                Me.OPT_InitialCondition_Known.Checked = True
                Me.OPT_ThermoAdiabatic.Checked = True
            End If

            ' Find tank fluid and set combo box to that fluid
            If Not EmptyString(.FluidName) Then
                ' A blank fluid name leaves the fluid combo unchanged.
                Change_ComboBox_ListIndex(Me.CMB_TankFluid, .FluidName, False, False, False)
            End If

            'Tank energy and concentration balancing
            If .BalanceEnergy = BalanceToggle._True Then
                ' Only BalanceToggle._True checks the box; any other stored value unchecks it, and
                ' the concentration flag below follows the same rule.
                Me.CHK_BalanceTankEnergy.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                Me.CHK_BalanceTankEnergy.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If .BalanceConcentration = BalanceToggle._True Then
                Me.CHK_BalanceTankConcentration.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                Me.CHK_BalanceTankConcentration.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            'Load INCLUDE IN COSTING
            ClearOptions(Me.FRM_Sizing)
            ' ClearOptions runs first, so an OptimizeFlag matching none of the three cases leaves
            ' no costing option checked.
            Select Case .OptimizeFlag
                Case IncludeInCostConstants.DoNotInclude
                    Me.OPT_IncludeCost_DoNotInclude.Checked = True
                Case IncludeInCostConstants.IncludeInTotalCost
                    Me.OPT_IncludeCost_All.Checked = True
                Case IncludeInCostConstants.CostReportOnly
                    Me.OPT_IncludeCost_CostReportOnly.Checked = True
            End Select

            'Load Costs Info
            FillJctCostInfo(Me.LST_CostsInfo, FormJctObj)

        End With

        If FillGrid Then
            If CurrentJctIndex = 0 Then 'Global Junction
                With Me.GRD_PipeData
                    ' The global junction shows a single row standing for all pipes, with
                    ' direction "In".
                    .TextMatrix(1, 0) = "All"
                    .TextMatrix(1, 1) = "In"
                End With
                Index = 1
            Else
                With Me.GRD_PipeData
                    ' RowData keeps the absolute pipe number and the sign of PipeNumber gives the
                    ' direction. Example: PipeNumber(2) = -7 gives row 2 the text "7" and "Out",
                    ' with RowData 7.
                    For Index = 1 To .Rows - 1
                        ' Get information about this junction
                        .RowData(Index) = System.Math.Abs(FormJctObj.PipeNumber(Index))
                        .TextMatrix(Index, 0) = ToSTR(System.Math.Abs(FormJctObj.PipeNumber(Index)))
                        If FormJctObj.PipeNumber(Index) > 0 Then
                            .TextMatrix(Index, 1) = "In"
                        Else
                            .TextMatrix(Index, 1) = "Out"
                        End If
                        ' If PipeIndexFromTag returns 0, both loss columns are forced to "0";
                        ' otherwise K_In and K_Out are read by the same row index, and any value
                        ' not above zero is shown as "0" (a K_In of -1 displays "0").
                        PipeIndex = PipeIndexFromTag(FormJctObj.PipeNumber(Index))

                        If PipeIndex = 0 Then
                            .Col = 2
                            .TextMatrix(Index, 2) = "0"
                            .TextMatrix(Index, 3) = "0"
                        Else
                            .Row = Index
                            If FormJctObj.JTank.K_In(Index) > 0 Then
                                .TextMatrix(Index, 2) = ToSTR(FormJctObj.JTank.K_In(Index))
                            Else
                                .TextMatrix(Index, 2) = "0"
                            End If

                            If FormJctObj.JTank.K_Out(Index) > 0 Then
                                .TextMatrix(Index, 3) = ToSTR(FormJctObj.JTank.K_Out(Index))
                            Else
                                .TextMatrix(Index, 3) = "0"
                            End If
                        End If
                    Next
                    .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
                End With
            End If
            ' Sized from the pipe count worked out above, for example 3 for a junction with three
            ' pipes.
            SizeGrid(MaxNodeIndex)
        End If

        'Name and Number
        If FormJctObj.ShowNameNum = NumberAndName.Number_Only Then
            ' A ShowNameNum other than the three tested values leaves both display checkboxes in
            ' their current state.
            Me.CHK_DisplayNumber.Checked = True
            Me.CHK_DisplayName.Checked = False
        ElseIf FormJctObj.ShowNameNum = NumberAndName.Name_Only Then
            Me.CHK_DisplayNumber.Checked = False
            Me.CHK_DisplayName.Checked = True
        ElseIf FormJctObj.ShowNameNum = NumberAndName.Display_Both Then
            Me.CHK_DisplayNumber.Checked = True
            Me.CHK_DisplayName.Checked = True
        End If

        With cCMB_IconSize
            ' The size list is rebuilt on every load between BindStart and BindEnd; each
            ' percentage label is paired with the size code that ImageSize is later matched
            ' against.
            .BindStart()
            .RENVEVIAListAdd("200%", 4)
            .RENVEVIAListAdd("150%", 5)
            .RENVEVIAListAdd("100%", ProductCodeConstants.LargeIcon)
            .RENVEVIAListAdd("75%", ProductCodeConstants.MediumIcon)
            .RENVEVIAListAdd("50%", ProductCodeConstants.SmallIcon)
            .RENVEVIAListAdd("25%", ProductCodeConstants.XSmallIcon)
            .BindEnd()
        End With
        'Icon Transform Scale
        If FormJctObj.ImageSize < 0 Then
            ' A negative ImageSize means the default icon size; the label and combo are enabled
            ' only in the else branch, where a stored size is selected.
            Me.CHK_DefaultIconSize.Checked = True
        Else
            Me.CHK_DefaultIconSize.Checked = False
            Me.LBL_IconSize.Enabled = True
            Me.CMB_IconSize.Enabled = True
            ' RENVEVIAListGetIndex finds the item whose stored value equals ImageSize, so a size
            ' code not in the list above gives no valid index.
            Me.CMB_IconSize.SelectedIndex = Me.CMB_IconSize.RENVEVIAListGetIndex(CInt(FormJctObj.ImageSize))
        End If

        'Load Design Factor
        If FormJctObj.JctType <> 11 And FormJctObj.JctType <> 19 Then
            ' For JctType 11 or 19 the design factor box is not written and keeps its current
            ' text.
            Me.TXT_DesignFactorJct.Text = ToSTR(FormJctObj.DesignFactor)
        End If

        'Notes
        Me.TXT_Notes.Text = AddNotesCRLF(FormJctObj.Notes, "", True)
        ' The notes tab is marked from the text actually loaded into the box.
        CheckNotesOnTab(Me.TAB_Notes, Me.TXT_Notes.Text)

        If XTSEnabled Then
            'TANK DYNAMIC DATA
            If Me.CMB_TransientModel.Items.Count <> 0 Then
                ' Looks up the stored transient model among the combo's values; if it isn't found,
                ' the first entry is selected. The Items.Count guard keeps an empty combo from
                ' being indexed.
                PipeIndex = Me.CMB_TransientModel.RENVEVIAListGetIndex((FormJctObj.JTank.TransientModel))
                If PipeIndex >= 0 Then
                    Me.CMB_TransientModel.SelectedIndex = PipeIndex
                Else
                    Me.CMB_TransientModel.SelectedIndex = 0
                End If
            End If

            ' Index 0 feeds the first transient grid and checkbox and index 1 the second; the same
            ' Index selects TransientData and RepeatTransient.
            For Index = 0 To 1
                Select Case Index
                    Case 0
                        With GRD_TransientData_FirstTransient
                            ' Determine if there will be more than 10 points and resets grid rows to that number so no
                            ' wasted spaces are shon at the bottom of the grid

                            Call ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient,
                                                      FormJctObj.JTank.TransientData(Index).NumDataPoints(), 1, True)


                            ' Rows 1 to NumDataPoints are filled, with time in column 1 and the
                            ' two Y series in columns 2 and 3; the row count was set just above
                            ' from the same NumDataPoints.
                            With FormJctObj.JTank.TransientData(Index)
                                For j = 1 To .NumDataPoints
                                    'Fill Transient Data Grid
                                    'set the x value in the grid
                                    If ComponentData.ParameterData.PreferredUnits(FlowAndTransientCommon.UnitsParameter.DYNAMIC_TIME) = .XUnits _
                                            Then
                                        ' The time is shown as stored when its units already match
                                        ' the preferred DYNAMIC_TIME units; otherwise it is
                                        ' multiplied by the conversion factor from XUnits to the
                                        ' preferred units. Example: an XValue of 2 with a factor
                                        ' of 60 is shown as 120 after FormatStandard.
                                        GRD_TransientData_FirstTransient.TextMatrix(j, 1) = ToSTR(.XValue(j))

                                    Else
                                        GRD_TransientData_FirstTransient.TextMatrix(j, 1) = FormatStandard(.XValue(j) *
                                            Units_Mod.GetConversionFactor(CInt(FlowAndTransientCommon.UnitsParameter.DYNAMIC_TIME), .XUnits,
                                                ComponentData.ParameterData.PreferredUnits(FlowAndTransientCommon.UnitsParameter.DYNAMIC_TIME)), True)
                                    End If
                                    'Set the % Value in the grid
                                    If .YValue(j, 1) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                        ' A Y value at or below GetSpecialOutputFlags(0, True) is
                                        ' shown as an empty cell instead of a number; column 3
                                        ' follows the same rule.
                                        GRD_TransientData_FirstTransient.TextMatrix(j, 2) = ToSTR(.YValue(j, 1))
                                    Else
                                        GRD_TransientData_FirstTransient.TextMatrix(j, 2) = ""
                                    End If

                                    If .YValue(j, 2) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                        GRD_TransientData_FirstTransient.TextMatrix(j, 3) = ToSTR(.YValue(j, 2))
                                    Else
                                        GRD_TransientData_FirstTransient.TextMatrix(j, 3) = ""
                                    End If
                                Next
                                'Set repeat transient for Transient 1 on first Transient tab
                                SetCheckBox(CHK_RepeatTransient_FirstTransient, FormJctObj.JTank.RepeatTransient(Index))

                            End With
                        End With
                    Case 1
                        With GRD_TransientData_SecondTransient
                            ' Determine if there will be more than 10 points and resets grid rows to that number so no
                            ' wasted spaces are shon at the bottom of the grid

                            Call ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient,
                                                      FormJctObj.JTank.TransientData(Index).NumDataPoints(), 1, True)


                            ' Same fill as the first transient, written to the second grid and
                            ' checkbox; a change to one branch needs the same change in the other.
                            With FormJctObj.JTank.TransientData(Index)
                                For j = 1 To .NumDataPoints
                                    'Fill Transient Data Grid
                                    'set the x value in the grid
                                    If ComponentData.ParameterData.PreferredUnits(FlowAndTransientCommon.UnitsParameter.DYNAMIC_TIME) = .XUnits _
                                            Then
                                        GRD_TransientData_SecondTransient.TextMatrix(j, 1) = ToSTR(.XValue(j))

                                    Else
                                        GRD_TransientData_SecondTransient.TextMatrix(j, 1) = FormatStandard(.XValue(j) *
                                            Units_Mod.GetConversionFactor(CInt(FlowAndTransientCommon.UnitsParameter.DYNAMIC_TIME), .XUnits,
                                                ComponentData.ParameterData.PreferredUnits(FlowAndTransientCommon.UnitsParameter.DYNAMIC_TIME)), True)
                                    End If
                                    'Set the % Value in the grid
                                    If .YValue(j, 1) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                        GRD_TransientData_SecondTransient.TextMatrix(j, 2) = ToSTR(.YValue(j, 1))
                                    Else
                                        GRD_TransientData_SecondTransient.TextMatrix(j, 2) = ""
                                    End If

                                    If .YValue(j, 2) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                                        GRD_TransientData_SecondTransient.TextMatrix(j, 3) = ToSTR(.YValue(j, 2))
                                    Else
                                        GRD_TransientData_SecondTransient.TextMatrix(j, 3) = ""
                                    End If
                                Next

                                'Set repeat transient for Transient 2 on second Transient tab
                                SetCheckBox(CHK_RepeatTransient_SecondTransient, FormJctObj.JTank.RepeatTransient(Index))
                            End With
                        End With

                End Select
            Next


            'Type of absolute value
            With FormJctObj.JTank
                ' Negative codes are clamped to 0 and written back to JTank before the option
                ' buttons are set, so loading changes these stored values.
                If .PctDependentValues < 0 Then .PctDependentValues = 0
                If .TransientSpecialCondition < 0 Then .TransientSpecialCondition = 0
                If .AbsoluteTime < 0 Then .AbsoluteTime = 0

                ' Options are cleared first, so a code matching no case below leaves none of that
                ' group's buttons checked.
                Call ClearOptions(Me.FRM_TransientData)
                Call ClearOptions(Me.FRM_ApplyTransient)
                Call ClearOptions(Me.FRM_Event)

                Select Case .PctDependentValues
                    Case AbsoluteTransientConstants.AbsoluteValues
                        Me.OPT_AbsoluteTransient_Absolute.Checked = True
                    Case AbsoluteTransientConstants.RelativeValues
                        Me.OPT_AbsoluteTransient_Relative.Checked = True
                End Select

                'Special Transient conditions
                Select Case .TransientSpecialCondition
                    Case TransientConditionConstants.None
                        Me.OPT_ApplyTransient_None.Checked = True
                    Case TransientConditionConstants.Ignore
                        Me.OPT_ApplyTransient_Ignore.Checked = True
                End Select

                ''START AT TIME OPTION BUTTONS
                Select Case .AbsoluteTime
                    Case StartTransientOnEventConstants.Time
                        Me.OPT_StartTransient_Time.Checked = True
                    Case StartTransientOnEventConstants.Single
                        Me.OPT_StartTransient_Single.Checked = True
                    Case StartTransientOnEventConstants.DualCyclic
                        Me.OPT_StartTransient_DualCyclic.Checked = True
                    Case StartTransientOnEventConstants.DualSequential
                        Me.OPT_StartTransient_DualSequential.Checked = True
                End Select

                'LOAD EVENT DATA
                For Index = 0 To 1
                    Select Case Index
                        Case 0 ' First event
                            'Load Event Parameters combo boxes
                            If .AbsoluteTime >= StartTransientOnEventConstants.Single Then
                                ' The first event is loaded only when AbsoluteTime is at least
                                ' Single; this relies on the numeric order of
                                ' StartTransientOnEventConstants, and any lower value leaves all
                                ' first-event controls untouched.
                                Call LoadEventsinCombo(Me.CMB_EventParameter_FirstEvent)
                                ' A negative EventParameter skips every first-event control,
                                ' including operator, value, locations and objects.
                                If .EventParameter(Index) >= 0 Then
                                    SelIndex = Me.CMB_EventParameter_FirstEvent.RENVEVIAListGetIndex(.EventParameter(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventParameter_FirstEvent.SelectedIndex = SelIndex
                                    End If
                                    ' When the parameter matched the first list entry, the
                                    ' multi-condition control kept in the frame's Tag gets an ID
                                    ' built from the operator, zero-padded to three digits:
                                    ' operator 7 gives "M007". The Tag must hold a
                                    ' TransEventMultiCondition_UC or the CType fails; an unmatched
                                    ' parameter (SelIndex -1) skips this.
                                    If SelIndex = 0 Then
                                        ' update the multi-condition id being displayed based on the first event
                                        CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(Index), "000")
                                    End If
                                    'Load Event Operator Combo Boxes
                                    SelIndex = Me.CMB_EventOperator_FirstEvent.RENVEVIAListGetIndex(.EventOperator(Index))
                                    ' For the three parameter kinds listed, an operator other than
                                    ' 2 that is missing from the list clears the combo and flags
                                    ' the event value box; an operator of 2 that is missing leaves
                                    ' the combo as it is.
                                    Select Case .EventParameter(Index)
                                        Case TransientEventConstants.JunctionTank, TransientEventConstants.NodeTank, TransientEventConstants.JunctionFlowinByNode
                                            '********
                                            'For JunctionTank, NodeTank and Junction_inFlowByNode events the operators have been changed from their previous availability. Therefore existing junctiontransient 
                                            ' with the following events set with the operators =, <, > will now lead to not found SelIndexes.  For now therefore, set the event combos to nothing
                                            ' and alert the user that the operator no longer exists for that parameter
                                            '********
                                            If .EventOperator(Index) <> 2 And SelIndex = -1 Then
                                                Me.CMB_EventOperator_FirstEvent.ResetText()
                                                Me.CMB_EventOperator_FirstEvent.SelectedIndex = -1
                                                Graphics.ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, System.Windows.Forms.ArrowDirection.Right, Nothing,
                                                "Operator previously selected no longer exists. Please select an available operator.")
                                            ElseIf SelIndex >= 0 Then
                                                Me.CMB_EventOperator_FirstEvent.SelectedIndex = SelIndex
                                            End If
                                        Case Else
                                            If SelIndex >= 0 Then
                                                Me.CMB_EventOperator_FirstEvent.SelectedIndex = SelIndex
                                            End If
                                    End Select

                                    'Load Event Value
                                    If Change_ComboBox_ListIndex(Me.CMB_EventValueUnits_FirstEvent, .EventValueUnits(Index), False, False, False) Then
                                        ' The event value is shown only when its saved unit is
                                        ' found in the units combo.
                                        Me.TXT_EventValue_FirstEvent.Text = ToSTR(.EventValue(Index))
                                    End If

                                    'Load Event first Loc. combo boxes
                                    SelIndex = Me.CMB_EventFirstLocation_FirstEvent.RENVEVIAListGetIndex(.EventFirstLocation(Index))
                                    ' Each location and object combo is changed only when its
                                    ' stored value is found; otherwise it keeps its previous
                                    ' selection.
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventFirstLocation_FirstEvent.SelectedIndex = SelIndex
                                    End If
                                    'Select the appropriate Object for this Event and first location
                                    SelIndex = Me.CMB_EventFirstObject_FirstEvent.RENVEVIAListGetIndex(.EventFirstObject(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventFirstObject_FirstEvent.SelectedIndex = SelIndex
                                    End If

                                    'Load Event Second Loc.
                                    SelIndex = Me.CMB_EventSecondLocation_FirstEvent.RENVEVIAListGetIndex(.EventSecondLocation(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventSecondLocation_FirstEvent.SelectedIndex = SelIndex
                                    End If
                                    'Select the appropriate Object for this Event and Second location
                                    SelIndex = Me.CMB_EventSecondObject_FirstEvent.RENVEVIAListGetIndex(.EventSecondObject(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventSecondObject_FirstEvent.SelectedIndex = SelIndex
                                    End If

                                End If
                            End If
                        Case 1 ' Second event
                            'Load Event Parameters combo boxes

                            If .AbsoluteTime >= StartTransientOnEventConstants.DualCyclic Then
                                ' The second event needs AbsoluteTime of at least DualCyclic, so a
                                ' Single start loads only the first event.
                                Call LoadEventsinCombo(Me.CMB_EventParameter_SecondEvent)
                                If .EventParameter(Index) >= 0 Then
                                    SelIndex = Me.CMB_EventParameter_SecondEvent.RENVEVIAListGetIndex(.EventParameter(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventParameter_SecondEvent.SelectedIndex = SelIndex
                                    End If
                                    ' Same multi-condition rule as the first event: a parameter
                                    ' matched at the first entry sets the ID, such as "M012" for
                                    ' operator 12.
                                    If SelIndex = 0 Then
                                        ' update the multi-condition id being displayed based on the second event
                                        CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(Index), "000")
                                    End If
                                    'Load Event Operator Combo Boxes
                                    SelIndex = Me.CMB_EventOperator_SecondEvent.RENVEVIAListGetIndex(.EventOperator(Index))
                                    Select Case .EventParameter(Index)
                                        Case TransientEventConstants.JunctionTank, TransientEventConstants.NodeTank, TransientEventConstants.JunctionFlowinByNode
                                            '********
                                            'For JunctionTank, NodeTank and Junction_inFlowByNode events the operators have been changed from their previous availability. Therefore existing junctiontransient 
                                            ' with the following events set with the operators =, <, > will now lead to not found SelIndexes.  For now therefore, set the event combos to nothing
                                            ' and alert the user that the operator no longer exists for that parameter
                                            '********
                                            If .EventOperator(Index) <> 2 And SelIndex = -1 Then
                                                ' Mirrors the first-event handling of a missing
                                                ' operator for these three parameter kinds.
                                                Me.CMB_EventOperator_SecondEvent.ResetText()
                                                Me.CMB_EventOperator_SecondEvent.SelectedIndex = -1
                                                Graphics.ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, System.Windows.Forms.ArrowDirection.Right, Nothing,
                                                "Operator previously selected no longer exists. Please select an available operator.")
                                            ElseIf SelIndex >= 0 Then
                                                Me.CMB_EventOperator_SecondEvent.SelectedIndex = SelIndex
                                            End If
                                        Case Else
                                            If SelIndex >= 0 Then
                                                Me.CMB_EventOperator_SecondEvent.SelectedIndex = SelIndex
                                            End If
                                    End Select

                                    'Load Event Value Units
                                    If Change_ComboBox_ListIndex(Me.CMB_EventValueUnits_SecondEvent, .EventValueUnits(Index), False, False, False) Then
                                        Me.TXT_EventValue_SecondEvent.Text = ToSTR(.EventValue(Index))
                                    End If
                                    'Load Event first Loc. combo boxes
                                    SelIndex = Me.CMB_EventFirstLocation_SecondEvent.RENVEVIAListGetIndex(.EventFirstLocation(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventFirstLocation_SecondEvent.SelectedIndex = SelIndex
                                    End If
                                    'Select the appropriate Object for this Event and first location
                                    SelIndex = Me.CMB_EventFirstObject_SecondEvent.RENVEVIAListGetIndex(.EventFirstObject(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventFirstObject_SecondEvent.SelectedIndex = SelIndex
                                    End If

                                    'Load Event Second Loc.
                                    SelIndex = Me.CMB_EventSecondLocation_SecondEvent.RENVEVIAListGetIndex(.EventSecondLocation(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventSecondLocation_SecondEvent.SelectedIndex = SelIndex
                                    End If
                                    'Select the appropriate Object for this Event and Second location
                                    SelIndex = Me.CMB_EventSecondObject_SecondEvent.RENVEVIAListGetIndex(.EventSecondObject(Index))
                                    If SelIndex >= 0 Then
                                        Me.CMB_EventSecondObject_SecondEvent.SelectedIndex = SelIndex
                                    End If
                                End If
                            End If
                    End Select
                Next
            End With 'End FormJctObj.JTank
        End If

        'DESIGN ALERT LIST
        With FormJctObj
            ' Snapshots the junction's design alert IDs; ReDim gives NumSaveDAIDs + 1 slots, slot
            ' 0 is unused and slots 1 to N hold the IDs in junction order. Example: 3 alerts give
            ' 4 slots with IDs in slots 1 to 3.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For j = 1 To .NumDesignAlerts
                SaveDAIDs(j) = .DesignAlertSetID(j)
            Next
        End With

        ' The list must be filled before the check marks are set, since items are found by their
        ' ItemData.
        ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(Me.LST_DesignAlerts, DesignAlertConstants.Components.Junction, True)

        With FormJctObj
            ' Alerts whose version is below 2 are skipped in the list but stay in the SaveDAIDs
            ' snapshot; an ID with no matching list item is also skipped.
            For i = 1 To .NumDesignAlerts
                'If the version of the da is less than 2 don't display it in the list box
                If .DesignAlertVersion(i) < 2 Then Continue For
                ' Select item in list that corresponds to the Junction DAID
                SelIndex = Find_ListBox_ItemData_ListIndex(Me.LST_DesignAlerts, .DesignAlertSetID(i))
                If SelIndex >= 0 Then
                    Me.LST_DesignAlerts.SetItemChecked(SelIndex, True)
                End If
            Next i
        End With

        ' Runs after all tank fields are filled, and the tab checks come last so their indicators
        ' reflect the loaded values.
        Call LoadCommonJctData(Me)
        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' Fills the known-initially combo. The initial pick is made through RENVEVIAListGetIndex with
    ''' value 0, not by position.
    ''' </summary>
    Private Sub LoadInitiallyKnownParametersComboBox()
        'LOAD INITIALLY KNOWN PARAMETERS
        With Me.CMB_Known_Initially
            .BindStart()
            .RENVEVIAListAdd("Liquid Surface Level", "Liquid Surface Level", ParameterConstants.InitialTankLevel)
            .RENVEVIAListAdd("Surface Pressure", "Surface Pressure", ParameterConstants.InitialTankPressure)
            .RENVEVIAListAdd("Both Parameters", "Both Parameters", ParameterConstants.AllParameters)
            .BindEnd()
            ' The initial selection depends on which of the three ParameterConstants values equals
            ' 0, not on list order.
            .SelectedItem = .RENVEVIAList(.RENVEVIAListGetIndex(0))

        End With
    End Sub

    ''' <summary>
    ''' Load_TankData writes a value into a box only when Change_ComboBox_ListIndex succeeds on the
    ''' matching combo, so these lists need their entries before it runs.
    ''' </summary>
    Private Sub LoadUnits()
        Load_Length_Units(Me.CMB_ElevationUnits)
        Load_Pressure_Units(Me.CMB_TankPressureUnits)
        Load_Temperature_Units(Me.CMB_TankTemperatureUnits)
        Load_ProjectFluids(Me.CMB_TankFluid)
        Load_Volume_Units(Me.CMB_InitialVolumeUnits)
        Load_HeatRate_Units(Me.CMB_HeatUnits)
    End Sub

End Class
