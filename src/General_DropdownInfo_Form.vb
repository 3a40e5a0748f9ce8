''' <summary>
''' Dialog that shows a layers quick-help control; the constructor's usage decides whether the
''' don't-show-again box appears, and OK clears the startup welcome preference only when that box is
''' checked in the startup case.
''' </summary>
Public Class General_DropdownInfo_Form

    Public Enum formUsageEnum
        formUsageFromStart
        formUsageFromLayers
        formUsageFromHelpMenu
    End Enum

    Public formUsage As formUsageEnum

    Public Sub New(ByVal Usage As formUsageEnum)
        InitializeComponent()
        formUsage = Usage
        ' ArrangeForm reads formUsage, so the assignment above must come first.
        Call ArrangeForm()
        Call CommonControls.SetFonts(Me)
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_OK.Click
        If CHK_DontShowAgain.Checked Then
            Select Case formUsage
                Case formUsageEnum.formUsageFromStart
                    ComponentData.GeneralPref.ShowNewVersionWelcomeAtStartup = 0
                Case Else
            End Select
        End If
        Me.Close()
    End Sub


    Private Sub ArrangeForm()
        CHK_DontShowAgain.Visible = (formUsage = formUsageEnum.formUsageFromStart)
        Me.Text = "Workspace Layers Quick Help"
        Dim NewPanel As New LayersQuickHelp_UC
        PNL_UCPanel.Controls.Add(NewPanel)
        ' The minimum size fits the help control plus Panel2, with 10 pixels of margin.
        Me.MinimumSize = New Size(NewPanel.Width + 10, NewPanel.Height + Panel2.Height + 10)
    End Sub

End Class
