' Sets up the junction form once it is shown, handles a few small UI events, shows a help tooltip
' and validates input. On Shown, the option-button handlers are replayed while LoadFlag is raised,
' and the flag is cleared afterwards. The arrangement-mode help icon builds its text and passes it
' to ShowTooltip, which opens a DevExpress hint near the cursor and keeps it until the mouse
' leaves. One validation routine is wired to several text and combo change events, and it
' re-checks every listed field on each change unless units are loading.
Imports DevExpress.Utils
Imports EGIS.ShapeFileLib
Imports System.Threading

Partial Class TeeWye_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

#Region "Statements"

#End Region

#Region "Form Events"
    Private Sub TeeWyeForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' LoadFlag stays raised while the handlers below run, so OPT_AutoArrange_Click, which
        ' checks it, cannot start an auto-arrangement during this setup.
        LoadFlag = True

        ' The handlers are called directly with Nothing for sender and e to apply the current
        ' option states to the form, and both buttons of each option pair are run.
        OPT_LossType_Simple_CheckedChanged(Nothing, Nothing)
        OPT_LossType_Detailed_CheckedChanged(Nothing, Nothing)
        OPT_Type_Rounded_CheckedChanged(Nothing, Nothing)
        OPT_Type_Sharp_CheckedChanged(Nothing, Nothing)
        OPT_Type_AreaChange_CheckedChanged(Nothing, Nothing)
        OPT_Type_Wye_CheckedChanged(Nothing, Nothing)

        LoadFlag = False

        BTN_OK.Focus()

    End Sub

    Private Sub LBL_Simple_Click(sender As System.Object, e As System.EventArgs) Handles LBL_Simple.Click
        OPT_LossType_Simple.Checked = True 'simple calculations' radio button
    End Sub

    Private Sub LBL_Detailed_Click(sender As System.Object, e As System.EventArgs) Handles LBL_Detailed.Click
        OPT_LossType_Detailed.Checked = True 'detailed calculations' radio button
    End Sub

    ''' <summary>
    ''' This is hooked to Click rather than CheckedChanged, so it reacts to the user's click, and
    ''' the LoadFlag test skips it during form setup.
    ''' </summary>
    Private Sub OPT_AutoArrange_Click(sender As System.Object, e As System.EventArgs) Handles OPT_AutoArrange.Click
        If LoadFlag = False Then
            DetermineAutoArrangement()
        End If
    End Sub

    Private Sub OPT_UserArrange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UserArrange.CheckedChanged
        ' The warning is rewritten only while its text still contains "successful". Once it is
        ' replaced, the new text lacks that word, so setting Checked below cannot trigger a second
        ' rewrite.
        If LBL_ArrangeWarning.Text.Contains("successful") Then 'only show the warning on user choice of arrangement
            LBL_ArrangeWarning.Visible = True
            LBL_ArrangeWarning.Text = "User arrangement is selected. Please ensure that the diagram below matches the system design. Click 'Auto' to have " & AFTAppName & " find the best arrangement (this may change the current layout)."
            OPT_UserArrange.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The tick only animates when EXE_Mode is False, and the Enabled test ignores a tick that
    ''' arrives after the timer has been stopped.
    ''' </summary>
    Private Sub TIM_Spin_Tick(sender As System.Object, e As System.EventArgs) Handles TIM_Spin.Tick
        If EXE_Mode = False Then
            If TIM_Spin.Enabled Then
                Rotation += 1
                ' Rotation cycles through 0 to 3: from 3 it steps to 4 and is reset to 0 before
                ' the graphics are redrawn.
                If Rotation = 4 Then Rotation = 0
                ChangeGraphics(False)
            End If
        End If
    End Sub

