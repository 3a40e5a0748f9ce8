' Scrolls five data grids on the form in response to the mouse wheel, and opens a help topic from
' a link label. Each wheel handler moves its grid's TopRow by a fixed step: three rows for the
' Cv/Xt, loss-multiplier and rate-limit grids, and five for the two transient grids. The handlers
' share no state, and each reads only its own grid's TopRow, BottomRow and Rows.
Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form

    Private Sub GRD_Cv_Xt_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_Cv_Xt.MouseWheel

        ' Select Case True runs the first Case whose condition is true. If neither holds, for
        ' example on wheel-up while TopRow is 0, the grid stays where it is.
        Select Case True
            ' A positive Delta means the wheel turned away from the user, so the view moves up.
            ' And evaluates both operands, unlike AndAlso.
            Case e.Delta > 0 And GRD_Cv_Xt.TopRow >= 1
                GRD_Cv_Xt.TopRow -= 3
            ' Scrolling down is allowed only while BottomRow is below Rows. For example, with Rows
            ' 20 and BottomRow 17, TopRow moves from 5 to 8.
            Case e.Delta < 0 And GRD_Cv_Xt.BottomRow < GRD_Cv_Xt.Rows
                GRD_Cv_Xt.TopRow += 3
        End Select
    End Sub

    Private Sub GRD_LossMultiplier_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel

        Select Case True
            Case e.Delta > 0 And GRD_LossMultiplier.TopRow >= 1
                GRD_LossMultiplier.TopRow -= 3
            Case e.Delta < 0 And GRD_LossMultiplier.BottomRow < GRD_LossMultiplier.Rows
                GRD_LossMultiplier.TopRow += 3
        End Select
    End Sub

    Private Sub GRD_RateLimits_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_RateLimits.MouseWheel

        Select Case True
            Case e.Delta > 0 And GRD_RateLimits.TopRow >= 1
                GRD_RateLimits.TopRow -= 3
            Case e.Delta < 0 And GRD_RateLimits.BottomRow < GRD_RateLimits.Rows
                GRD_RateLimits.TopRow += 3
        End Select
    End Sub

    Private Sub GRD_TransientData_ClosingTransient_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_ClosingTransient.MouseWheel

        Select Case True
            Case e.Delta > 0 And GRD_TransientData_ClosingTransient.TopRow >= 1
                ' The transient grids step five rows per wheel event instead of three.
                GRD_TransientData_ClosingTransient.TopRow -= 5
            Case e.Delta < 0 And GRD_TransientData_ClosingTransient.BottomRow < GRD_TransientData_ClosingTransient.Rows
                GRD_TransientData_ClosingTransient.TopRow += 5
        End Select
    End Sub

    Private Sub GRD_TransientData_OpeningTransient_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_OpeningTransient.MouseWheel

        Select Case True
            Case e.Delta > 0 And GRD_TransientData_OpeningTransient.TopRow >= 1
                GRD_TransientData_OpeningTransient.TopRow -= 5
            Case e.Delta < 0 And GRD_TransientData_OpeningTransient.BottomRow < GRD_TransientData_OpeningTransient.Rows
                GRD_TransientData_OpeningTransient.TopRow += 5
        End Select
    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        ' Looks up the help link stored under Layers_SettingsMoved and calls OpenHelpFile on it.
        Call HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile
    End Sub

End Class
