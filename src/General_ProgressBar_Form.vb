Friend Class General_ProgressBar_Form

    ''' <summary>
    ''' True only after the user confirms the cancel prompt; the batch-run path of the Cancel button
    ''' never sets it.
    ''' </summary>
    Friend Property Cancelled As Boolean = False

    Private Sub ProgressBarForm_Load(sender As Object, e As EventArgs) Handles Me.Load


        If SilentBatchRun Then
            'If we don't set these properties to a visible state we won't see it onscreen during a batch run
            Me.Text = AFTAppName & " Background Batch Run"
            Me.ControlBox = False
            Me.TopMost = False
            Me.ShowInTaskbar = True
        Else
            Call CommonControls.SetFormStyles(Me, 0)
        End If

        CommonControls.SetFonts(Me)

        LBL_PercentageText.BackColor = Color.Transparent ' Set the background color to Transparent so that the AutoFormPanel doesn't overwrite the label with the solid background color
        LBL_PercentageText.ForeColor = Color.Black ' Setting the foreground color to black as the theme controlled the foreground color to white
    End Sub


    ''' <summary>
    ''' Sets form properties based on the passed in receiving title and label strings.
    ''' </summary>
    ''' <param name="FormTitle">
    ''' The title of the form or this particular progress bar.
    ''' </param>
    ''' <param name="InitialInfoLabelText">
    ''' The description displayed ABOVE the progress bar regarding what this progress bar is doing.
    ''' </param>
    ''' <param name="ProgressBarMaxValue">
    ''' If an incremental numeric value is passed to the function (i.e. UpdateProgressBar), then
    ''' this is the maximum numeric value. The progress bar displays and updates progress based on the 
    ''' value passed in the UpdateProgressBar function.
    ''' </param>
    ''' <param name="CancelEnabled">
    ''' Cancel button may be enabled or disabled depending on use.
    ''' </param>
    ''' <remarks>
    ''' This sub should be called BEFORE every instance of ShowProgressBarForm is used.
    ''' </remarks>
    Friend Sub SetUpProgressBarForm(ByVal FormTitle As String, ByVal InitialInfoLabelText As String, Optional ByVal ProgressBarMaxValue As Integer = 100, Optional CancelEnabled As Boolean = False)

        Me.Text = FormTitle

        LBL_InfoText.Text = InitialInfoLabelText
        ' Maximum is set before Value so 0 is always in range; UpdateProgressBar divides by
        ' Maximum, so it must be greater than zero.
        ProgBar.Maximum = ProgressBarMaxValue
        ProgBar.Value = 0
        ProgBar.Enabled = True

        If Not CancelEnabled Then
            BTN_Cancel.Enabled = False
            ' The shorter height leaves the disabled button out of view.
            Me.Height = 139
        End If

    End Sub

    ''' <summary>
    ''' Re-sets the value of the "ProgressBar" to 0
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ResetProgressBar()

        ProgBar.Value = 0
        LBL_PercentageText.Text = "0%"
        LBL_PercentageText.Invalidate()
        ProgBar.Invalidate()
        LBL_PercentageText.Update()
        ProgBar.Update()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Takes in a string to set the text describing what the progress bar is doing at the moment.
    ''' </summary>
    ''' <param name="InfoLabelText">
    ''' String with text information that is to be set to the progress bar form's info label control.
    ''' </param>
    ''' <remarks></remarks>
    Friend Sub UpdateInfoLabelText(ByVal InfoLabelText As String)
        LBL_InfoText.Text = InfoLabelText
        ' AutoSize resizes the label when Text changes, so the text is assigned first. Example:
        ' Width 480, ProgBar.Left 12, label width 194 gives 240 - 12 - 97 = 131.
        LBL_InfoText.Left = Me.Width / 2 - ProgBar.Left - (LBL_InfoText.Width / 2)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Changes the maximum value of the given progress bar.
    ''' </summary>
    ''' <param name="MaximumValue">Double value holding the maximum number of possible progress bar steps for the given progress bar.</param>
    ''' <remarks>
    ''' If you have more than one progress bar, then you want to call this any time you wish to change a given 
    ''' value's maximum value property. Additionally, you may want to call this after resetting the progress bar 
    ''' manually.
    ''' </remarks>
    Friend Sub ChangeProgressBarMaxValue(ByVal MaximumValue As Double)
        ' The Double becomes an Integer with banker's rounding, so 2.5 gives 2; the reset keeps
        ' Value inside the new range.
        ProgBar.Maximum = MaximumValue
        Call ResetProgressBar()
    End Sub

    ''' <summary>
    ''' Updates value of the given progress bar.
    ''' </summary>
    ''' <param name="CurrentNumberProcessed">
    ''' Passes a numerical value which will update the progress bar appropriately depending on its percentage in relation 
    ''' to its maximum numerical value.  This value should NEVER be greater than the maximum value of the progress bar.
    ''' </param>
    Friend Sub UpdateProgressBar(ByVal CurrentNumberProcessed As Integer)

        Dim MaxValue As Integer = ProgBar.Maximum
        ' With Maximum 0 the division gives NaN or Infinity and the conversion to Integer throws.
        ' Int truncates, so 2 of 3 is 66%.
        Dim CurrentNumberProcessedPercentageOfMaxValue As Integer = Int(CurrentNumberProcessed / MaxValue * 100)
        Dim CurrentValuePercentageOfMaxValue As Integer = Int(ProgBar.Value / MaxValue * 100)

        ' Redraws only when the whole percent rises, so lower counts are ignored; with Maximum 400
        ' a count of 3 stays at 0%.
        If CurrentNumberProcessedPercentageOfMaxValue > CurrentValuePercentageOfMaxValue Then
            ProgBar.Value = CurrentNumberProcessed
            LBL_PercentageText.Text = CurrentNumberProcessedPercentageOfMaxValue.ToString & "%"
            LBL_PercentageText.Invalidate()
            ProgBar.Invalidate()
            LBL_PercentageText.Update()
            ProgBar.Update()
            ' Keeps the form painted and lets a Cancel click run while work holds the UI thread.
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        If SilentBatchRun Then
            ' No prompt in a batch run; the form stays open and Cancelled remains False.
            SolveMod.SolverCancelFlag = True
            Exit Sub
        End If

        Dim tmpANS As System.Windows.Forms.DialogResult
        tmpANS = Common_Mod.ShowMessage("Cancelling the import process will clear all progress and remove imported components from the workspace. Do you want to continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        If tmpANS = System.Windows.Forms.DialogResult.Yes Then
            ' Set before Close so the caller can still read it afterwards.
            Cancelled = True
            Me.Close()
        End If

    End Sub
End Class
