' Builds the equivalent-length, trace-heating, ambient heat-transfer, intermediate-elevation and
' filling-picture parts of the pipe editing form. Each fittings row of the equivalent-lengths grid
' is turned into a loss coefficient and an equivalent length by the junction module. The form then
' sums the adjusted lengths and adds the user-specified length, and this recalculation reruns
' after the user box is left or the multipliers are cleared. The tracing option handlers switch
' one shared label, text box and units combo between a flux layout and a turns-plus-power layout,
' filling them from FormPipeObj. The remaining handlers validate text boxes on leave, rewrite row
' 7 of the heat-transfer grid, scroll grids by mouse wheel and redraw the filling-state picture
' from the connected junctions.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports C1.C1Report
Imports DevExpress.Utils.Extensions
Imports System.Linq

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents CMB_FrictionType As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_HeatTransferModel As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_ResistanceGeometry As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_NumIntermediateElevations As CodeBase.RENVEVIAComboBox
    ''' <summary>
    ''' Column 1 of each row holds the user's multiplier and is the only editable cell; columns 2, 3
    ''' and 4 receive the loss coefficient, equivalent length and multiplied length. RowData holds
    ''' the junction type, and the value read with setting 20 from column 1 holds the spec type.
    ''' </summary>
    Public WithEvents GRD_Equivalent_Lengths As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TXT_EquivLength_TotalAdj As System.Windows.Forms.TextBox
    Public WithEvents TXT_EquivLength_User As System.Windows.Forms.TextBox
    Public WithEvents TXT_EquivLength_Total As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Recomputes every fittings row of the equivalent-lengths grid and the two total boxes. A row
    ''' contributes only when its multiplier k is above zero; the adjusted value k × equivalent
    ''' length is what gets summed.
    ''' </summary>
    Private Sub Update_Pipe_EquivLengths_In_Form()

        Dim I As Integer
        Dim TotalEquivLengthFt, TotalEquivLengthFtAdj, InnerDiamFt As Single
        Dim SpecType As Integer
        Dim ElbowLossCoeff, ElbowEquivLengthFt, RelativeRoughness, k, ElbowEquivLengthFtAdj As Single
        Dim JunctionType As Integer
        Dim GRDDgEqLen As C1FlexGridClassic = Me.GRD_Equivalent_Lengths

        'set the cumulative equivalent length to zero. this will be added up row by row
        'set the other equivalent length to zero. this will be used as needed
        TotalEquivLengthFt = 0
        TotalEquivLengthFtAdj = 0
        ' Both branches hand the junction routines a diameter in inches despite the variable's
        ' name. With "inches" the text is used as-is; otherwise a value of 0.1 in a unit whose
        ' feet factor is 3.28 gives 0.328 ft × 12 ≈ 3.94.
        If Me.CMB_InnerDiameterUnits.Text = "inches" Then
            InnerDiamFt = CommonNumbers.CSingle(TXT_InnerDiameter.Text)
        Else
            'get the diameter in feet then convert to inches as the loss coeff equations are derived in inches
            InnerDiamFt = Units_Mod.Convert_To_Feet(CMB_InnerDiameterUnits.Text) * CommonNumbers.CSingle(CStr(TXT_InnerDiameter.Text)) * 12.0
        End If

        'No formal constants in the spec types because of the multtype junctions

        For I = 1 To GRDDgEqLen.Rows - 1
            ' An empty diameter blanks all four columns of every row, including the user's
            ' multiplier in column 1.
            If String.IsNullOrEmpty(Me.TXT_InnerDiameter.Text) Then
                'if the diameter box is empty, then set the cells to blank
                GRDDgEqLen.set_Cell(0, I, 1, "")
                GRDDgEqLen.set_Cell(0, I, 2, "")
                GRDDgEqLen.set_Cell(0, I, 3, "")
                GRDDgEqLen.set_Cell(0, I, 4, "")
            Else
                JunctionType = GRDDgEqLen.get_RowData(I)
                SpecType = GRDDgEqLen.get_Cell(20, I, 1)
                k = CommonNumbers.CSingle(CStr(GRDDgEqLen.get_Cell(0, I, 1)))

                ' The friction text is passed only when the friction combo is at index 3; every
                ' other friction choice passes the fixed value 120.
                If Me.CMB_FrictionType.SelectedIndex = 3 Then
                    RelativeRoughness = CommonNumbers.CSingle(CStr(Me.TXT_Friction.Text))
                Else
                    RelativeRoughness = 120
                End If

                'get the loss values for the junction type of this grid line
                Select Case JunctionType
                    'Cases for Elbows
                    Case 0
                        Dim EnumSpecType As EquivLengthLossTypeElbowEnum = CType(SpecType, EquivLengthLossTypeElbowEnum)

                        Junction_Mod.EquivLengthLossTypeValues_Elbows(EnumSpecType, InnerDiamFt, ElbowLossCoeff, ElbowEquivLengthFt, RelativeRoughness)
                        SpecType = EnumSpecType

                        'Cases for Tees
                    Case 1
                        Dim EnumSpecType As EquivLengthLossTypeElbowEnum = CType(SpecType, EquivLengthLossTypeElbowEnum)

                        Junction_Mod.EquivLengthLossTypeValues_Tees(EnumSpecType, InnerDiamFt, ElbowLossCoeff, ElbowEquivLengthFt, RelativeRoughness)
                        SpecType = EnumSpecType

                        'Cases for Manual valves
                    Case 2
                        Dim EnumSpecType As EquivLengthLossTypeValveEnum = CType(SpecType, EquivLengthLossTypeValveEnum)
                        Junction_Mod.EquivLengthLossTypeValues_Valves(EnumSpecType, InnerDiamFt, ElbowLossCoeff, ElbowEquivLengthFt, RelativeRoughness)
                        SpecType = EnumSpecType
                End Select

                'assign units to elbows/valve equiv. lengths
                ElbowLossCoeff = ElbowLossCoeff * Units_Mod.Convert_From_Feet(Me.CMB_EquivLengthUnits.Text)
                ElbowEquivLengthFt = ElbowEquivLengthFt * Units_Mod.Convert_From_Feet(Me.CMB_EquivLengthUnits.Text)

                ' Worked case: k = 2 and an equivalent length of 3.5 give 7.00 in column 4. A zero
                ' or negative coefficient writes the NA text to columns 2 to 4 instead of empty
                ' strings, and a missing multiplier blanks them.
                If (k > 0.0) Then 'If multiplier portion is entered
                    If ElbowLossCoeff > 0.0 Then
                        ElbowEquivLengthFtAdj = k * ElbowEquivLengthFt
                        GRDDgEqLen.set_Cell(0, I, 2, Format(ElbowLossCoeff, "####0.00"))
                        GRDDgEqLen.set_Cell(0, I, 3, Format(ElbowEquivLengthFt, "####0.00"))
                        GRDDgEqLen.set_Cell(0, I, 4, Format(ElbowEquivLengthFtAdj, "####0.00"))
                    Else
                        'Cells cannot be let to empty string ""
                        GRDDgEqLen.set_Cell(0, I, 2, Common_Mod.GetSpecialOutputTextNA)
                        GRDDgEqLen.set_Cell(0, I, 3, Common_Mod.GetSpecialOutputTextNA)
                        GRDDgEqLen.set_Cell(0, I, 4, Common_Mod.GetSpecialOutputTextNA)
                    End If
                Else
                    GRDDgEqLen.set_Cell(0, I, 2, "")
                    GRDDgEqLen.set_Cell(0, I, 3, "")
                    GRDDgEqLen.set_Cell(0, I, 4, "")
                End If

                'add the equiv length from this line to the cumulative equiv length from all lines
                TotalEquivLengthFt = TotalEquivLengthFt + CommonNumbers.CSingle(CStr(GRDDgEqLen.get_Cell(0, I, 4)))

            End If
        Next I

        GRDDgEqLen = Nothing

        'add the 'user specified' equiv length to the total equiv length
        TotalEquivLengthFtAdj = TotalEquivLengthFt + CommonNumbers.CSingle(CStr(TXT_EquivLength_User.Text))

        'put the total equivalent length in the total equiv length box.
        TXT_EquivLength_Total.Text = Format(TotalEquivLengthFt, "####0.00")

        'put the total equivalent length (adjusted) in the adjusted total equiv length box.
        TXT_EquivLength_TotalAdj.Text = Format(TotalEquivLengthFtAdj, "####0.00")

    End Sub

    ''' <summary>
    ''' Cancels any edit outside column 1, and cancels edits on the header row 0, so only the
    ''' multiplier can be typed in.
    ''' </summary>
    Private Sub GRD_Equivalent_Lengths_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)

        If e.Col <> 1 Or e.Row < 1 Then
            e.Cancel = True
        Else
            'nothing for now
        End If

    End Sub

    ''' <summary>
    ''' Leaving the user-specified box reruns the whole grid calculation so both totals pick up the
    ''' new value.
    ''' </summary>
    Private Sub TXT_EquivLength_User_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Update_Pipe_EquivLengths_In_Form()

    End Sub

    ''' <summary>
    ''' Blanks the multiplier in rows 1 to 7 and the user length, then recalculates so columns 2 to
    ''' 4 and the totals are rewritten from the cleared inputs.
    ''' </summary>
    Private Sub BTN_ClearAllEquivLength_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim RowIndex As Integer
        With Me.GRD_Equivalent_Lengths
            'This will clear the equiv. length input box and user specified equiv len box
            For RowIndex = 1 To 7
                .set_Cell(0, RowIndex, 1, "")
            Next RowIndex
            TXT_EquivLength_User.Text = ""
        End With

        Update_Pipe_EquivLengths_In_Form()

    End Sub
    Private Sub OPT_PointToPoint_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds the elevation grid header and then copies the pipe length into column 1 of the last
    ''' elevation row.
    ''' </summary>
    Private Sub OPT_LengthFromBeginning_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        UpdateElevGridHeaderRowOnly()
        Me.GRD_PipeElev.set_TextMatrix(Me.GRD_PipeElev.Rows - 1, 1, TXT_Length.Text)
    End Sub
    ''' <summary>
    ''' A blank ambient temperature is accepted. Text that does not parse as a Double shows a
    ''' warning, returns focus and selects the whole entry so the user can retype it.
    ''' </summary>
    Private Sub TXT_TAmb_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try

            Dim ErrString As String
            Dim TestSingleLocal As Double

            If Not String.IsNullOrWhiteSpace(TXT_TAmb.Text) Then
                If Not Double.TryParse(TXT_TAmb.Text, TestSingleLocal) Then
                    ErrString = "Only real numbers allowed in Temperature field."
                    ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    TXT_TAmb.Focus()
                    TXT_TAmb.SelectionStart = 0
                    TXT_TAmb.SelectionLength = TXT_TAmb.Text.Length
                End If
            End If

        Catch ex As Exception
            ShowMessage(ex, Me)
        End Try

    End Sub
    ''' <summary>
    ''' Switches the shared tracing controls to the flux layout. The work runs while the form is
    ''' still hidden, which covers the load, or when the turns-per label is visible, which means the
    ''' turns layout is currently shown.
    ''' </summary>
    Private Sub OPT_TracingFlux_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        'If don't get any sort of change in here when the from loads, put in a Me.Visible check...
        'as the text will get cleared values from defaults...if the pipe doesn't load everything in.
        If Me.OPT_TracingFlux.Checked = False Then Exit Sub

        If Me.LBL_TracingTurnsPer.Visible OrElse Not Me.Visible Then
            'Don't bother doing everything if already set ok.
            Me.LBL_TracingFluxTurns.Text = "Flux:"
            Me.LBL_TracingFluxTurns.Left = Me.TXT_TracingFluxTurns.Left - 7 - Me.LBL_TracingFluxTurns.Width
            ' Widens the combo by the gap to the turns-per label, then moves it there, so its
            ' right edge stays put. For example, Left 300, Width 100 and a label at 250 give Left
            ' 250, Width 150, with the right edge still at 400.
            Me.CMB_TracingFluxTurns.Width += (Me.CMB_TracingFluxTurns.Left - Me.LBL_TracingTurnsPer.Left)
            Me.CMB_TracingFluxTurns.Left = Me.LBL_TracingTurnsPer.Left
            Me.LBL_TracingTurnsPer.Visible = False
            Me.LBL_TracingPower.Visible = False
            Me.TXT_TracingPower.Visible = False
            Me.CMB_TracingPower.Visible = False
            Units_Mod.Load_HeatFlux_Units(CMB_TracingFluxTurns)

            ' Stored values are shown only once the form is visible and the pipe's trace type is
            ' flux. Because And does not short-circuit, the units combo is set even when the
            ' stored flux is zero, while the text box is left empty.
            If Me.Visible AndAlso FormPipeObj.TraceType = TraceTypeEnum.Flux Then
                If (FormPipeObj.HeatFluxWithConvection > 0.0) And Change_ComboBox_ListIndex(CMB_TracingFluxTurns, FormPipeObj.HeatFluxWithConvectionUnits) Then
                    TXT_TracingFluxTurns.Text = FormPipeObj.HeatFluxWithConvection
                Else
                    TXT_TracingFluxTurns.Text = ""
                End If
            Else
                TXT_TracingFluxTurns.Text = ""
            End If

        End If

    End Sub
    ''' <summary>
    ''' Mirror of the flux handler for the turns layout. It runs during load or when the turns-per
    ''' label is hidden, and it restores the power controls and places the combo to the right of the
    ''' turns-per label.
    ''' </summary>
    Private Sub OPT_TracingPowerTurns_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        'If don't get any sort of change in here when the from loads, put in a Me.Visible check...
        'as the text will get cleared values from defaults...if the pipe doesn't load everything in.
        If Me.OPT_TracingPowerTurns.Checked = False Then Exit Sub

        If Me.LBL_TracingTurnsPer.Visible = False OrElse Not Me.Visible Then
            'Don't bother doing everything if already set ok.
            Me.LBL_TracingFluxTurns.Text = "Turns:"
            Me.LBL_TracingFluxTurns.Left = Me.LBL_TracingPower.Left
            Me.CMB_TracingFluxTurns.Left = Me.LBL_TracingTurnsPer.Right + 7
            Me.CMB_TracingFluxTurns.Width = CMB_TracingPower.Width
            Me.LBL_TracingTurnsPer.Visible = True
            Me.LBL_TracingPower.Visible = True
            Me.TXT_TracingPower.Visible = True
            Me.CMB_TracingPower.Visible = True

            Units_Mod.Load_Length_Units(CMB_TracingFluxTurns)
            Units_Mod.LoadUnitsInCombo(CMB_TracingPower, 43)

            If Me.Visible AndAlso FormPipeObj.TraceType = TraceTypeEnum.PowerAndNumberTurns Then
                ' All four terms are evaluated because And does not short-circuit, so both unit
                ' combos are set even if a value fails its check. A turns value of zero is
                ' accepted, but power must be above zero, or both boxes are cleared.
                If FormPipeObj.NumTurnsPerLen >= 0.0 And Change_ComboBox_ListIndex(CMB_TracingFluxTurns, FormPipeObj.NumTurnsPerLenUnits) And FormPipeObj.PowerPerLen > 0.0 And Change_ComboBox_ListIndex(CMB_TracingPower, FormPipeObj.PowerPerLenUnits) Then
                    TXT_TracingFluxTurns.Text = FormPipeObj.NumTurnsPerLen
                    TXT_TracingPower.Text = FormPipeObj.PowerPerLen
                Else
                    TXT_TracingFluxTurns.Text = ""
                    TXT_TracingPower.Text = ""
                End If
            Else
                TXT_TracingFluxTurns.Text = ""
                TXT_TracingPower.Text = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' One text box serves as buried pipe depth when the heat-transfer model value is 7 and as
    ''' ambient fluid velocity otherwise. A non-empty entry must parse as a Single and be above
    ''' zero; for example, "0" or "-1" raises the "greater than zero" message.
    ''' </summary>
    Private Sub TXT_FluidVelocity_PipeDepth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim ErrString As String = Nothing
        Try

            Dim TestSingleLocal As Single

            If Not String.IsNullOrEmpty(Me.TXT_FluidVelocity_PipeDepth.Text) Then
                If Single.TryParse(Me.TXT_FluidVelocity_PipeDepth.Text, TestSingleLocal) = False Then
                    If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 7 Then
                        ErrString = "Only real numbers allowed in Buried Pipe Depth field."
                    Else
                        ErrString = "Only real numbers allowed in Ambient Fluid Velocity field."
                    End If

                ElseIf TestSingleLocal <= 0 Then
                    If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 7 Then
                        ErrString = "Buried Pipe Depth value must be greater than zero."
                    Else
                        ErrString = "Ambient Fluid Velocity value must be greater than zero."
                    End If
                End If
            End If

            ' Any collected error is shown once, then focus returns with the text fully selected.
            If Not String.IsNullOrEmpty(ErrString) Then
                ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                TXT_FluidVelocity_PipeDepth.Focus()
                TXT_FluidVelocity_PipeDepth.SelectionStart = 0
                TXT_FluidVelocity_PipeDepth.SelectionLength = TXT_FluidVelocity_PipeDepth.Text.Length
            End If

        Catch ex As Exception
            ShowMessage(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites row 7 of the heat-transfer grid. A geometry value of 1 always resets it to External
    ''' with the first source text and clears columns 3 and 6.
    ''' </summary>
    Private Sub CMB_ResistanceGeometry_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        With GRD_HeatTransfer
            If CMB_ResistanceGeometry.RENVEVIAListSelectedValue() = 1 Then
                .set_TextMatrix(7, 0, "External")
                .set_TextMatrix(7, 2, CStr(IntConvSourceText(0)))
                .set_TextMatrix(7, 3, "")
                .set_TextMatrix(7, 6, "")
            Else
                ' For other geometries the row changes only when the model differs from
                ' LastHTModelType, which this method reads but does not update. Model 7 makes it a
                ' user-specified Soil row.
                If LastHTModelType <> CMB_HeatTransferModel.RENVEVIAListSelectedValue() Then
                    If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 7 Then
                        .set_TextMatrix(7, 0, "Soil")
                        .set_TextMatrix(7, 2, "User Specified")
                        .set_TextMatrix(7, 6, "")

                    Else
                        'ok, if stay eitherof same type, then don't change anything,because things can change.
                        If (CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 2 And (LastHTModelType = 5 Or LastHTModelType = 6)) Or (CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 5 And (LastHTModelType = 2 Or LastHTModelType = 6)) Or (CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 6 And (LastHTModelType = 5 Or LastHTModelType = 2)) Then
                        Else
                            .set_TextMatrix(7, 0, "External")
                            .set_TextMatrix(7, 2, IntConvSourceText(1))
                            .set_TextMatrix(7, 6, GetExternalConvectionModelText(pipeExtConvectionEnum.ForcedConvection))
                            .set_TextMatrix(7, 3, "")
                        End If
                    End If

                End If
            End If
        End With

    End Sub

    Private Sub BTN_AmbientHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Opens the buried-pipe help topic for model 7 and the convective heat transfer topic for
        ' every other model.
        If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 7 Then
            HelpLinks(HelpEnum.Buried_Pipes).OpenHelpFile()
        Else
            HelpLinks(HelpEnum.Convective_Heat_Transfer).OpenHelpFile()
        End If
    End Sub


    ''' <summary>
    ''' Each wheel notch moves the top row by 5. Upward scrolling is allowed once the top row is at
    ''' least 1, and downward scrolling while the last visible row is before the row count.
    ''' </summary>
    Private Sub GRD_Equivalent_Lengths_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim k As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = GRD_Equivalent_Lengths
        If e.Delta > 0 And k.TopRow >= 1 Then
            k.TopRow -= 5
        ElseIf e.Delta < 0 And k.BottomRow < k.Rows Then
            k.TopRow += 5
        End If
        k = Nothing
    End Sub

    Private Sub GRD_Fluid_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Fluid.MouseWheel
        Dim k As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = GRD_Fluid
        If e.Delta > 0 And k.TopRow >= 1 Then
            k.TopRow -= 5
        ElseIf e.Delta < 0 And k.BottomRow < k.Rows Then
            k.TopRow += 5

        End If
        k = Nothing
    End Sub

    ''' <summary>
    ''' The body is compiled only when xMA_ONLY is not defined; otherwise the handler does nothing.
    ''' </summary>
    Private Sub GRD_HeatTransfer_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
