' Settings on a solution-method panel are handled here: control values are copied into
' SolutionMethodData.SolutionCtrlInfo, the panel is arranged and set read-only where needed, and
' input boxes are switched on or off as option buttons change. TransferSpecial moves control and
' grid values into SolutionCtrlInfo and puts a fixed value in place of any missing or non-positive
' number. The handlers for Tolerance Type, Increment Type and Relax each change only which boxes
' are enabled and what they contain. The user-default button and the cmData menu both run
' Load_SolutionData and then assign the saved SolutionCtrlInfo back. Option Compare Text makes the
' "Yes" tests case-insensitive.
Option Compare Text

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class AS_SolutionMethodUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Copies the heat-exchanger sectioning count and the GRD_AdvancedParams rows into
    ''' SolutionCtrlInfo. For each grid row, a checked cell in column 1 gives the setting a fixed
    ''' value; otherwise the setting is taken from the text in column 2.
    ''' </summary>
    Private Sub TransferSpecial()
        Dim ValReal As Single
        Dim ValInt, i As Integer

        With SolutionMethodData.SolutionCtrlInfo

            ' A result of zero or less becomes 10. For example, an entry of "-3" stores 10, and an
            ' entry of "25" stores 25.
            .NumHEXThermSections = CInteger(TXT_NumHEXThermSections.Text, False)
            If .NumHEXThermSections <= 0 Then .NumHEXThermSections = 10

            ' The loop starts at 1, so index 0 is never visited. Every junction whose type is
            ' Heat_Exchanger gets the same section count, which overwrites any count it held
            ' before.
            For i = 1 To MaxJctIndex
                If JctObj(i).JctType = CompType.Heat_Exchanger Then JctObj(i).JHeatExch.NumThermalHexSections = .NumHEXThermSections
            Next

            '''''''''''''''''''''''''
            'GRD_AdvancedParams
            '''''''''''''''''''''''''

            'Relax Resistance Every Step
            ValInt = GridRowForObjIndex(GRD_AdvancedParams, 1, 1)
            ' For this row, both a checked column 1 and a column-2 text of "Yes" turn relaxation
            ' on. Any other text turns it off.
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, ValInt, 1) = CellCheckedSettings.flexChecked Then
                .CheckRelaxResistance = True
            ElseIf (GRD_AdvancedParams.TextMatrix(ValInt, 2) = "Yes") Then
                .CheckRelaxResistance = True
            Else
                .CheckRelaxResistance = False
            End If

            'Resistance Relaxation Tolerance
            ValInt = GridRowForObjIndex(GRD_AdvancedParams, 2, 1)
            ' The tolerance is 0.001 in two cases: when column 1 is checked, and when column 2
            ' does not yield a positive number. For example, "0.005" stores 0.005, while "0" or
            ' "-1" stores 0.001.
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, ValInt, 1) = CellCheckedSettings.flexChecked Then
                .ResistanceTol = 0.001
            Else
                ValReal = CSingle(GRD_AdvancedParams.TextMatrix(ValInt, 2), False, False)
                ' Zero is rejected along with negatives, so a stored tolerance is always above
                ' zero.
                If ValReal > 0 Then
                    .ResistanceTol = ValReal
                Else
                    .ResistanceTol = 0.001
                End If
            End If

            'Flow Balance
            ValInt = GridRowForObjIndex(GRD_AdvancedParams, 3, 1)
            ' A checked column 1 and any text other than "Yes" both give True here, so False comes
            ' only from a column-2 text of "Yes".
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, ValInt, 1) = CellCheckedSettings.flexChecked Then
                .FlowBalance = True
            ElseIf (GRD_AdvancedParams.TextMatrix(ValInt, 2) = "Yes") Then
                .FlowBalance = False
            Else
                .FlowBalance = True
            End If

            'Energy Balance
            ValInt = GridRowForObjIndex(GRD_AdvancedParams, 4, 1)
            ' The mapping is the same as for Flow Balance: False only when column 2 reads "Yes".
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, ValInt, 1) = CellCheckedSettings.flexChecked Then
                .EnergyBalance = True
            ElseIf (GRD_AdvancedParams.TextMatrix(ValInt, 2) = "Yes") Then
                .EnergyBalance = False
            Else
                .EnergyBalance = True
            End If


            'Disable Enthalpy/Concentration Match Logic (suppress Include Enthalpy vs. Concentration matching messages into Messages file)
            ValInt = GridRowForObjIndex(GRD_AdvancedParams, 5, 1)
            ' For this row and the next, a checked column 1 gives False, and True comes only from
            ' a column-2 text of "Yes".
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, ValInt, 1) = CellCheckedSettings.flexChecked Then
                .DisableEnthalpyMatchLogic = False
            ElseIf (GRD_AdvancedParams.TextMatrix(ValInt, 2) = "Yes") Then
                .DisableEnthalpyMatchLogic = True
            Else
                .DisableEnthalpyMatchLogic = False
            End If


            'Use Pressure Method for update of Relation between Stagnation and Static States
            ValInt = GridRowForObjIndex(GRD_AdvancedParams, 6, 1)
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, ValInt, 1) = CellCheckedSettings.flexChecked Then
                .UseImprovedStagStaticMethod = False
            ElseIf (GRD_AdvancedParams.TextMatrix(ValInt, 2) = "Yes") Then
                .UseImprovedStagStaticMethod = True
            Else
                .UseImprovedStagStaticMethod = False
            End If


            'Pressure Minimum Allowed (psia)
            ValInt = GridRowForObjIndex(GRD_AdvancedParams, 7, 1)
            ' The value follows the same rule as the resistance tolerance, with 0.0001 as the
            ' fixed value. For example, "0.5" stores 0.5, and a blank or non-positive entry stores
            ' 0.0001.
            If GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, ValInt, 1) = CellCheckedSettings.flexChecked Then
                .PressureMinAllowed = 0.0001
            Else
                ValReal = CSingle(GRD_AdvancedParams.TextMatrix(ValInt, 2), False, False)
                If ValReal > 0 Then
                    .PressureMinAllowed = ValReal
                Else
                    .PressureMinAllowed = 0.0001
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Prepares the panel for use from the solution-progress path. ArrangeForm reads
    ''' CalledFromMenu, so this must run before ArrangeForm if the keep-history checkbox is to be
    ''' disabled too.
    ''' </summary>
    Friend Sub ShowFromSolutionProgress()
        CalledFromMenu = False
        CHK_UseLumpedMethodFirst.Enabled = False
        CHK_AllowIsothermalPipeOverride.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets the visible frames, tabs and read-only state. Under EXE_Mode, On Error Resume Next lets
    ''' each statement run even if an earlier one fails.
    ''' </summary>
    Private Sub ArrangeForm()

        If EXE_Mode Then On Error Resume Next

        SetFormStyles(Me, 0)

        SSTab_SpecialControls.TabVisible = True

        FRM_HTSectioning.Visible = True
        FRM_SlurryParams.Visible = False

        ' The slurry frame is hidden, so the sectioning frame is moved up to the slurry frame's
        ' top and takes its place.
        FRM_HTSectioning.Top = FRM_SlurryParams.Top

        SSTab_OptimizationSpecific.TabVisible = False

        FRM_Disable.Visible = False

        ' Same As Parent stays off when the current scenario number is 1.
        If ScenarioMgr.CurrentNumber = 1 Then
            BTN_SameAsParent.Enabled = False
        End If

        If ViewerVersion Then
            LBL_ReadOnly.Visible = True
        Else
            ' When not in viewer mode, the label appears only if the scenario's read-only flag is
            ' positive and the access level is something other than pfaAccessUse. In viewer mode
            ' the label is always shown.
            If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 And FORMMDI.pfaAccess <> pfaAccessEnum.pfaAccessUse Then
                LBL_ReadOnly.Visible = True
            End If
        End If

        ' The caption is built from AppName with its whitespace trimmed.
        BTN_AppDefaults.Text = AppName.Trim & " Default"

        If CalledFromMenu = False Then
            CHK_KeepHistory.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Loads the user's INI solution preferences into the controls while leaving the stored
    ''' settings object in place.
    ''' </summary>
    Private Sub BTN_UserDefault_Click1(sender As Object, e As EventArgs) Handles BTN_UserDefault.Click
        Dim Dummy As Integer
        If EXE_Mode Then On Error Resume Next
        Dim tmpsolutionMethod As ComponentData.SolutionInfo

        ' CheckINIFile reports through Dummy. A value of -1 ends the click before the cursor or
        ' any settings are touched.
        CheckINIFile(Dummy)
        If Dummy = -1 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' The current settings are held before the INI read writes into SolutionCtrlInfo. They are
        ' assigned back once Load_SolutionData has run against the INI values.
        tmpsolutionMethod = SolutionMethodData.SolutionCtrlInfo

        Read_INI_SolutionPreferences(SolutionMethodData.SolutionCtrlInfo)
        Load_SolutionData()

        SolutionMethodData.SolutionCtrlInfo = tmpsolutionMethod
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The pressure Tolerance Type handlers follow one pattern. Absolute enables only the absolute
    ''' box and units, and clears the relative text. Relative enables only the relative box,
    ''' disables the units and clears the absolute text. Both and Either enable everything and clear
    ''' nothing.
    ''' </summary>
    Private Sub OPT_PressureToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Absolute.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = True
        TXT_Pressure_Tolerance_Relative.Enabled = False
        LBL_Pressure_Tolerance_Relative.Enabled = False
        TXT_Pressure_Tolerance_Absolute.Enabled = True
        LBL_Pressure_Tolerance_Absolute.Enabled = True
        TXT_Pressure_Tolerance_Relative.Text = ""
        With TXT_Pressure_Tolerance_Absolute
            ' Focus is requested only when the box is enabled and visible, so a hidden panel is
            ' never given focus.
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_PressureToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Both.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = True
        TXT_Pressure_Tolerance_Relative.Enabled = True
        LBL_Pressure_Tolerance_Relative.Enabled = True
        TXT_Pressure_Tolerance_Absolute.Enabled = True
        LBL_Pressure_Tolerance_Absolute.Enabled = True
        With TXT_Pressure_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_PressureToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Either.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = True
        TXT_Pressure_Tolerance_Relative.Enabled = True
        LBL_Pressure_Tolerance_Relative.Enabled = True
        TXT_Pressure_Tolerance_Absolute.Enabled = True
        LBL_Pressure_Tolerance_Absolute.Enabled = True
        With TXT_Pressure_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The units combo is disabled because no absolute value is entered in this mode.
    ''' </summary>
    Private Sub OPT_PressureToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Relative.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = False
        TXT_Pressure_Tolerance_Relative.Enabled = True
        LBL_Pressure_Tolerance_Relative.Enabled = True
        TXT_Pressure_Tolerance_Absolute.Enabled = False
        LBL_Pressure_Tolerance_Absolute.Enabled = False
        TXT_Pressure_Tolerance_Absolute.Text = ""
        With TXT_Pressure_Tolerance_Relative
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Flow-rate tolerance handlers use the same enable, clear and focus pattern as the pressure
    ''' handlers, applied to the flow-rate controls.
    ''' </summary>
    Private Sub OPT_FlowToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Absolute.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Enabled = False
        LBL_Flowrate_Tolerance_Relative.Enabled = False
        TXT_Flowrate_Tolerance_Absolute.Enabled = True
        LBL_Flowrate_Tolerance_Absolute.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Text = ""
        With TXT_Flowrate_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_FlowToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Either.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Enabled = True
        LBL_Flowrate_Tolerance_Relative.Enabled = True
        TXT_Flowrate_Tolerance_Absolute.Enabled = True
        LBL_Flowrate_Tolerance_Absolute.Enabled = True
        With TXT_Flowrate_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_FlowToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Both.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Enabled = True
        LBL_Flowrate_Tolerance_Relative.Enabled = True
        TXT_Flowrate_Tolerance_Absolute.Enabled = True
        LBL_Flowrate_Tolerance_Absolute.Enabled = True
        With TXT_Flowrate_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_FlowToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Relative.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = False
        TXT_Flowrate_Tolerance_Relative.Enabled = True
        LBL_Flowrate_Tolerance_Relative.Enabled = True
        TXT_Flowrate_Tolerance_Absolute.Enabled = False
        LBL_Flowrate_Tolerance_Absolute.Enabled = False
        TXT_Flowrate_Tolerance_Absolute.Text = ""
        With TXT_Flowrate_Tolerance_Relative
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Enthalpy tolerance handlers repeat the pressure pattern on the enthalpy controls.
    ''' </summary>
    Private Sub OPT_EnthalpyToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Absolute.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Enabled = False
        LBL_Enthalpy_Tolerance_Relative.Enabled = False
        TXT_Enthalpy_Tolerance_Absolute.Enabled = True
        LBL_Enthalpy_Tolerance_Absolute.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Text = ""
        With TXT_Enthalpy_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_EnthalpyToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Both.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Enabled = True
        LBL_Enthalpy_Tolerance_Relative.Enabled = True
        TXT_Enthalpy_Tolerance_Absolute.Enabled = True
        LBL_Enthalpy_Tolerance_Absolute.Enabled = True
        With TXT_Enthalpy_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_EnthalpyToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Either.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Enabled = True
        LBL_Enthalpy_Tolerance_Relative.Enabled = True
        TXT_Enthalpy_Tolerance_Absolute.Enabled = True
        LBL_Enthalpy_Tolerance_Absolute.Enabled = True
        With TXT_Enthalpy_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub OPT_EnthalpyToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Relative.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = False
        TXT_Enthalpy_Tolerance_Relative.Enabled = True
        LBL_Enthalpy_Tolerance_Relative.Enabled = True
        TXT_Enthalpy_Tolerance_Absolute.Enabled = False
        LBL_Enthalpy_Tolerance_Absolute.Enabled = False
        TXT_Enthalpy_Tolerance_Absolute.Text = ""
        With TXT_Enthalpy_Tolerance_Relative
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The concentration handlers have no units combo, so only the text boxes and labels are
    ''' switched. The focus test is written inline rather than with With.
    ''' </summary>
    Private Sub OPT_ConcentrationToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Absolute.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = False
        LBL_Concentration_Tolerance_Relative.Enabled = False
        TXT_Concentration_Tolerance_Absolute.Enabled = True
        LBL_Concentration_Tolerance_Absolute.Enabled = True
        TXT_Concentration_Tolerance_Relative.Text = ""
        If TXT_Concentration_Tolerance_Absolute.Visible And TXT_Concentration_Tolerance_Absolute.Enabled Then TXT_Concentration_Tolerance_Absolute.Focus()
    End Sub

    Private Sub OPT_ConcentrationToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Both.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = True
        LBL_Concentration_Tolerance_Relative.Enabled = True
        TXT_Concentration_Tolerance_Absolute.Enabled = True
        LBL_Concentration_Tolerance_Absolute.Enabled = True
        If TXT_Concentration_Tolerance_Absolute.Visible And TXT_Concentration_Tolerance_Absolute.Enabled Then TXT_Concentration_Tolerance_Absolute.Focus()
    End Sub

    Private Sub OPT_ConcentrationToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Either.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = True
        LBL_Concentration_Tolerance_Relative.Enabled = True
        TXT_Concentration_Tolerance_Absolute.Enabled = True
        LBL_Concentration_Tolerance_Absolute.Enabled = True
        If TXT_Concentration_Tolerance_Absolute.Visible And TXT_Concentration_Tolerance_Absolute.Enabled Then TXT_Concentration_Tolerance_Absolute.Focus()
    End Sub

    Private Sub OPT_ConcentrationToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Relative.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = True
        LBL_Concentration_Tolerance_Relative.Enabled = True
        TXT_Concentration_Tolerance_Absolute.Enabled = False
        LBL_Concentration_Tolerance_Absolute.Enabled = False
        TXT_Concentration_Tolerance_Absolute.Text = ""
        If TXT_Concentration_Tolerance_Relative.Visible And TXT_Concentration_Tolerance_Relative.Enabled Then TXT_Concentration_Tolerance_Relative.Focus()
    End Sub

    ''' <summary>
    ''' Switches to entering segment length: the segment count box is disabled, and the length box
    ''' and units are enabled. Load_Length_Units refills the units combo each time this handler
    ''' runs.
    ''' </summary>
    Private Sub OPT_IncrementType_Length_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncrementType_Length.CheckedChanged
        TXT_NumSegments.Enabled = False
        TXT_LengthSegments.Enabled = True
        CMB_LengthUnits.Enabled = True
        Load_Length_Units(CMB_LengthUnits)
        ' ValidateControlInputs is passed Nothing for both sender and arguments, so it has to work
        ' without them.
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Switches to entering the segment count: the length box and units combo are disabled, and the
    ''' count box is enabled.
    ''' </summary>
    Private Sub OPT_IncrementType_NumSegment_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncrementType_NumSegment.CheckedChanged
        CMB_LengthUnits.BindStart()
        CMB_LengthUnits.BindEnd()
        CMB_LengthUnits.Enabled = False
        TXT_LengthSegments.Enabled = False
        TXT_NumSegments.Enabled = True
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Acts only when Automatic becomes checked. It clears and disables the three relaxation boxes,
    ''' then unchecks and disables auto-relax, so no fixed factors remain on screen.
    ''' </summary>
    Private Sub OPT_Relax_Automatic_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Relax_Automatic.CheckedChanged
        If OPT_Relax_Automatic.Checked Then
            TXT_FlowRelaxation.Text = ""
            TXT_FlowRelaxation.Enabled = False
            LBL_FlowRelaxation.Enabled = False

            TXT_PressureRelaxation.Text = ""
            TXT_PressureRelaxation.Enabled = False
            LBL_PressureRelaxation.Enabled = False

            TXT_ResistanceRelaxation.Text = ""
            TXT_ResistanceRelaxation.Enabled = False
            LBL_ResistanceRelaxation.Enabled = False

            CHK_UseAutoRelax.CheckState = CheckState.Unchecked
            CHK_UseAutoRelax.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Acts only when Fixed becomes checked. Every time it runs, the three boxes are reset to 0.1
    ''' (flow), 0.5 (pressure) and 1 (resistance), and auto-relax is checked, which replaces any
    ''' values typed earlier.
    ''' </summary>
    Private Sub OPT_Relax_Fixed_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Relax_Fixed.CheckedChanged
        If OPT_Relax_Fixed.Checked Then
            TXT_FlowRelaxation.Enabled = True
            LBL_FlowRelaxation.Enabled = True
            With TXT_FlowRelaxation
                If .Enabled And .Visible Then .Focus()
            End With
            ' Focus moves to the flow box before its text is set, so the default value appears in
            ' the box that has focus.
            TXT_FlowRelaxation.Text = ToSTR(0.1)

            TXT_PressureRelaxation.Enabled = True
            LBL_PressureRelaxation.Enabled = True
            TXT_PressureRelaxation.Text = ToSTR(0.5)

            TXT_ResistanceRelaxation.Enabled = True
            LBL_ResistanceRelaxation.Enabled = True
            TXT_ResistanceRelaxation.Text = ToSTR(1)

            CHK_UseAutoRelax.Enabled = True
            CHK_UseAutoRelax.CheckState = CheckState.Checked

        End If


    End Sub


    ''' <summary>
    ''' Every menu item runs the same reload; e.ClickedItem is not examined. SolutionCtrlInfo is
    ''' held before Load_SolutionData runs and assigned back afterwards, as in the user-default
    ''' handler, but without reading the INI file.
    ''' </summary>
    Private Sub cmData_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmData.ItemClicked
        Dim tmpsolutionMethod As ComponentData.SolutionInfo

        ' The wait cursor is set on this control through Me.Cursor, whereas the user-default
        ' handler uses Cursor.Current.
        Me.Cursor = Cursors.WaitCursor

        tmpsolutionMethod = SolutionMethodData.SolutionCtrlInfo
        Load_SolutionData()
        SolutionMethodData.SolutionCtrlInfo = tmpsolutionMethod

        Me.Cursor = Cursors.Default

    End Sub

End Class
