' Validates the check valve force-balance inputs before the form closes, handles the loss-table
' edit menu, and draws the valve diagram. DataOnCloseOK runs its checks in order and stops at the
' first failure: it shows a message or lets CommonControls.CheckParameterMagnitude report the
' problem, usually selects the offending control, and returns False. The loss table on
' GRD_CvVsTheta is checked for numeric cells and for endpoint rules that differ between swing and
' translating valves. The edit-menu handlers send paste, clear, import, copy and max-point actions
' to shared helpers, all aimed at that one grid. UpdateValvePicture first calls SetValveBitmaps to
' reload unmarked layers, then stacks overlays onto a base image chosen by the counterweight
' option and shows the result in PIC_CheckValveDiagram.
Partial Public Class CheckValveForceBalance_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if every check passes. A text box left empty is skipped, so blank values
    ''' pass here. Cancel starts False and is read after each CheckParameterMagnitude call to decide
    ''' whether to stop.
    ''' </summary>
    Private Function DataOnCloseOK() As Boolean

        ' Check input data.

        Dim Cancel As Boolean
        Dim Sml() As Single
        Dim S1, S2 As String
        Dim c, r, ColInx, RowMax As Integer

        ' Check classification-specific data.

        If TXT_LengthToCG.Text.Length > 0 Then
            ' Must be strictly greater than zero, with no upper limit. The label text without its
            ' colon names the field in any message.
            CommonControls.CheckParameterMagnitude(TXT_LengthToCG, LBL_LengthToCG.Text.Replace(":", ""), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
            If Cancel Then
                TXT_LengthToCG.Select()
                Return False
            End If
        End If

        If TXT_DiskArea.Text.Length > 0 Then
            CommonControls.CheckParameterMagnitude(TXT_DiskArea, LBL_DiskArea.Text.Replace(":", ""), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
            If Cancel Then
                TXT_DiskArea.Select()
                Return False
            End If
        End If

        If TXT_DiskWeight.Text.Length > 0 Then
            CommonControls.CheckParameterMagnitude(TXT_DiskWeight, LBL_DiskWeight.Text.Replace(":", ""), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
            If Cancel Then
                TXT_DiskWeight.Select()
                Return False
            End If
        End If

        ' Disk inertia, user fluid mass and the two angles are checked only for a swing check
        ' valve. Each angle must lie from 0 to 90 inclusive.
        If OPT_SwingCheck.Checked Then
            If TXT_DiskInertia.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_DiskInertia, LBL_DiskInertia.Text.Replace(":", ""), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
                If Cancel Then
                    TXT_DiskInertia.Select()
                    Return False
                End If
            End If

            If OPT_FluidMass_User.Checked Then
                If TXT_FluidMass_User.Text.Length > 0 Then
                    CommonControls.CheckParameterMagnitude(TXT_FluidMass_User, "User Specified Mass of Displaced Fluid", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
                    If Cancel Then
                        TXT_FluidMass_User.Select()
                        Return False
                    End If
                End If
            End If

            If TXT_FullyOpenAngle.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_FullyOpenAngle, LBL_FullyOpenAngle.Text.Replace(":", ""), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 90.0F, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel)
                If Cancel Then
                    TXT_FullyOpenAngle.Select()
                    Return False
                End If
            End If

            If TXT_FullyClosedAngle.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_FullyClosedAngle, LBL_FullyClosedAngle.Text.Replace(":", ""), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 90.0F, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel)
                If Cancel Then
                    TXT_FullyClosedAngle.Select()
                    Return False
                End If
            End If
        End If

        ' Runs only after both angles passed their own range checks. The open angle must be
        ' strictly less than the closed angle. For example, open 10 and closed 80 passes, while 80
        ' and 80 fails.
        If OPT_SwingCheck.Checked Then
            If TXT_FullyOpenAngle.Text.Length > 0 AndAlso TXT_FullyClosedAngle.Text.Length > 0 Then
                If CSingle(TXT_FullyOpenAngle.Text) >= CSingle(TXT_FullyClosedAngle.Text) Then
                    S1 = LBL_FullyOpenAngle.Text.Replace(":", "") & " must be less than " & LBL_FullyClosedAngle.Text.Replace(":", "") & "."
                    ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    TXT_FullyOpenAngle.Select()
                    Return False
                End If
            End If
        End If

        ' Check Loss vs. Theta grid values.

        ReDim Sml(2)
        ' ColInx becomes the last complete row before the first row with a blank cell, or 1 if row
        ' 1 itself is incomplete. For example, rows 1 to 3 filled and row 4 blank give 3. If no
        ' row in the grid is incomplete, it stays -1 and the endpoint checks below are skipped.
        ColInx = -1
        ' Row 0 is the header. Column 1 holds Θ or travel length, and column 2 holds the loss
        ' value.
        For r = 1 To GRD_CvVsTheta.Rows - 1
            For c = 1 To 2
                If Not IsNumeric(GRD_CvVsTheta.TextMatrix(r, c)) Then
                    ' A blank cell is allowed because it marks where the table ends. Any other
                    ' non-numeric text rejects the whole table.
                    If Not GRD_CvVsTheta.TextMatrix(r, c) = "" Then
                        S1 = "All loss table values must be numeric."
                        ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Return False
                    End If
                End If
            Next
            If (Not IsNumeric(GRD_CvVsTheta.TextMatrix(r, 1))) Or (Not IsNumeric(GRD_CvVsTheta.TextMatrix(r, 2))) Then
                If ColInx < 0 Then
                    If r = 1 Then
                        ColInx = 1
                    Else
                        ColInx = r - 1
                    End If
                End If
            End If
        Next

        ' Check requirement dependence on swing or translating plug.

        If OPT_SwingCheck.Checked Then
            ' S2 names the table in the messages below. If neither valve option is checked, it
            ' stays Nothing.
            S2 = "Valve Loss vs. Θ"
        ElseIf OPT_TranslatingNozzlePlug.Checked Then
            S2 = "Valve Loss vs. Travel Length"
        End If

        ' Check Loss vs. Theta values.

        With GRD_CvVsTheta

            ' Two or more complete rows allow the first and last rows to be checked as the open
            ' and closed endpoints. One row, or a blank first row, cannot hold both, so case 1
            ' rejects the table.
            Select Case ColInx
                Case Is >= 2
                    ' Select Case True takes the first valve option that is checked.
                    Select Case True
                        Case OPT_SwingCheck.Checked

                            ' Swing disk.

                            If CDbl(.TextMatrix(1, 1)) < 0 Then
                                S1 = "The first Θ entered in the " & S2 & " table must greater than or equal to zero."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                Return False
                            ElseIf CSingle(.TextMatrix(1, 1)) > 90 Then
                                S1 = "The first Θ entered in the " & S2 & " table must greaterless than or equal to 90 degrees."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                Return False
                            End If

                            If TXT_FullyOpenAngle.Text.Length > 0 Then
                                ' Checked only when a fully open angle was entered. The comparison
                                ' goes through NearRealNumbers with the argument shown, not
                                ' through exact equality.
                                If Not (NearRealNumbers(CSingle(TXT_FullyOpenAngle.Text), CSingle(.TextMatrix(1, 1)), 0.99999)) Then
                                    S1 = "The first Θ entered in the " & S2 & " table must match the specified Θ When Fully Open value."
                                    ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                    TXT_FullyOpenAngle.Select()
                                    Return False
                                End If
                            End If

                            ' Row ColInx is the fully closed position, with the same 0 to 90 range
                            ' and the same match against the fully closed angle.
                            If CDbl(.TextMatrix(ColInx, 1)) < 0 Then
                                S1 = "The last Θ entered in the " & S2 & " table must greater than or equal to zero."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                Return False
                            ElseIf CSingle(.TextMatrix(ColInx, 1)) > 90 Then
                                S1 = "The last Θ entered in the " & S2 & " table must less than or equal to 90 degrees."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                Return False
                            End If

                            If TXT_FullyClosedAngle.Text.Length > 0 Then
                                If Not (NearRealNumbers(CSingle(TXT_FullyClosedAngle.Text), CSingle(.TextMatrix(ColInx, 1)), 0.99999)) Then
                                    S1 = "The last Θ entered in the " & S2 & " table must match the specified Θ When Fully Closed value."
                                    ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                    TXT_FullyClosedAngle.Select()
                                    Return False
                                End If
                            End If

                            ' A closed swing valve must have a loss that is not above zero, so a
                            ' negative value gets past this check.
                            If CSingle(.TextMatrix(ColInx, 2)) > 0 Then
                                S1 = "The last Loss Value in the " & S2 & " table must be zero (valve is closed)."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                Return False
                            End If

                        Case OPT_TranslatingNozzlePlug.Checked

                            ' Translating nozzle/plug.

                            If CSingle(.TextMatrix(1, 1)) > 0 Then
                                S1 = "The first Length Value in the " & S2 & " table must be zero (valve is open)."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                Return False
                            ElseIf CSingle(.TextMatrix(ColInx, 2)) > 0 Then
                                S1 = "The last Loss Value in the " & S2 & " table must be zero (valve is closed)."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                                Return False
                            End If
                    End Select

                ' At most one complete row exists, so the table cannot have both an open and a
                ' closed end. Both valve types get the same message and return False.
                Case 1
                    Select Case True
                        Case OPT_SwingCheck.Checked

                            If CBool(1) Then
                                S1 = "The " & S2 & " table must start with a Fully Open value and end with a Fully Closed value."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            End If
                            Return False

                        Case OPT_TranslatingNozzlePlug.Checked

                            If OPT_TranslatingNozzlePlug.Checked Then
                                S1 = "The " & S2 & " table must start with a Fully Open value and end with a Fully Closed value."
                                ShowMessage(S1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            End If
                            Return False
                    End Select
            End Select
        End With

        ' Check valve opening/closing torque/forces.

        If (OPT_SwingCheck.Checked = True AndAlso CHK_SwingIncludeSpring.Checked = True) Or OPT_TranslatingNozzlePlug.Checked = True Then

            ' Spring inputs apply to a swing valve with a spring included, or to any translating
            ' plug. The spring constant must be strictly positive.
            If TXT_SpringConstant.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_SpringConstant, LBL_SpringConstant.Text.Replace(":", ""), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
                If Cancel Then
                    TXT_SpringConstant.Select()
                    Return False
                End If
            End If

            ' The closed torque or force may be zero. Its label spans two lines, so the line break
            ' becomes a space in the message.
            If TXT_ValveClosedTorque.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_ValveClosedTorque, LBL_ValveClosedTorque.Text.Replace(":", "").Replace(vbCrLf, " "), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
                If Cancel Then
                    TXT_ValveClosedTorque.Select()
                    Return False
                End If
            End If
        End If

        ' The orientation angle is checked only when GRP_ValveOrientation reports AFTChecked and
        ' the specify-angle option is chosen. It must lie from 0 to 90 inclusive.
        If GRP_ValveOrientation.AFTChecked Then
            If OPT_ValveOrientation_SpecifyAngle.Checked Then
                If CMB_ValveOrientationAngle.Text.Length > 0 Then
                    CommonControls.CheckParameterMagnitude(CMB_ValveOrientationAngle, "User Specified Orientation Angle", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 90.0F, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel)
                    If Cancel Then
                        CMB_ValveOrientationAngle.Select()
                        Return False
                    End If
                End If
            End If
        End If

        ' With a counterweight, the CG distance, lever weight and lever inertia must be strictly
        ' positive. The lever angle must lie from -180 to 180 inclusive.
        If CHK_SwingEnableCounterweight.Checked Then

            If TXT_Counterweight_CG.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_Counterweight_CG, LBL_Counterweight_CG.Text.Replace(":", "").Replace(vbCrLf, " "), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
                If Cancel Then
                    TXT_Counterweight_CG.Select()
                    Return False
                End If
            End If

            If TXT_Counterweight_LeverWeight.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_Counterweight_LeverWeight, LBL_Counterweight_LeverWeight.Text.Replace(":", "").Replace(vbCrLf, " "), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
                If Cancel Then
                    TXT_Counterweight_LeverWeight.Select()
                    Return False
                End If
            End If

            If TXT_Counterweight_LeverInertia.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_Counterweight_LeverInertia, LBL_Counterweight_LeverInertia.Text.Replace(":", "").Replace(vbCrLf, " "), 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel)
                If Cancel Then
                    TXT_Counterweight_LeverInertia.Select()
                    Return False
                End If
            End If

            If TXT_Counterweight_LeverAngle.Text.Length > 0 Then
                CommonControls.CheckParameterMagnitude(TXT_Counterweight_LeverAngle, LBL_Counterweight_LeverAngle.Text.Replace(":", "").Replace(vbCrLf, " "), -180.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 180.0F, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel)
                If Cancel Then
                    TXT_Counterweight_LeverAngle.Select()
                    Return False
                End If
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Handles both the button click and its dropdown-arrow click. It hides mAddTime, mCvVsTime and
    ''' their separator, then opens mEditGrid just below the button. The sender must be a Button for
    ''' the height cast to work.
    ''' </summary>
    Private Sub BTN_EditCvThetaGrid_Click(sender As Object, e As EventArgs) Handles BTN_EditCvThetaGrid.Click, BTN_EditCvThetaGrid.DropdownRectangleClicked
        mAddTime.Visible = False
        mCvVsTime.Visible = False
        ToolStripSeparator1.Visible = False
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    ''' <summary>
    ''' Matches the clicked item to a menu entry by comparing Name values. Every action works on
    ''' GRD_CvVsTheta, and the wait cursor stays on until the action returns.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Dim C1Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        C1Grid = GRD_CvVsTheta
        mEditGrid.Hide()
        With e.ClickedItem
            Select Case .Name
                Case mPaste.Name
                    SpecWindowPasteMultipliers(C1Grid)
                Case mClear.Name
                    ' Clears only the text in the scrollable cells, so the fixed header row and
                    ' column keep their captions.
                    C1Grid.Clear(C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable, C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)
                Case mImport.Name
                    Call SpecWindowImportMultipliers(C1Grid)
                Case mCopy.Name
                    Call SpecWindowCopyMultipliers(C1Grid)
                Case mChangeMaxDataPoints.Name
                    ChangeMaxAllowedDataPoints(C1Grid, Me)
            End Select
        End With

        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads fresh copies of the diagram layers for the valve type (swing or translating) and
    ''' orientation (horizontal, vertical or a specified angle), since UpdateValvePicture draws into
    ''' the base images. A layer with no picture for that type or orientation is left Nothing.
    ''' </summary>
    Private Sub SetValveBitmaps()
        ' Builds the resource name from the valve type and orientation, with Horizontal as the
        ' fallback. For example, swing plus vertical gives
        ' "CheckValve_ForceBalance_Swing_Vertical", and the theta layer adds "_Theta".
        Dim Prefix As String = "CheckValve_ForceBalance_" & If(OPT_SwingCheck.Checked, "Swing_", "Translating_") &
            If(OPT_ValveOrientation_Vertical.Checked, "Vertical", If(OPT_ValveOrientation_SpecifyAngle.Checked, "Custom", "Horizontal"))
        Dim Layer = Function(Suffix As String) CType(My.Resources.ResourceManager.GetObject(Prefix & Suffix), System.Drawing.Bitmap)
        DiagBase = Layer("") : DiagBaseRefs = Layer("_Refs")
        DiagLength = Layer("_Length") : DiagArea = Layer("_Area") : DiagWeight = Layer("_Weight")
        DiagInertia = Layer("_Inertia") : DiagTheta = Layer("_Theta") : DiagSpring = Layer("_Spring")
        ' One field holds the torque layer for a swing valve and the force layer for a translating
        ' plug, so the drawing code can use it for both.
        DiagTorqueForce = Layer(If(OPT_SwingCheck.Checked, "_Torque", "_Force")) : DiagAlpha = Layer("_Alpha")
        DiagSpringInputs = Layer("_SpringInputs")
        DiagBaseCW = Layer("_CW") : DiagCWRefs = Layer("_CW_Refs") : DiagWeightCW = Layer("_CW_Weight")
        DiagBeta = Layer("_CW_Angle") : DiagInertiaCW = Layer("_CW_Inertia") : DiagLengthCW = Layer("_CW_Length")
    End Sub

    ''' <summary>
    ''' Calls SetValveBitmaps every time so overlays from the last call do not build up on the base
    ''' image. Drawing order sets what ends up on top: base, then spring inputs, then a reference
    ''' layer, then at most one highlight layer.
    ''' </summary>
    Private Sub UpdateValvePicture()
        Dim GD As System.Drawing.Graphics
        Dim PT As New Point(0, 0)

        SetValveBitmaps()

        ' The base image depends only on the counterweight checkbox, not on the valve type.
        If CHK_SwingEnableCounterweight.Checked Then
            GD = System.Drawing.Graphics.FromImage(DiagBaseCW)
        Else
            GD = System.Drawing.Graphics.FromImage(DiagBase)
        End If

        If OPT_SwingCheck.Checked And CHK_SwingIncludeSpring.Checked Then
            GD.DrawImage(DiagSpringInputs, PT)
        End If

        ' Reference layers are drawn only for a swing valve, and BaseRefActive takes priority over
        ' CWRefActive.
        If OPT_SwingCheck.Checked Then
            If BaseRefActive Then
                GD.DrawImage(DiagBaseRefs, PT)
            ElseIf CWRefActive Then
                GD.DrawImage(DiagCWRefs, PT)
            End If
        End If

        ' Only the first true flag in this ElseIf chain is drawn. For example, if LengthActive and
        ' ThetaActive are both set, only the length layer appears. The inertia and counterweight
        ' layers also require a swing valve.
        If LengthActive Then
            GD.DrawImage(DiagLength, PT)
        ElseIf AreaActive Then
            GD.DrawImage(DiagArea, PT)
        ElseIf WeightActive Then
            GD.DrawImage(DiagWeight, PT)
        ElseIf InertiaActive And OPT_SwingCheck.Checked Then
            GD.DrawImage(DiagInertia, PT)
        ElseIf ThetaActive Then
            GD.DrawImage(DiagTheta, PT)
        ElseIf SpringActive Then
            GD.DrawImage(DiagSpring, PT)
        ElseIf TorqueForceActive Then
            GD.DrawImage(DiagTorqueForce, PT)
        ElseIf CWInertiaActive And OPT_SwingCheck.Checked Then
            GD.DrawImage(DiagInertiaCW, PT)
        ElseIf CWWeightActive And OPT_SwingCheck.Checked Then
            GD.DrawImage(DiagWeightCW, PT)
        ElseIf CWLengthActive And OPT_SwingCheck.Checked Then
            GD.DrawImage(DiagLengthCW, PT)
        ElseIf CWBetaActive And OPT_SwingCheck.Checked Then
            GD.DrawImage(DiagBeta, PT)
        ElseIf AlphaActive And CMB_ValveOrientationAngle.Text <> "90" And CMB_ValveOrientationAngle.Text <> "0" Then
            GD.DrawImage(DiagAlpha, PT)
        End If

        ' The overlays are already written into the base bitmap, so the Graphics object can be
        ' disposed before that bitmap is shown.
        GD.Dispose()

        ' The picture box gets the same bitmap object that was drawn on, chosen by the same
        ' counterweight test used above.
        If CHK_SwingEnableCounterweight.Checked Then
            PIC_CheckValveDiagram.Image = DiagBaseCW
        Else
            PIC_CheckValveDiagram.Image = DiagBase
        End If
    End Sub

End Class
