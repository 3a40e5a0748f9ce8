''' <summary>
''' Fills this options pane's checkboxes and highlight colour swatch from GeneralPref when it loads,
''' then trims the layout when ComplexityLevel is 100 or more by hiding and unchecking the
''' orthogonal-tips and scenario-saving controls and moving the lower frames up. The
''' save-last-scenario box decides whether the open-prompt box can be used, and a button picks the
''' highlight colour through the main form's colour dialog.
''' </summary>
Friend Class OptionsGenShow_UC
    Private Sub OptionGenShow_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetFonts(Me)

        ' Preferences load before the complexity check, so at high levels the unchecking below
        ' overrides the stored values.
        LoadGeneralShowOptions()

        If ComplexityLevel >= 100 Then
            CHK_OrthogonalDrawingTips.Visible = False
            CHK_OrthogonalDrawingTips.Checked = False
            ' The 54-pixel frame height and 6-pixel gaps close the space left by the hidden tips
            ' checkbox.
            FRM_Show.Height = 54
            FRM_Confirm.Top = FRM_Show.Top + FRM_Show.Height + 6
            FRM_Highlight.Top = FRM_Confirm.Top + FRM_Confirm.Height + 6

            FRM_SaveScenario.Visible = False
            CHK_SaveLastScenario.Checked = False
            CHK_ShowOpenPrompt.Checked = False
        End If

        FRM_ActionMsgs.Visible = False
    End Sub

#Region "Load All options on the Pane, General - Show."

    Private Sub LoadGeneralShowOptions()
        With GeneralPref

            SetCheckBox(CHK_Confirm, CBool(.ConfirmClearOutput))
            SetCheckBox(CHK_Highlight, CBool(.HighlightRequired))
            TXT_HighlightColor.BackColor = .HighlightColor
            SetCheckBox(CHK_SaveLastScenario, CBool(.SaveLastScenario))
            SetCheckBox(CHK_ShowOpenPrompt, CBool(.PromptWhenOpening))
            SetCheckBox(CHK_ShowStartup, .ShowStartUpWindow)
            SetCheckBox(CHK_OrthogonalDrawingTips, .ShowOrthoTips)
            SetCheckBox(CHK_ShowWelcomeScreen, CBool(.ShowNewVersionWelcomeAtStartup))

        End With

    End Sub

#End Region

#Region "Scenario Property Option."

    Private Sub CHK_SaveLastScenario_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles CHK_SaveLastScenario.CheckedChanged

        ' The open prompt can only be changed while saving the last scenario is on.
        If CHK_SaveLastScenario.Checked Then CHK_ShowOpenPrompt.Enabled = True Else CHK_ShowOpenPrompt.Enabled = False

    End Sub

#End Region

#Region "Highlight Color Property Option."

    Private Sub BTN_SetHighlightColor_Click(sender As System.Object, e As System.EventArgs) _
    Handles BTN_SetHighlightColor.Click

        Try

            With GlobalDeclarations.FORMMDI.CMDialogColor
                .Color = TXT_HighlightColor.BackColor     ' set it to the current highlight color
                ' FullOpen shows the custom colour section when the dialog opens.
                .FullOpen = True
                Dim pResult As System.Windows.Forms.DialogResult
                pResult = .ShowDialog()

                If pResult = Windows.Forms.DialogResult.Cancel Then ' cancel the set.
                    Exit Sub
                Else ' apply the chosen color.
                    TXT_HighlightColor.BackColor = .Color
                End If
            End With

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