#Region "Help Box"
    Private Sub PIC_Help_MouseHover(sender As System.Object, e As System.EventArgs) Handles PIC_HelpArrangeMode.MouseHover
        ' The isometric note is appended only when the workspace diagram's pipe draw style is
        ' Isometric, and an empty string is added otherwise.
        ShowTooltip("Arrangement Mode", "Sync-Arrange will automatically synchronize A,B, and C Pipe connections with the Workspace Pipe layout." & vbCrLf &
                    "When the Pipe layout is changed on the Workspace, the A,B, and C Pipes will be re-evaluated." & vbCrLf & vbCrLf &
                    "User-Arrange will allow the user to choose the specific A,B, and C Pipes, which will remain as set regardless of Workspace Pipe layout." &
                    If(FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric, vbCrLf & vbCrLf & "NOTE: Sync-Arrange is unavailable for Isometric Drawing Mode", ""))
    End Sub
    Private Sub PIC_HelpArrangeMode_MouseLeave(sender As Object, e As System.EventArgs) Handles PIC_HelpArrangeMode.MouseLeave
        TTController.HideHint()
    End Sub

    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As System.Drawing.Bitmap = Nothing, Optional ByVal Animated As Boolean = False)

        Dim Y_Offset = 30 'The tooltip offset from the top of the screen
        Dim X_Offset = 10 'The tooltip offset from the left of the screen

        ' The hint is placed relative to the cursor, not the screen edges. For example, a cursor
        ' at (500, 400) puts the hint at (510, 370), which is up and to the right.
        Dim Loc As Point = Windows.Forms.Cursor.Position
        Loc.X = Loc.X + X_Offset
        Loc.Y = Loc.Y - Y_Offset

        Dim args As ToolTipControllerShowEventArgs = New ToolTipControllerShowEventArgs()
        args.AllowHtmlText = DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        ' With AutoHide off, the hint stays open until HideHint is called from the MouseLeave
        ' handler. Tip text may contain HTML markup.
        args.AutoHide = False
        Me.TTController.ShowHint(args, Loc)

    End Sub

#End Region

#End Region

#Region "Field Tests"

    Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        HelpLinks(HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub
#End Region

    ''' <summary>
    ''' The handler takes no parameters, so it can be wired to TextChanged and SelectedIndexChanged
    ''' events alike. Any single change re-checks all of the fields below, not just the one that
    ''' changed.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles _
            TXT_Elevation.TextChanged,
            TXT_JctNumber.TextChanged,
            TXT_Angle.TextChanged,
            CMB_InitialTemperatureUnits.TextChanged,
            CMB_InitialPressureUnits.SelectedIndexChanged,
            TXT_InitialTemperature.TextChanged,
            TXT_InitialPressure.TextChanged,
        TXT_DesignFactorJct.TextChanged,
        TXT_MaxKValue.TextChanged,
        CMB_TansKCalc.SelectedIndexChanged
        ' Validation is skipped while units are being loaded.
        If IsLoadingUnits Then Exit Sub
        ValidateJctNum(Me, TTP_InvalidInput)

        ' The checks are passed as deferred functions, so ValidateInput decides when each one runs
        ' for the given control.
        ValidateInput(TXT_Elevation,
                      New List(Of Func(Of String)) From {
                          Function() ValidateRequiredInput(TXT_Elevation),
                          Function() ValidateNumericInput(TXT_Elevation)
                      },
                      TTP_InvalidInput
        )

        ' Pressure has no required-input check, so it may be left blank, unlike elevation.
        ValidateInput(TXT_InitialPressure,
                      New List(Of Func(Of String)) From {
                          Function() ValidateNumericInput(TXT_InitialPressure),
                          Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)
                      },
                      TTP_InvalidInput
        )

        ValidateInput(TXT_InitialTemperature,
                      New List(Of Func(Of String)) From {
                          Function() ValidateNumericInput(TXT_InitialTemperature),
                          Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
                      },
                      TTP_InvalidInput
        )

        ' The angle is required, must be numeric and is checked against the bounds 15 and 165.
        ValidateInput(TXT_Angle,
                      New List(Of Func(Of String)) From {
                          Function() ValidateRequiredInput(TXT_Angle),
                          Function() ValidateNumericInput(TXT_Angle),
                          Function() CommonControls.ValidateParameterMagnitude(TXT_Angle, "Pipe Angle", 15, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 165, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
                      },
                      TTP_InvalidInput
        )

        ' The design factor is optional, and its magnitude check uses 0 with the greater-than
        ' rule.
        ValidateInput(TXT_DesignFactorJct,
                      New List(Of Func(Of String)) From {
                          Function() ValidateNumericInput(TXT_DesignFactorJct),
                          Function() CommonControls.ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
                      },
                      TTP_InvalidInput
        )

    End Sub

End Class