#If Not xMA_ONLY Then
        Dim k As RENVEVIAGrid = GRD_HeatTransfer
        If e.Delta > 0 And k.TopRow >= 1 Then
            k.TopRow -= 5
        ElseIf e.Delta < 0 And k.BottomRow < k.Rows Then
            k.TopRow += 5
        End If
        k = Nothing
#End If

    End Sub

    ''' <summary>
    ''' Same wheel logic as the other grids but with a step of 3 rows.
    ''' </summary>
    Private Sub GRD_PipeElev_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeElev.MouseWheel
        Dim k As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = GRD_PipeElev
        If e.Delta > 0 And k.TopRow >= 1 Then
            k.TopRow -= 3
        ElseIf e.Delta < 0 And k.BottomRow < k.Rows Then
            k.TopRow += 3
        End If
        k = Nothing
    End Sub
    ''' <summary>
    ''' Explains why the friction model is disabled, with the viscosity model panel as the linked
    ''' help topic and no owner window.
    ''' </summary>
    Private Sub LBL_DisableInfo_FrictionModel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim AllowModelText As String = ("The pipe Friction Model cannot be used because a non-Newtonian friction model is used." + vbCrLf + vbCrLf +
    "Each available non-Newtonian Viscosity model is based on empirical correlations that describe the pressure loss or friction factor in a pipe and inherently account for any pipe friction effects.")
        ShowMessage(AllowModelText, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpEnum.Viscosity_Model_Panel)
    End Sub

    ''' <summary>
    ''' Builds the choices for the intermediate elevation count from the model's table limit. Every
    ''' value from 1 to 100 is listed, then steps of 10 up to 1000, then steps of 100. For a limit
    ''' of 1234 this gives 1–100, 110–1000, 1100 and 1200, and then 1234 itself.
    ''' </summary>
    Private Sub FillIntermediateElevationsCombobox()

        Dim IntermediateDataPoints As New SortedSet(Of Integer)
        Dim I As Integer

        For I = 1 To If(ParameterData.MaxDataPointsInTablesThisModel > 100, 100, ParameterData.MaxDataPointsInTablesThisModel)
            IntermediateDataPoints.Add(I)
        Next

        If ParameterData.MaxDataPointsInTablesThisModel > 100 Then
            For I = 110 To If(ParameterData.MaxDataPointsInTablesThisModel > 1000, 1000, ParameterData.MaxDataPointsInTablesThisModel) Step 10
                IntermediateDataPoints.Add(I)
            Next
        End If

        If ParameterData.MaxDataPointsInTablesThisModel > 1000 Then
            For I = 1100 To ParameterData.MaxDataPointsInTablesThisModel Step 100
                IntermediateDataPoints.Add(I)
            Next
        End If

        ' The limit is added when the stepping skips it, and the count derived from the elevation
        ' grid (rows minus two) is added so the current setting is always in the list. SortedSet
        ' keeps the entries ascending without duplicates.
        If Not IntermediateDataPoints.Contains(ParameterData.MaxDataPointsInTablesThisModel) Then
            IntermediateDataPoints.Add(ParameterData.MaxDataPointsInTablesThisModel)
        End If

        If Not IntermediateDataPoints.Contains(GRD_PipeElev.Rows - 2) Then IntermediateDataPoints.Add(GRD_PipeElev.Rows - 2)

        ' Items are added between BindStart and BindEnd, in the set's ascending order.
        With CMB_NumIntermediateElevations
            .BindStart()
            For Each dataPoint As Integer In IntermediateDataPoints
                .RENVEVIAListAdd(dataPoint.ToString(), dataPoint)
            Next
            .BindEnd()
        End With

    End Sub


    ''' <summary>
    ''' Shows three paragraphs on the temperature override: what it forces, the ambient-temperature
    ''' fallback for the convective model, and the boundary-temperature fallback for other models.
    ''' </summary>
    Private Sub BTN_TemperatureOverrideHelp_Click(sender As Object, e As EventArgs)
        Dim helpMessages As StringBuilder = New StringBuilder

        helpMessages.AppendLine("Enabling the temperature override will force the fluid temperature in this pipe to the specified value if the flow is initially zero.")
        helpMessages.AppendLine()
        helpMessages.AppendLine("For the 'Convective Heat Transfer' model, when the temperature override is not used and the flow is initially zero, the Arrow Steady solver will set the fluid temperature to the ambient temperature.")
        helpMessages.AppendLine()
        helpMessages.AppendLine("For all other Pipe Heat Transfer models, the fluid temperature will be set to a connected boundary temperature.")

        ShowMessage(helpMessages, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
    End Sub

    ''' <summary>
    ''' A typed positive integer is handled as if it were picked from the list. Non-numeric text,
    ''' zero and negative values are ignored.
    ''' </summary>
    Private Sub CMB_NumIntermediateElevations_TextChanged(sender As Object, e As EventArgs) Handles CMB_NumIntermediateElevations.TextChanged
        Dim intVal As Integer = -1
        If Integer.TryParse(CMB_NumIntermediateElevations.Text, intVal) AndAlso intVal > 0 Then CMB_NumIntermediateElevations_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub UpdatePipeFillingInterface()
        UpdatePipeFillingInterfacePicture()
    End Sub
    ''' <summary>
    ''' Draws the filling-state picture onto the pipe bitmap. The junction icons go first, then the
    ''' fluid tiles every 3 pixels between the inner cap edges at x = 204 and x = 597, then the
    ''' interface marker, and the end cap last so it sits on top.
    ''' </summary>
    Private Sub UpdatePipeFillingInterfacePicture()

        Dim endCapPoint As Point = New Point(0, 10)
        Dim interfacePoint As Point = New Point(endCapPoint.X, endCapPoint.Y)
        Dim firstCapInnerEdge As Point = New Point(204, endCapPoint.Y)
        Dim secondCapInnerEdge As Point = New Point(597, endCapPoint.Y)
        ' The four images are reassigned from resources on every call before anything is drawn on
        ' the pipe image.
        FillingPipe = My.Resources.PipeFillingPipe
        FillingEndCap = My.Resources.PipeEndCap
        FillingInterface = My.Resources.PipeFillingInterface
        FillingFluid = My.Resources.PipeLiquidFluid

        Dim x As Integer
        Dim FillingGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(FillingPipe)
        UpdateFillingJunctionPicture(FillingGraphics)
        ' interfacePoint starts at the end-cap point and is passed with both cap edges before it
        ' is used as the limit of the fill loops.
        ComputeInterfaceImageLocation(interfacePoint, firstCapInnerEdge, secondCapInnerEdge)
        If OPT_FillingDraining_Interface.Checked = True Then
            If OPT_FillingDraining_LiquidGasInterface.Checked Then
                ' A liquid-gas interface fills from the first cap rightward up to the interface. A
                ' gas-liquid interface fills from the second cap leftward down to it.
                For x = firstCapInnerEdge.X To interfacePoint.X - 1 Step +3
                    FillingGraphics.DrawImage(FillingFluid, New Point(x, endCapPoint.Y))
                Next
            ElseIf OPT_FillingDraining_GasLiquidInterface.Checked Then
                For x = secondCapInnerEdge.X To interfacePoint.X + 1 Step -3
                    FillingGraphics.DrawImage(FillingFluid, New Point(x, endCapPoint.Y))
                Next
            End If
            FillingGraphics.DrawImage(FillingInterface, interfacePoint)
        ElseIf OPT_FillingDraining_LiquidFull.Checked Then
            For x = firstCapInnerEdge.X To secondCapInnerEdge.X Step +3
                FillingGraphics.DrawImage(FillingFluid, New Point(x, endCapPoint.Y))
            Next
        End If
        FillingGraphics.DrawImage(FillingEndCap, endCapPoint)
        ' The Graphics object is disposed before the finished bitmap is assigned to the picture
        ' box.
        FillingGraphics.Dispose()
        PIC_FillingPipe.Image = FillingPipe
    End Sub

    ''' <summary>
    ''' Draws each connected junction's icon at a fixed spot on the pipe image and shows its label
    ''' text. A junction label of zero or less means no connection and shows "None".
    ''' </summary>
    Private Sub UpdateFillingJunctionPicture(ByRef Graphic As System.Drawing.Graphics)
        Dim JctType As Integer
        Dim UpstreamJctIconLocaton = New Point(25, 44) ' Careful: Point(0, 0) is the upper left corner
        Dim DownstreamJctIconLocation = New Point(661, 44)

        If FormPipeObj.UpstreamJctLabel > 0 Then
            ' The junction's type selects both the icon and its default colour from the toolbox
            ' data, drawn unrotated.
            JctType = GlobalDeclarations.JctObj(FormPipeObj.UpstreamJctIndex).JctType
            'there are no user-defined junction icons for pipe modeling so this routine is not important
            FillingUpstreamJct = Junction_Mod.GetJunctionIcon(CType(JctType, GlobalDeclarations.JunctionTypeEnum), ComponentData.ToolboxData(JctType).UserDefaultIcon, RotateFlipType.RotateNoneFlipNone, ComponentData.ToolboxData(JctType).UserDefaultColor, False)
            Graphic.DrawImage(FillingUpstreamJct, UpstreamJctIconLocaton)
            LBL_UpstreamJctNumber.Text = GlobalDeclarations.JctObj(FormPipeObj.UpstreamJctIndex).JctLabelText
        Else
            LBL_UpstreamJctNumber.Text = "None"
        End If

        If FormPipeObj.DownstreamJctLabel > 0 Then
            JctType = GlobalDeclarations.JctObj(FormPipeObj.DownstreamJctIndex).JctType
            'there are no user-defined junction icons for pipe modeling so this routine is not important
            FillingDownstreamJct = Junction_Mod.GetJunctionIcon(CType(JctType, GlobalDeclarations.JunctionTypeEnum), ComponentData.ToolboxData(JctType).UserDefaultIcon, RotateFlipType.RotateNoneFlipNone, ComponentData.ToolboxData(JctType).UserDefaultColor, False)
            Graphic.DrawImage(FillingDownstreamJct, DownstreamJctIconLocation)
            LBL_DownstreamJctNumber.Text = GlobalDeclarations.JctObj(FormPipeObj.DownstreamJctIndex).JctLabelText
        Else
            LBL_DownstreamJctNumber.Text = "None"
        End If
    End Sub
End Class
