' Keeps the valve form's percent-open characteristic grid and the controls around it in step with
' what the user enters. Changes to the full-open Cv, the rangeability or the source selection
' refill grid column 1 with percent open and column 2 with Cv. The fill uses a predefined profile,
' a user linear line or a user equal-percent curve. After a refill, TXT_PctOpen_Leave is re-run
' when the characteristic source is checked, and the graphs are redrawn. Other handlers convert
' equivalent-length units through PreviousEquivLengthUnits, trim the event-operator lists and show
' help dialogs. LoadFlag and HighlightOn are read throughout. Option Compare Text makes the "="
' string comparisons here case-insensitive.
Option Compare Text

#Region "Imports"


Imports EGIS.ShapeFileLib

Imports Microsoft.VisualBasic.ControlChars

Imports DevExpress.Utils


#End Region


Partial Friend Class Valve_Form
    Inherits Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining

#Region "General Code"

#End Region


#Region "Transient Box"

#End Region

#Region "Valve Area Box"


    ''' <summary>
    ''' Colours every non-header column, from 1 to Cols-1, over rows 1 to Rows-1. The branches are
    ''' tested in order, so column 3 always gets OptionalColor whatever options are set. Column 4 is
    ''' highlighted or white only when both the characteristic source is checked and the xT frame is
    ''' enabled.
    ''' </summary>
    Private Sub ColorPctOpenGrid()
        With GRD_PctOpen
            Dim cc As Integer
            For cc = 1 To .Cols - 1
                If cc = 3 Then
                    .Cell(6, 1, cc, .Rows - 1, cc) = OptionalColor
                ElseIf OPT_ValveSource_Characteristic.Checked = True And FRM_XtSource.Enabled = True And cc = 4 Then
                    .Cell(6, 1, cc, .Rows - 1, cc) = If(HighlightOn = True, GetHighlightColor(), System.Drawing.Color.White)
                ElseIf _
                    OPT_AbsoluteTransient_OpenPct.Checked = False And OPT_ValveSource_Characteristic.Checked = False Then
                    .Cell(6, 1, cc, .Rows - 1, cc) = OptionalColor
                Else
                    ' A non-zero source index means columns 1 and 2 are written by the fill
                    ' methods, so they are shown in ButtonFace. Index 0 leaves them highlighted or
                    ' white like the other columns.
                    If CMB_CharacteristicSource.SelectedIndex <> 0 And (cc = 1 Or cc = 2) Then
                        .Cell(6, 1, cc, .Rows - 1, cc) = SystemColors.ButtonFace
                    Else
                        .Cell(6, 1, cc, .Rows - 1, cc) = If(HighlightOn = True, GetHighlightColor(), _
                                                                 System.Drawing.Color.White)
                    End If
                End If
            Next cc
        End With
    End Sub

    ''' <summary>
    ''' Chooses the fill by source index. Index 3 needs both Cv and rangeability to be numeric.
    ''' Index 5 fills a linear line. Any other index goes to the predefined fill, which does nothing
    ''' for indexes outside its table, such as 0. UpdateTransGraphTab also handles this same event.
    ''' </summary>
    Private Sub TXT_Char_FullOpenCV_TextChanged(sender As Object, e As EventArgs) Handles TXT_Char_FullOpenCV.TextChanged
        If CMB_CharacteristicSource.SelectedIndex = 3 Then 'User Equal Percent
            If IsNumeric(TXT_Char_FullOpenCV.Text) AndAlso IsNumeric(TXT_Char_Rangeability.Text) = True Then
                FillPctOpenGrid_EqualPct()
            End If

        Else
            If IsNumeric(TXT_Char_FullOpenCV.Text) Then
                If CMB_CharacteristicSource.SelectedIndex = 5 Then 'User Linear
                    FillPctOpenGrid_Linear()
                Else
                    FillCVVsPctOpenGridWithPreDefinedVals()
                End If

            End If
        End If

        ' Re-applies the current percent open so that values derived from it follow the new curve.
        ' The leave handler is called directly with Nothing as its event args.
        If (OPT_ValveSource_Characteristic.Checked) Then
            If (IsNumeric(TXT_PctOpen.Text)) Then TXT_PctOpen_Leave(Me, Nothing)
        End If

        UpdateCharacteristicGraph(False)

    End Sub

    Private Sub EventOperatorUndefinedCheck()
        ' The operator checks below run only when no transient is applied.
        If OPT_ApplyTransient_None.Checked = False Then Exit Sub
        If CMB_EventOperator_FirstEvent.SelectedIndex = -1 Then
        Else
        End If

        If CMB_EventOperator_SecondEvent.SelectedIndex = -1 Then
        Else
        End If
    End Sub

    ''' <summary>
    ''' Refills with the equal-percent curve whenever both boxes are numeric, whatever source index
    ''' is selected. The characteristic graph is redrawn only in that case.
    ''' </summary>
    Private Sub TXT_Char_Rangeability_TextChanged(sender As Object, e As EventArgs) Handles TXT_Char_Rangeability.TextChanged
        If IsNumeric(TXT_Char_FullOpenCV.Text) AndAlso IsNumeric(TXT_Char_Rangeability.Text) = True Then
            FillPctOpenGrid_EqualPct()
            UpdateCharacteristicGraph(False)
        End If

        If (OPT_ValveSource_Characteristic.Checked) Then
            If (IsNumeric(TXT_PctOpen.Text)) Then TXT_PctOpen_Leave(Me, Nothing)
        End If

    End Sub

    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged
        ' Skipped while the form is loading, so that setting the stored selection does not alter
        ' the list.
        If LoadFlag = True Then Exit Sub
        ' Once any item other than index 2 is chosen, item 2 is removed from the list. This
        ' happens only if it is still the operator GetOperatorText(2) with value 2. After the
        ' removal it no longer matches, so the removal happens at most once.
        If Not CMB_EventOperator_FirstEvent.SelectedIndex = 2 Then
            If CMB_EventOperator_FirstEvent.RENVEVIAList.Item(2).Name = GetOperatorText(2) And
               CMB_EventOperator_FirstEvent.RENVEVIAList.Item(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList.Item(2))
                ' Removal shifts later items up by one, so a selection above 2 moves down to stay
                ' on the same item. For example, selection 4 becomes 3. Selections 0 and 1 are
                ' unaffected.
                If selIndex > 2 Then CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1 Else CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        CMB_EventOperator_SecondEvent.SelectedIndexChanged
        If LoadFlag = True Then Exit Sub
        If Not CMB_EventOperator_SecondEvent.SelectedIndex = 2 Then
            If CMB_EventOperator_SecondEvent.RENVEVIAList.Item(2).Name = GetOperatorText(2) And
               CMB_EventOperator_SecondEvent.RENVEVIAList.Item(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
                CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList.Item(2))
                If selIndex > 2 Then CMB_EventOperator_SecondEvent.SelectedIndex = selIndex - 1 Else CMB_EventOperator_SecondEvent.SelectedIndex = selIndex
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub CMB_LengthUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_LengthUnits.SelectedIndexChanged
        ' When equivalent length is not the source, only the unit name is recorded. A later
        ' conversion then knows which units the values are in.
        If OPT_ValveSource_EquivLength.Checked = False Then
            PreviousEquivLengthUnits = CMB_LengthUnits.Text
        Else
            ' The conversion must run before PreviousEquivLengthUnits is overwritten, because it
            ' reads that field as the units the values are currently in.
            ConvertEquivLengthUnitsForForm()
            FormJctObj.JValve.EquivLengthUnits = CMB_LengthUnits.RENVEVIAListSelectedNameDisplayText
            LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text
            PreviousEquivLengthUnits = CMB_LengthUnits.Text
        End If
    End Sub

    Private Sub ConvertEquivLengthUnitsForForm(Optional ByVal FromValveSourceChanged As Boolean = False)
        ' If either box shows the special N/A text, only the invalid marker is shown and both
        ' values are left untouched.
        If TXT_LengthVal.Text = GetSpecialOutputTextNA() OrElse TXT_AdjustedLengthVal.Text = GetSpecialOutputTextNA() _
            Then
            PIC_EquivLengthInvalid.Visible = True
        Else
            PIC_EquivLengthInvalid.Visible = False
            Dim CurUnits As String
            ' A call made from a valve-source change treats the current values as feet, instead of
            ' using the last recorded units.
            If FromValveSourceChanged = True Then
                CurUnits = "feet"
            Else
                CurUnits = PreviousEquivLengthUnits
            End If
            Dim NewUnits As String = CMB_LengthUnits.RENVEVIAListSelectedNameText
            Dim TempVal As Single = CommonNumbers.CSingle(TXT_LengthVal.Text, False, False)
            Dim TempVal2 As Single = CommonNumbers.CSingle(TXT_AdjustedLengthVal.Text, False, False)
            ' Both the length and the adjusted length are passed through ConvertValue with the new
            ' and current unit names. Str gives a leading space for positive numbers, which Trim
            ' removes. Str always writes a period as the decimal separator.
            TXT_LengthVal.Text = Str(Units_Mod.ConvertValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, _
                                                               TempVal, NewUnits, CurUnits, -1)).Trim
            TXT_AdjustedLengthVal.Text =
                Str(Units_Mod.ConvertValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, TempVal2, NewUnits,
                                              CurUnits, -1)).Trim
        End If
    End Sub

    Private Sub OPT_Loss_ReducedPort_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Loss_ReducedPort.CheckedChanged
        ' CheckedChanged also fires when the option is unchecked, so only the checking of this
        ' option acts.
        If Not OPT_Loss_ReducedPort.Checked Then Exit Sub

        ' The loss text is kept during loading so that a stored value is not wiped.
        If Not LoadFlag Then TXT_Loss.Text = ""
        ' String.Contains is case-sensitive even under Option Compare Text. The label must hold
        ' "Area" with exactly this casing for the area units to be loaded.
        If LBL_PortDia.Text.Contains("Area") Then
            Units_Mod.Load_Area_Units(CMB_RedPortUnits)
        Else
            Units_Mod.Load_Diameter_Units(CMB_RedPortUnits)
        End If
        FormJctObj.JValve.LossType = GlobalDeclarations.JunctLossTypeEnum.JLossTypeValveDiameter
        ArrangeFormForLossModel()

        ' Runs only when highlighting is on, after the form has been rearranged for the new loss
        ' model.
        If HighlightOn = True Then ToggleHighlightTwice()

    End Sub


    Private Sub BTN_CharacteristicSourceHelp_Click(sender As Object, e As EventArgs) Handles BTN_CharacteristicSourceHelp.Click
        Const sMsg As String = "A Valve Characteristic is optional input unless you are using a time vs. open percent transient." & vbCrLf & vbCrLf & "Transient behavior can depend heavily on accurate valve transients - this data, if it is available or can be approximated by typical values, is strongly recommended to include when possible."
        ' Each help button passes its message to ShowMessage together with a HelpSource topic, so
        ' that the dialog can link to the matching help page.
        ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing, HelpSource.HelpEnum.ValveCharacteristic_BTNHelp, MessageBoxDefaultButton.Button1, "Valve Characteristic", 0)
    End Sub

    Private Sub BTN_XTHelp_Click(sender As Object, e As EventArgs) Handles BTN_XTHelp.Click
        Dim sMsg As New Text.StringBuilder
        ' The two AppendLine calls put a blank line between the paragraphs of the message.
        sMsg.Append(
            "xT is known as the Terminal Pressure Drop Ratio. This is the Pressure Ratio, x = dP/P_in, at which flow through the valve becomes sonically choked, and lowering downstream pressure (increasing x) does not provide additional flow.")
        sMsg.AppendLine()
        sMsg.AppendLine()
        sMsg.Append(
            "Cv and xT are defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), Flow Equations for Sizing Control Valves, Approved August 27, 2012.")
        sMsg.Append(
            "Note that there are numerous other definitions of Cv for gas valves which yield different pressure drop predictions than ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing, HelpSource.HelpEnum.ValvexT_BTNHelp,
                    MessageBoxDefaultButton.Button1, "xT Help")
    End Sub

    Private Sub BTN_XTGuide_Click(sender As Object, e As EventArgs) Handles BTN_XTGuide.Click
        ' The guide is shown modally, and Using disposes it once its values have been read.
        Using NewForm As New ValveXtGuide_Form
        NewForm.ShowDialog(Me)
        ' Cancel leaves FD, FL and xT exactly as they were.
        If NewForm.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        TXT_FD.Text = ""
        TXT_FL.Text = ""
        ' Each box is cleared first and refilled only with a positive value, so a zero or negative
        ' value from the guide leaves it blank.
        If NewForm.FD > 0 Then TXT_FD.Text = ToSTR(NewForm.FD)
        If NewForm.FL > 0 Then TXT_FL.Text = ToSTR(NewForm.FL)
        'Tool only updates xT for Pct Open xT Source
        If Not OPT_ValveSource_Characteristic.Checked Then
            TXT_xt.Text = ""
            If NewForm.XT > 0 Then TXT_xt.Text = ToSTR(NewForm.XT)
        End If
        End Using

    End Sub

    Private Sub BTN_RestrictedHelp_Click(sender As Object, e As EventArgs) Handles BTN_RestrictedHelp.Click
        Const sMsg As String =
            "A Sonic CdA is the equivalent to a Sonic Cd multiplied by the physical restricted area. This CdA represents an area at which sonic choking occurs under the appropriate conditions. A given mass flow rate and upstream condition will require a certain amount of flow area at Mach 1. If the required area is larger than the entered Sonic CdA value, the junction will be choked - and limited to the Sonic CdA."
        ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing,
                    HelpSource.HelpEnum.ValveSonicArea_BTNHelp, MessageBoxDefaultButton.Button1, "Sonic Area - CdA", 0)
    End Sub

    Private Sub BTN_BasisAreaHelp_Click(sender As Object, e As EventArgs) Handles BTN_BasisAreaHelp.Click
        Const sMsg As String =
            "K Factors are defined relative to a velocity. This velocity is calculated with a flow rate and physical area, known as the Basis Area. This basis area is typically the upstream pipe inside diameter, but it can be specified as another value."
        ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing,
                    HelpSource.HelpEnum.ValveBasisArea_BTNHelp, MessageBoxDefaultButton.Button1, "Basis Area Help", 0)
    End Sub

    Private Sub BTN_FLFDHelp_Click(sender As Object, e As EventArgs) Handles BTN_FLFDHelp.Click
        Dim sMsg As New Text.StringBuilder
        sMsg.Append(
            "FL and FD are correction factors to Cv for non-turbulent flow, defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        sMsg.AppendLine(" If these values are available from the manufacturer, the manufacturer values should be used.")
        sMsg.AppendLine()
        sMsg.AppendLine("If the flow is turbulent, these values do not impact results and are thus not needed.")
        ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing,
                    HelpSource.HelpEnum.ValveFLFD_BTNHelp, MessageBoxDefaultButton.Button1, "FL, FD Help")
    End Sub

    Private Sub BTN_ValveIDHelp_Click(sender As Object, e As EventArgs) Handles BTN_ValveIDHelp.Click
        Dim sMsg As New Text.StringBuilder
        sMsg.AppendLine(
            "Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD). If the pipe and valve diameters are the same this data will have no effect.")
        sMsg.AppendLine()
        sMsg.AppendLine("If area change losses are accounted for elsewhere, this field should be left blank.")
        ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing, HelpSource.HelpEnum.ValveID_BTNHelp,
                    MessageBoxDefaultButton.Button1, "Valve ID Help")
    End Sub

    Private Sub TAB_Curve_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TAB_Curve.SelectedPageChanged
        ' Only the graph on the page now shown is redrawn.
        If TAB_Curve.SelectedTabPage Is TAB_Characteristic_Graph Then
            UpdateCharacteristicGraph(False)
        ElseIf TAB_Curve.SelectedTabPage Is TAB_TransBehavior_Graph Then
            UpdateTransientGraph(False)
        End If
    End Sub

    Private Sub FillCVVsPctOpenGridWithPreDefinedVals()

        Dim Characteristic As GlobalDeclarations.OpenPctProfileEnum
        Select Case CMB_CharacteristicSource.SelectedIndex
            Case 1
                Characteristic = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedBall
            Case 2
                Characteristic = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly
            Case 4
                Characteristic = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe
            Case 6
                Characteristic = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedPlug
            Case 7
                Characteristic = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedQuick
            Case Else
                Exit Sub
        End Select

        GRD_PctOpen.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)

        Dim NumGridRows As Integer = 100
        ' The data rows run from 1 to 101, and row 0 holds the headers. A grid with 101 or fewer
        ' rows cannot hold row index 101, so it is enlarged first.
        If GRD_PctOpen.Rows <= NumGridRows + 1 Then ResetMaxGridRowsOnDataLoad(GRD_PctOpen, NumGridRows + 1, 1, False)
        LoadPctOpenGridHeaders()
        ColorPctOpenGrid()

        Dim FullOpenCV As Single = CommonNumbers.CSingle(TXT_Char_FullOpenCV.Text, False, False)
        Dim FractionOpenIncrement As Single
        Dim AbsolutColumn As Single
        For I = 0 To NumGridRows
            ' VB "/" always divides in floating point, so I = 25 gives 25 / 100 * 100 = 25 percent
            ' rather than 0. The rows step by 1 percent, from 0 to 100.
            FractionOpenIncrement = I / NumGridRows * 100

            AbsolutColumn =
                GetPreDefinedCvFromPercent(Characteristic, FractionOpenIncrement, FullOpenCV, 0)

            GRD_PctOpen.TextMatrix(I + 1, 1) = FormatStandard(ToSTR(FractionOpenIncrement), True)

            GRD_PctOpen.TextMatrix(I + 1, 2) = FormatStandard(ToSTR(AbsolutColumn), True)

        Next I

    End Sub

    Private Sub CMB_CharacteristicSource_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles _
        CMB_CharacteristicSource.SelectionChangeCommitted
        ' Choosing index 0 reloads the headers of both grids but leaves the grid content as it
        ' was.
        If CMB_CharacteristicSource.SelectedIndex = 0 Then
            LoadPctOpenGridHeaders()
            LoadTransientGridHeaders()
        End If
    End Sub

    ''' <summary>
    ''' Writes a straight line at 5 percent steps, from 0 to 95 percent in rows 1 to 20, then 100
    ''' percent in row 21. It neither resizes nor recolours the grid, so the grid must already have
    ''' at least 22 rows.
    ''' </summary>
    Private Sub FillPctOpenGrid_Linear()

        'clear the grid
        GRD_PctOpen.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
        LoadPctOpenGridHeaders()

        Dim FullOpenCV As Single = CommonNumbers.CSingle(TXT_Char_FullOpenCV.Text, False, False)

        ' This is the Cv per percent open. For example, a full-open Cv of 200 gives 2, so 35
        ' percent open gets a Cv of 70.
        Dim OpenPercentIncrement As Single = CSng(FullOpenCV / 100)
        Dim CurrentOpenPercent As Single = 0
        Dim GridRowIndex As Integer = 1
        Dim CVenteredValue As Single

        ' The loop stops before 100 because 100 < 100 is false. The final row is then written
        ' separately with the full-open Cv read again from the text box.
        Do While CurrentOpenPercent < 100
            CVenteredValue = CurrentOpenPercent * OpenPercentIncrement

            GRD_PctOpen.TextMatrix(GridRowIndex, 1) = FormatStandard(ToSTR(CurrentOpenPercent), True)
            GRD_PctOpen.TextMatrix(GridRowIndex, 2) = FormatStandard(ToSTR(CVenteredValue), True)

            CurrentOpenPercent += 5
            GridRowIndex += 1
        Loop

        CurrentOpenPercent = 100
        CVenteredValue = CommonNumbers.CSingle(TXT_Char_FullOpenCV.Text, False, False)

        GRD_PctOpen.TextMatrix(GridRowIndex, 1) = FormatStandard(ToSTR(CurrentOpenPercent), True)
        GRD_PctOpen.TextMatrix(GridRowIndex, 2) = FormatStandard(ToSTR(CVenteredValue), True)

    End Sub

    ''' <summary>
    ''' Fills one row per whole percent, from 0 to 100, in rows 1 to 101, using the equal-percent
    ''' profile with the entered rangeability.
    ''' </summary>
    Private Sub FillPctOpenGrid_EqualPct()
        'clear the grid
        GRD_PctOpen.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)

        Dim NumGridRows As Integer = 100
        If GRD_PctOpen.Rows <= NumGridRows + 1 Then ResetMaxGridRowsOnDataLoad(GRD_PctOpen, NumGridRows + 1, 1, False)
        LoadPctOpenGridHeaders()
        ColorPctOpenGrid()

        Dim FullOpenCV As Single = CommonNumbers.CSingle(TXT_Char_FullOpenCV.Text, False, False)
        Dim Range As Single = CommonNumbers.CSingle(TXT_Char_Rangeability.Text, False, False)
        ' A rangeability of 0 returns after clearing, so the grid holds only headers and colours.
        If Range = 0 Then Exit Sub

        For I = 0 To NumGridRows
            GRD_PctOpen.TextMatrix(I + 1, 1) = FormatStandard(ToSTR(I), True)

            Dim X = GetPreDefinedCvFromPercent(GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedEqual, I, _
                                               FullOpenCV, Range)


            GRD_PctOpen.TextMatrix(I + 1, 2) = FormatStandard(ToSTR(X), True)

        Next I
    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles _
        LBL_LayersInfoHelp.LinkClicked
        ' Opens the help topic for the layer settings that were moved.
        HelpSource.HelpLinks.Item(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Shares these events with their own handlers, so the transient graph is redrawn on any change
    ''' to percent open, rangeability, full-open Cv or these options.
    ''' </summary>
    Private Sub UpdateTransGraphTab() Handles TXT_PctOpen.TextChanged, OPT_ValveSource_User.CheckedChanged,
                                               OPT_Loss_CvConstant.CheckedChanged, TXT_Char_Rangeability.TextChanged,
                                               TXT_Char_FullOpenCV.TextChanged

        UpdateTransientGraph(False)
    End Sub

    Private Sub CMB_RestrictedAreaUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        CMB_RestrictedAreaUnits.SelectedIndexChanged
        ' Reloads the transient grid headers whenever the restricted-area unit changes.
        LoadTransientGridHeaders()

    End Sub

    Private Sub GRD_PctOpen_LeaveCell(sender As Object, e As EventArgs) Handles GRD_PctOpen.LeaveCell
        ' Re-applies percent open after a grid cell edit, so that edited characteristic values are
        ' used at once.
        If (OPT_ValveSource_Characteristic.Checked) Then
            If (IsNumeric(TXT_PctOpen.Text)) Then TXT_PctOpen_Leave(Me, Nothing)
        End If

        ' Hides any hint still shown for the cell being left.
        TTController.HideHint()

    End Sub

#End Region


End Class
