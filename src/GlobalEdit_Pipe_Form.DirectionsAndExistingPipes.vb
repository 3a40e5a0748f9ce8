' Runs the numbered step-by-step directions panel of the bulk pipe-edit form and fills the list of
' existing pipes to copy data from. Directions_SetupForNextStep is the hub: the pipe-type option
' handlers, the existing-pipe combo handler and CheckForStepFour call it with a step number. It
' restyles every heading and number image, then starts a timer whose tick flashes the current
' step's image background. StepNumber, NumFlashes and FlashOn are shared between the setup and the
' tick, and LoadFlag stops the change handlers from acting while the form itself changes controls.
' MakeNumberImageLists must fill both image lists before any step setup indexes them.
Option Compare Text

Partial Class GlobalEdit_Pipe_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StepNumber is stored first because the flash timer reads it, not the argument. Steps 3a and
    ''' 3b both light up for step 3. A value outside 1 to 5 leaves every heading and image in the
    ''' inactive style.
    ''' </summary>
    Private Sub Directions_SetupForNextStep(StepNumberIn As Integer)
        StepNumber = StepNumberIn

        SetHeadingFont(LBL_Directions1, LBL_Directions1_Body, If(StepNumberIn = 1, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions1.ForeColor = If(StepNumberIn = 1, CurrentStepColorLabel, Color.Blue)

        SetHeadingFont(LBL_Directions2, LBL_Directions2_Body, If(StepNumberIn = 2, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions2.ForeColor = If(StepNumberIn = 2, CurrentStepColorLabel, Color.Blue)

        SetHeadingFont(LBL_Directions3a, LBL_Directions3_Body, If(StepNumberIn = 3, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions3a.ForeColor = If(StepNumberIn = 3, CurrentStepColorLabel, Color.Blue)

        SetHeadingFont(LBL_Directions3b, LBL_Directions3_Body, If(StepNumberIn = 3, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions3b.ForeColor = If(StepNumberIn = 3, CurrentStepColorLabel, Color.Blue)

        SetHeadingFont(LBL_Directions4, LBL_Directions4_Body, If(StepNumberIn = 4, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions4.ForeColor = If(StepNumberIn = 4, CurrentStepColorLabel, Color.Blue)

        SetHeadingFont(LBL_Directions5, LBL_Directions5_Body, If(StepNumberIn = 5, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions5.ForeColor = If(StepNumberIn = 5, CurrentStepColorLabel, Color.Blue)

        ' The list positions follow the order in MakeNumberImageLists: 0 is 1, 1 is 2, 2 is 3a, 3
        ' is 3b, 4 is 4 and 5 is 5. So step 3 picks the enabled images at 2 and 3, and the
        ' disabled ones everywhere else.
        PIC_1.Image = If(StepNumberIn = 1, EnabledNumberImages(0), DisabledNumberImages(0))
        PIC_2.Image = If(StepNumberIn = 2, EnabledNumberImages(1), DisabledNumberImages(1))
        PIC_3a.Image = If(StepNumberIn = 3, EnabledNumberImages(2), DisabledNumberImages(2))
        PIC_3b.Image = If(StepNumberIn = 3, EnabledNumberImages(3), DisabledNumberImages(3))
        PIC_4.Image = If(StepNumberIn = 4, EnabledNumberImages(4), DisabledNumberImages(4))
        PIC_5.Image = If(StepNumberIn = 5, EnabledNumberImages(5), DisabledNumberImages(5))

        ' The number images are shown only while the directions flyout is open. They are hidden
        ' otherwise, even though their images and colors are still updated.
        If FLY_Directions.IsPopupOpen Then
            PIC_1.Visible = True
            PIC_2.Visible = True
            PIC_3a.Visible = True
            PIC_3b.Visible = True
            PIC_4.Visible = True
            PIC_5.Visible = True
        Else
            PIC_1.Visible = False
            PIC_2.Visible = False
            PIC_3a.Visible = False
            PIC_3b.Visible = False
            PIC_4.Visible = False
            PIC_5.Visible = False
        End If

        ' The step 2 wording depends on the mode: filling in new pipe data versus picking a pipe
        ' to copy from.
        If StepNumberIn = 2 Then
            If OPT_PipeTypes_New.Checked Then
                LBL_Directions2_Body.Text = "Fill out the desired inputs" & vbCrLf & "in the pipe property " & vbCrLf & "window" & vbCrLf & "('Select Pipe Data')"
            Else
                LBL_Directions2_Body.Text = "Choose the desired pipe" & vbCrLf & "to copy data from" & vbCrLf & "in the pipe drop down " & vbCrLf & "list"
            End If
        End If

        ' Each step change restarts the flash, so the user sees which step just became current.
        FlashCurrentStep()
    End Sub

    ''' <summary>
    ''' The order of the Add calls defines the indices used by Directions_SetupForNextStep, so both
    ''' lists must keep the same six-item order.
    ''' </summary>
    Private Sub MakeNumberImageLists()
        EnabledNumberImages.Add(My.Resources.Resources.aft16_Number_1)
        EnabledNumberImages.Add(My.Resources.Resources.aft16_Number_2)
        EnabledNumberImages.Add(My.Resources.Resources.aft16_Number_3a)
        EnabledNumberImages.Add(My.Resources.Resources.aft16_Number_3b)
        EnabledNumberImages.Add(My.Resources.Resources.aft16_Number_4)
        EnabledNumberImages.Add(My.Resources.Resources.aft16_Number_5)
        DisabledNumberImages.Add(My.Resources.Resources.aft16_Number_1_Disabled)
        DisabledNumberImages.Add(My.Resources.Resources.aft16_Number_2_Disabled)
        DisabledNumberImages.Add(My.Resources.Resources.aft16_Number_3a_Disabled)
        DisabledNumberImages.Add(My.Resources.Resources.aft16_Number_3b_Disabled)
        DisabledNumberImages.Add(My.Resources.Resources.aft16_Number_4_Disabled)
        DisabledNumberImages.Add(My.Resources.Resources.aft16_Number_5_Disabled)
    End Sub

    ''' <summary>
    ''' Both counters are reset so that a call made during a flash starts a full cycle again instead
    ''' of continuing the old count.
    ''' </summary>
    Private Sub FlashCurrentStep()
        NumFlashes = 0
        FlashOn = False
        TIM_DirectionsFlash.Start()
    End Sub

    ''' <summary>
    ''' Each tick toggles FlashOn, and NumFlashes counts on-to-off changes. Starting from off, ticks
    ''' 2, 4, 6 and 8 raise it to 1, 2, 3 and 4, so the check below stops the timer on the eighth
    ''' tick, after four flashes.
    ''' </summary>
    Private Sub TIM_DirectionsFlash_Tick(sender As Object, e As EventArgs) Handles TIM_DirectionsFlash.Tick
        FlashOn = Not FlashOn
        If FlashOn = False Then NumFlashes += 1
        PIC_1.BackColor = If(StepNumber = 1, If(FlashOn, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_2.BackColor = If(StepNumber = 2, If(FlashOn, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_3a.BackColor = If(StepNumber = 3, If(FlashOn, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_3b.BackColor = If(StepNumber = 3, If(FlashOn, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_4.BackColor = If(StepNumber = 4, If(FlashOn, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_5.BackColor = If(StepNumber = 5, If(FlashOn, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)

        ' After the last flash, the current step's image keeps a steady highlight, and every other
        ' image returns to the control color.
        If NumFlashes > 3 Then
            FlashOn = False
            NumFlashes = 0
            TIM_DirectionsFlash.Stop()
            PIC_1.BackColor = If(StepNumber = 1, CurrentStepColorImage, SystemColors.Control)
            PIC_2.BackColor = If(StepNumber = 2, CurrentStepColorImage, SystemColors.Control)
            PIC_3a.BackColor = If(StepNumber = 3, CurrentStepColorImage, SystemColors.Control)
            PIC_3b.BackColor = If(StepNumber = 3, CurrentStepColorImage, SystemColors.Control)
            PIC_4.BackColor = If(StepNumber = 4, CurrentStepColorImage, SystemColors.Control)
            PIC_5.BackColor = If(StepNumber = 5, CurrentStepColorImage, SystemColors.Control)
        End If
    End Sub

    ''' <summary>
    ''' Key 0 holds a blank entry whose value 0 means no pipe. Each other entry is keyed by pipe
    ''' Number, with the PipeObj index as its value and NumberAndName as its text. Pipes at indices
    ''' 1 and 2 with numbers 20 and 10 list as blank, then 10 with value 2, then 20 with value 1.
    ''' SortedList.Add throws on a duplicate key, so pipe numbers must be unique and nonzero.
    ''' </summary>
    Private Sub LoadExistingPipes()
        Dim SortedKeys As New SortedList(Of Integer, Tuple(Of Integer, String))
        SortedKeys.Add(0, Tuple.Create(Of Integer, String)(0, ""))
        For i = 1 To MaxPipeIndex
            SortedKeys.Add(PipeObj(i).Number, Tuple.Create(Of Integer, String)(i, PipeObj(i).NumberAndName))
        Next

        ' The combo's own sorting is turned off so it keeps the numeric order built above, not a
        ' text order.
        CMB_ExistingPipes.Sorted = False
        With CMB_ExistingPipes
            .BindStart()
            For Each kvp As KeyValuePair(Of Integer, Tuple(Of Integer, String)) In SortedKeys
                .RENVEVIAListAdd(kvp.Value.Item2, kvp.Value.Item1)
            Next
            .BindEnd()
        End With
    End Sub

    ''' <summary>
    ''' A selected value above 0 is a PipeObj index. The grid is filled from that pipe and the form
    ''' moves to step 3. The blank entry, value 0, hides the grid and goes back to step 2.
    ''' </summary>
    Private Sub CMB_ExistingPipes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ExistingPipes.SelectedIndexChanged
        If LoadFlag = False Then
            UpdateAppliedPipes()
            If CMB_ExistingPipes.RENVEVIAListSelectedValue > 0 Then
                Dim FillSuccess As Boolean = PipeObj(CMB_ExistingPipes.RENVEVIAListSelectedValue).FillEditGrid(GRD_SpecificPipeChanges)
                SetupEditGrid()
                Directions_SetupForNextStep(3)
                LBL_GridHidden_Existing.Visible = False
            Else
                LBL_ExistingInfo.Visible = False
                LBL_GridHidden_Existing.Visible = True
                Directions_SetupForNextStep(2)
            End If
        End If
        ' LoadFlag is raised around the text reset so that any change event it fires skips the
        ' grid and step logic.
        LoadFlag = True : CMB_ExistingPipes.Text = "" : LoadFlag = False
    End Sub

    ''' <summary>
    ''' Taking focus on hover lets mouse-wheel scrolling reach the grid without a click first.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_MouseEnter(sender As Object, e As EventArgs) Handles GRD_SpecificPipeChanges.MouseEnter
        GRD_SpecificPipeChanges.Focus()
    End Sub

    Private Function NumPipesAppliedSelected() As Integer
        NumPipesAppliedSelected = LST_Pipes.CheckedItems.Count
    End Function

    ''' <summary>
    ''' Only rows with nonzero RowData are counted, and only when their check box in column 1 is
    ''' Checked.
    ''' </summary>
    Private Function NumPropertiesSetToApply() As Integer
        Dim CountProp As Integer = 0
        With GRD_SpecificPipeChanges
            For iRow = 0 To .Rows - 1
                If Not .RowData(iRow) = 0 Then
                    If .GetCellCheck(iRow, 1) = C1.Win.C1FlexGrid.CheckEnum.Checked Then CountProp += 1
                End If
            Next
        End With
        NumPropertiesSetToApply = CountProp
    End Function

    ''' <summary>
    ''' This runs on both checking and unchecking, because it does not test Checked. Switching to
    ''' Existing therefore also runs it, and the combo is then re-enabled by the Existing handler.
    ''' </summary>
    Private Sub OPT_PipeTypes_New_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PipeTypes_New.CheckedChanged
        CMB_ExistingPipes.Enabled = False
        UpdateAppliedPipes()

        Directions_SetupForNextStep(2)
    End Sub

    ''' <summary>
    ''' Reacts only when the option becomes checked outside loading, and follows the same rule as
    ''' the combo handler: a real pipe leads to step 3, the blank entry to step 2.
    ''' </summary>
    Private Sub OPT_PipeTypes_Existing_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PipeTypes_Existing.CheckedChanged
        If LoadFlag = False Then
            If OPT_PipeTypes_Existing.Checked = True Then
                CMB_ExistingPipes.Enabled = True
                UpdateAppliedPipes()
                If CMB_ExistingPipes.RENVEVIAListSelectedValue > 0 Then
                    Dim FillSuccess As Boolean = PipeObj(CMB_ExistingPipes.RENVEVIAListSelectedValue).FillEditGrid(GRD_SpecificPipeChanges)
                    SetupEditGrid()
                    Directions_SetupForNextStep(3)
                Else
                    LBL_GridHidden_Existing.Visible = True
                    Directions_SetupForNextStep(2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Step 4 needs at least one property checked and at least one target pipe checked. Otherwise
    ''' the form stays at step 3.
    ''' </summary>
    Private Sub CheckForStepFour()
        If NumPropertiesSetToApply() > 0 And NumPipesAppliedSelected() > 0 Then
            Directions_SetupForNextStep(4)
        Else
            Directions_SetupForNextStep(3)
        End If
    End Sub

    ''' <summary>
    ''' Each wheel event moves the grid five rows, whatever the size of Delta. Scrolling up is
    ''' allowed only when TopRow is at least 1, and scrolling down only while BottomRow is below
    ''' Rows.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_SpecificPipeChanges.MouseWheel
        With GRD_SpecificPipeChanges
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

End Class
