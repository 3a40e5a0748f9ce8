' Event handlers and helpers that keep the curve fit form's controls in step with the user's
' choices. Operating-range options enable or disable their labels and boxes, reference-inlet
' options fill and lock the pressure and temperature fields, and shear-rate options reset the
' fitted rheology constants. The pressure and mesh grids share one context menu, mEditGrid; each
' opener sets CurrentEditGrid before calling Show, and the Opening handler reads that value to
' pick the visible items. Many handlers also move PumpConfigDataStatus to statusCurveDone unless
' it is already statusEditing. Other helpers remove a pump configuration by compacting parallel
' arrays, scroll grids in fixed steps, show tooltips at the cursor and mark non-numeric data cells
' with an icon.
Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "  CurveFit_Form code"

    Private Sub OPT_AORNone_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_AORNone.CheckedChanged

        ' CheckedChanged fires both when the option is checked and when it is unchecked, so acting
        ' only on Checked keeps the unchecking of this option from disabling the boxes again.
        If OPT_AORNone.Checked Then
            ' A status of statusEditing is left as it is; any other status becomes
            ' statusCurveDone, so touching these controls never moves the form out of editing.
            If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
            ' With EnableMisaVoFeatures, four operating-range boxes are used: low and high flow
            ' at both full and minimum speed. Otherwise only the two full-speed boxes are used.
            If EnableMisaVoFeatures Then
                LBL_AORFlowUnits.Enabled = False
                LBL_AORLowFlow.Enabled = False
                LBL_AORHighFlow.Enabled = False
                LBL_AORFullSpeed.Enabled = False
                LBL_AORMinSpeed.Enabled = False

                EnableTextBox(TXT_AORLowFlowFullSpeed, False, False, True)
                EnableTextBox(TXT_AORLowFlowMinSpeed, False, False, True)
                EnableTextBox(TXT_AORHighFlowFullSpeed, False, False, True)
                EnableTextBox(TXT_AORHighFlowMinSpeed, False, False, True)

            Else
                LBL_AORFlowUnitsLower.Enabled = False
                LBL_AORFlowUnitsUpper.Enabled = False
                LBL_AORFullSpeed.Enabled = False
                LBL_AORMinSpeed.Enabled = False

                EnableTextBox(TXT_AORLowFlowFullSpeed, False, False, True)
                EnableTextBox(TXT_AORHighFlowFullSpeed, False, False, True)
            End If
        End If

    End Sub

    Private Sub OPT_AORUserSpec_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_AORUserSpec.CheckedChanged

        ' Mirrors the None handler: the same labels and boxes are enabled here instead of
        ' disabled, chosen by the same EnableMisaVoFeatures switch.
        If OPT_AORUserSpec.Checked Then
            If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
            If EnableMisaVoFeatures Then
                LBL_AORFlowUnits.Enabled = True
                LBL_AORLowFlow.Enabled = True
                LBL_AORHighFlow.Enabled = True
                LBL_AORFullSpeed.Enabled = True
                LBL_AORMinSpeed.Enabled = True

                EnableTextBox(TXT_AORLowFlowFullSpeed, True, False, False)
                EnableTextBox(TXT_AORLowFlowMinSpeed, True, False, False)
                EnableTextBox(TXT_AORHighFlowFullSpeed, True, False, False)
                EnableTextBox(TXT_AORHighFlowMinSpeed, True, False, False)
            Else
                LBL_AORFlowUnitsLower.Enabled = True
                LBL_AORFlowUnitsUpper.Enabled = True
                LBL_AORFullSpeed.Enabled = True
                LBL_AORMinSpeed.Enabled = True

                EnableTextBox(TXT_AORLowFlowFullSpeed, True, False, False)
                EnableTextBox(TXT_AORHighFlowFullSpeed, True, False, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' These click handlers on the range boxes all apply the same status rule, so clicking a box
    ''' counts as a change even before any text is typed.
    ''' </summary>
    Private Sub TXT_PORLow_Click(sender As Object, e As EventArgs) Handles TXT_PORLow.Click
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
    End Sub

    Private Sub TXT_PORHigh_Click(sender As Object, e As EventArgs) Handles TXT_PORHigh.Click
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
    End Sub

    Private Sub TXT_AORHighFlowFullSpeed_Click(sender As Object, e As EventArgs) Handles TXT_AORHighFlowFullSpeed.Click
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
    End Sub

    Private Sub TXT_AORHighFlowMinSpeed_Click(sender As Object, e As EventArgs) Handles TXT_AORHighFlowMinSpeed.Click
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
    End Sub

    Private Sub TXT_AORLowFlowFullSpeed_Click(sender As Object, e As EventArgs) Handles TXT_AORLowFlowFullSpeed.Click
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
    End Sub

    Private Sub TXT_AORLowFlowMinSpeed_Click(sender As Object, e As EventArgs) Handles TXT_AORLowFlowMinSpeed.Click
        If PumpConfigDataStatus <> ConfigStatus.statusEditing Then PumpConfigDataStatus = ConfigStatus.statusCurveDone
    End Sub

    Private Sub OPT_ISOConditions_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_ISOConditions.CheckedChanged

        ' Compressor maps take the reference temperature in deg. R and other component types take
        ' it in deg. F; 518.67 deg. R and 59 deg. F are the same temperature, and pressure is 14.7
        ' psia in both. The unit names go through GetCustomDisplayUnit so each combo shows the
        ' user's display name for that unit.
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            TXT_RefInletPressure.Text = 14.7
            TXT_RefInletTemperature.Text = 518.67
            CMB_RefInletPressureUnits.Text = GetCustomDisplayUnit(UnitTypeEnum.unittypePressure, "psia")
            CMB_RefInletTemperatureUnits.Text = GetCustomDisplayUnit(UnitTypeEnum.unittypeTemperature, "deg. R")
        Else
            TXT_RefInletPressure.Text = 14.7
            TXT_RefInletTemperature.Text = 59
            CMB_RefInletPressureUnits.Text = GetCustomDisplayUnit(UnitTypeEnum.unittypePressure, "psia")
            CMB_RefInletTemperatureUnits.Text = GetCustomDisplayUnit(UnitTypeEnum.unittypeTemperature, "deg. F")
        End If

        ' The ISO values are fixed, so all four fields are locked until the user-specified option
        ' re-enables them.
        TXT_RefInletPressure.Enabled = False
        TXT_RefInletTemperature.Enabled = False
        CMB_RefInletPressureUnits.Enabled = False
        CMB_RefInletTemperatureUnits.Enabled = False

    End Sub

    ''' <summary>
    ''' The values left by the ISO option stay in the fields and become editable starting values.
    ''' </summary>
    Private Sub OPT_UserSpecifiedInletConditions_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_UserSpecifiedInletConditions.CheckedChanged

        TXT_RefInletPressure.Enabled = True
        TXT_RefInletTemperature.Enabled = True
        CMB_RefInletPressureUnits.Enabled = True
        CMB_RefInletTemperatureUnits.Enabled = True

    End Sub

    Private Sub GRD_PressDensity_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_PressDensity.KeyDownEdit

        ' Ctrl+V while a cell is in edit mode pastes into the whole grid through
        ' SpecWindowPasteMultipliers. Focus goes to the edit button first, which takes it off the
        ' cell editor before the paste runs.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditDensityPressures.Focus()
            SpecWindowPasteMultipliers(GRD_PressDensity, False)
        End If

    End Sub

    Private Sub GRD_PressEnthalpy_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_PressEnthalpy.KeyDownEdit

        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditEnthalpyPressures.Focus()
            SpecWindowPasteMultipliers(GRD_PressEnthalpy, False)
        End If

    End Sub

    ''' <summary>
    ''' Wheel up (positive Delta) moves the first visible row up and wheel down moves it down, three
    ''' rows per event for this grid. Upward scrolling needs TopRow of at least 1, and downward
    ''' scrolling goes on only while the last visible row lies before the row count.
    ''' </summary>
    Private Sub GRD_Constants_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Constants.MouseWheel

        With GRD_Constants
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3
            End If
        End With

    End Sub

    ''' <summary>
    ''' Same scrolling scheme as the other grids, but five rows per event; for example, TopRow 10
    ''' becomes 5 on one wheel-up event.
    ''' </summary>
    Private Sub GRD_Data_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Data.MouseWheel

        With GRD_Data
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With

    End Sub

    Private Sub GRD_FluidConstants_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_FluidConstants.MouseWheel

        With GRD_FluidConstants
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3
            End If
        End With

    End Sub

    Private Sub GRD_MeshData_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_MeshData.MouseWheel

        With GRD_MeshData
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With

    End Sub

    Private Sub GRD_PressDensity_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_PressDensity.MouseWheel

        With GRD_PressDensity
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3
            End If
        End With

    End Sub

    Private Sub GRD_PressEnthalpy_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_PressEnthalpy.MouseWheel

        With GRD_PressEnthalpy
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3
            End If
        End With

    End Sub

    ''' <summary>
    ''' A change in any of the eight maximum-X boxes enables all eight update-graph buttons, not
    ''' only the one for the same index.
    ''' </summary>
    Private Sub MaxXChanged(s As Object, e As EventArgs) Handles TXT_MaxX_0.TextChanged, TXT_MaxX_1.TextChanged, TXT_MaxX_2.TextChanged, TXT_MaxX_3.TextChanged, TXT_MaxX_4.TextChanged, TXT_MaxX_5.TextChanged, TXT_MaxX_6.TextChanged, TXT_MaxX_7.TextChanged
        BTN_UpdateGraph_0.Enabled = True
        BTN_UpdateGraph_1.Enabled = True
        BTN_UpdateGraph_2.Enabled = True
        BTN_UpdateGraph_3.Enabled = True
        BTN_UpdateGraph_4.Enabled = True
        BTN_UpdateGraph_5.Enabled = True
        BTN_UpdateGraph_6.Enabled = True
        BTN_UpdateGraph_7.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets the raw data type to 0 for tube flow, then clears every fitted value that depends on
    ''' it. Those are the first two constants of curve-fit sets 2 and 4 and the power-law and
    ''' Bingham parameters, so no fit from the other data type is left behind.
    ''' </summary>
    Private Sub OPT_ShearRate_TubeFlow_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_ShearRate_TubeFlow.CheckedChanged

        mvarNSLRawDataType = 0
        ColCurveFitConstants(2).ConstVal(0) = 0
        ColCurveFitConstants(2).ConstVal(1) = 0
        ColCurveFitConstants(4).ConstVal(0) = 0
        ColCurveFitConstants(4).ConstVal(1) = 0
        KPowerLaw_lbm_p_sec_ft = 0
        nPowerLaw = 0
        RcBingham_lbm_p_sec_ft = 0
        SyBinghamPsia = 0
        ' Tab 3 is hidden until a new fit exists, and the constant grid headers are rebuilt after
        ' the constants are cleared so they match the new data type.
        TAB_Data.TabPages(3).PageVisible = False
        SetConstantGridHeaders()

    End Sub

    ''' <summary>
    ''' Same reset as the tube-flow handler, except that the raw data type is set to 1.
    ''' </summary>
    Private Sub OPT_ShearRate_ShearRheometerData_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_ShearRate_ShearRheometerData.CheckedChanged

        mvarNSLRawDataType = 1
        ColCurveFitConstants(2).ConstVal(0) = 0
        ColCurveFitConstants(2).ConstVal(1) = 0
        ColCurveFitConstants(4).ConstVal(0) = 0
        ColCurveFitConstants(4).ConstVal(1) = 0
        KPowerLaw_lbm_p_sec_ft = 0
        nPowerLaw = 0
        RcBingham_lbm_p_sec_ft = 0
        SyBinghamPsia = 0
        TAB_Data.TabPages(3).PageVisible = False
        SetConstantGridHeaders()

    End Sub

    Private Sub BTN_RawDataTypeInfo_Click(sender As Object, e As EventArgs) Handles BTN_RawDataTypeInfo.Click

        ' In Herschel-Bulkley usage, a message explains why the tube-flow option is off and links
        ' to the same help topic. In every other usage the help file for that topic opens
        ' directly.
        If mvarFormUsageType = formusageEnum.formusageNSLHerschelBulkley Then
            ShowMessage("The Tube Flow Rheometer Data (8V/D) option is disabled because there is unknown uncertainty " &
                        "with the Rabinowtsch-Mooney conversion process for the Herschel-Bulkley model.",
                        System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, Me, HelpEnum.Rheological_Data_Type,
                        System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            HelpLinks(HelpEnum.Rheological_Data_Type).OpenHelpFile()
        End If

    End Sub

    ''' <summary>
    ''' The axis-scale events of charts 0 to 5 are all sent to one shared handler, with the sending
    ''' chart passed through as sender.
    ''' </summary>
    Private Sub QG_AxisScaleChanged(sender As Object, e As DevExpress.XtraCharts.AxisScaleChangedEventArgs) Handles GRA_Curve_0.AxisScaleChanged, GRA_Curve_1.AxisScaleChanged, GRA_Curve_2.AxisScaleChanged, GRA_Curve_3.AxisScaleChanged, GRA_Curve_4.AxisScaleChanged, GRA_Curve_5.AxisScaleChanged

        QuickGraphAxisChangedEvent(sender, e)

    End Sub

    ''' <summary>
    ''' Removes one configuration from three parallel arrays whose upper bound equals
    ''' mvarNumPumpConfigs, shifting later entries down so all three stay aligned. Example: with a
    ''' count of 3 and removal of entry 1, entries 2 and 3 move to 1 and 2, slot 3 is cleared, the
    ''' count becomes 2 and each array is cut to upper bound 2.
    ''' </summary>
    Private Sub RemovePumpConfig(LocalPumpConfig As Integer)

        Dim LocalIndex As Integer

        ' The removed entry is cleared first. If it is the last entry, the loop does not run and
        ' this clearing, together with the shrink below, does all the work.
        mvarPumpConfig(LocalPumpConfig) = Nothing
        mvarConfigRawData(LocalPumpConfig) = Nothing
        ' mvarOriginalConfigIndex moves with the others, so each remaining configuration keeps its
        ' original index after the shift.
        For LocalIndex = LocalPumpConfig + 1 To mvarNumPumpConfigs
            mvarPumpConfig(LocalIndex - 1) = mvarPumpConfig(LocalIndex)
            mvarConfigRawData(LocalIndex - 1) = mvarConfigRawData(LocalIndex)
            mvarOriginalConfigIndex(LocalIndex - 1) = mvarOriginalConfigIndex(LocalIndex)
        Next LocalIndex
        ' After the shift the last slot still holds a reference that was copied down one place, so
        ' it is cleared before the arrays shrink.
        mvarPumpConfig(mvarNumPumpConfigs) = Nothing
        mvarConfigRawData(mvarNumPumpConfigs) = Nothing
        mvarNumPumpConfigs = mvarNumPumpConfigs - 1
        ReDim Preserve mvarPumpConfig(mvarNumPumpConfigs)
        ReDim Preserve mvarConfigRawData(mvarNumPumpConfigs)
        ReDim Preserve mvarOriginalConfigIndex(mvarNumPumpConfigs)

    End Sub

    Private Sub CMB_MeshDataType_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_MeshDataType.SelectedIndexChanged
        ' The first two list entries (as mapped by RENVEVIAListGetIndex) turn on the
        ' particle-diameter labels and the D50 units combo.
        If CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(0) Or CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(1) Then
            LBL_D50.Enabled = True
            LBL_D85.Enabled = True
            LBL_MaxParticleDiameter.Enabled = True

            EnableTextBox(TXT_D50, True, False, False)
            EnableTextBox(TXT_D85, True, False, False)
            EnableTextBox(TXT_D100, True, False, False)

            EnableTextBox(TXT_D50, False, False, False)
            EnableTextBox(TXT_D85, False, False, False)
            EnableTextBox(TXT_D100, False, False, False)

            CMB_D50_Units.Enabled = True
        ElseIf CMB_MeshDataType.SelectedIndex = CMB_MeshDataType.RENVEVIAListGetIndex(2) Then
            LBL_D50.Enabled = False
            LBL_D85.Enabled = False
            LBL_MaxParticleDiameter.Enabled = False

            EnableTextBox(TXT_D50, True, False, False)
            EnableTextBox(TXT_D50, False, True, True)
            EnableTextBox(TXT_D85, True, False, False)
            EnableTextBox(TXT_D85, False, True, True)
            EnableTextBox(TXT_D100, True, False, False)
            EnableTextBox(TXT_D100, False, True, True)
        End If

        ' Runs for every selection, so the mesh grid layout always follows the current data type.
        SetupMeshSizeGrid()
    End Sub

    ''' <summary>
    ''' A right-click records which grid was clicked, opens the shared menu at the click point, and
    ''' cancels the grid's own mouse handling so the click does not also move the selection.
    ''' </summary>
    Private Sub GRD_BeforeMouseDown(sender As System.Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_MeshData.BeforeMouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            CurrentEditGrid = EditGridEnum.editgridMeshData
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        Else
        End If
    End Sub

    Private Sub GRD_MeshData_KeyDownEdit(ByVal eventSender As System.Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_MeshData.KeyDownEdit
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            SpecWindowPasteMultipliers(GRD_MeshData, False)
        End If
        With GRD_MeshData
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Return Then
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub

    Private Sub GRD_PressDensity_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_PressDensity.BeforeMouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            CurrentEditGrid = EditGridEnum.editgridPressDensity
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        Else
        End If
    End Sub

    Private Sub GRD_PressEnthalpy_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_PressEnthalpy.BeforeMouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            CurrentEditGrid = EditGridEnum.editgridPressEnthalpy
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        Else
        End If
    End Sub

    Private Sub mEditGrid_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mEditGrid.Opening
        ' Pressure grids hide Import and Change Max Data Points. The mesh grid with list index 1
        ' hides every item shown here, and every other case shows all of them.
        If CurrentEditGrid = EditGridEnum.editgridPressDensity Or CurrentEditGrid = EditGridEnum.editgridPressEnthalpy Then
            mImport.Visible = False
            mChangeMaxDataPoints.Visible = False
            mClear.Visible = True
            mPaste.Visible = True
            ToolStripSeparator1.Visible = True
        ElseIf CurrentEditGrid = EditGridEnum.editgridMeshData AndAlso CMB_MeshDataType.SelectedIndex = 1 Then
            mImport.Visible = False
            mClear.Visible = False
            mChangeMaxDataPoints.Visible = False
            mPaste.Visible = False
            ToolStripSeparator1.Visible = False
        Else
            mImport.Visible = True
            mClear.Visible = True
            mChangeMaxDataPoints.Visible = True
            mPaste.Visible = True
            ToolStripSeparator1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared menu just below the button, at the button's height. CurrentEditGrid is set
    ''' first because the Opening handler reads it.
    ''' </summary>
    Private Sub BTN_EditEnthalpyPressures_DropdownRectangleClicked(sender As Object, e As EventArgs) Handles BTN_EditEnthalpyPressures.DropdownRectangleClicked
        CurrentEditGrid = EditGridEnum.editgridPressEnthalpy
        mEditGrid.Show(sender, 0, CType(sender, System.Windows.Forms.Button).Height)
    End Sub

    Private Sub BTN_EditDensityPressures_DropdownRectangleClicked(sender As Object, e As EventArgs) Handles BTN_EditDensityPressures.DropdownRectangleClicked
        CurrentEditGrid = EditGridEnum.editgridPressDensity
        mEditGrid.Show(sender, 0, CType(sender, System.Windows.Forms.Button).Height)
    End Sub

    ''' <summary>
    ''' Shows an HTML-enabled hint 10 pixels right of and 30 pixels above the cursor. Because
    ''' AutoHide is off, the hint stays up until the controller hides it.
    ''' </summary>
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As System.Drawing.Bitmap = Nothing)
        Dim loc As Point = Cursor.Position : loc.X += 10 : loc.Y -= 30
        Dim args As New DevExpress.Utils.ToolTipControllerShowEventArgs
        args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False
        TTController.ShowHint(args, loc)
    End Sub

    ''' <summary>
    ''' Runs on each owner-drawn cell of the data grid. A non-empty cell that does not parse as a
    ''' Single gets a warning icon; empty and numeric cells are left to default drawing.
    ''' </summary>
    Private Sub GRD_Data_Validate(sender As C1.Win.C1FlexGrid.C1FlexGrid, E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Data.OwnerDrawCell


        Dim cellContent As String = sender.GetData(E.Row, E.Col)
        Dim imageSize As New Size(16, 16)

        Dim imageX As Integer
        Dim imageY As Integer
        Dim imageBounds As Rectangle


        ' The 16x16 icon sits 7 pixels left of the cell's left edge and is centred vertically. For
        ' a 20-pixel cell, imageY is Top + 2.
        imageX = E.Bounds.Left - 7
        imageY = E.Bounds.Top + ((E.Bounds.Height - imageSize.Height) / 2)
        imageBounds = New Rectangle(imageX, imageY, imageSize.Width, imageSize.Height)




        ' Rows with an index up to and including FrozenRows are skipped; with one frozen row, rows
        ' 0 and 1 get no check.
        If E.Row <= GRD_Data.FrozenRows Then Exit Sub

        If cellContent <> "" Then
            Dim parsedValue As Single
            If Not (Single.TryParse(cellContent, parsedValue)) Then
                ' The cell is drawn first so the icon is painted over its content instead of being
                ' covered by it.
                E.DrawCell()
                E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, imageBounds)
            End If

        End If

    End Sub

#End Region

End Class
