' Warns that Tee/Wye junctions set to auto-arrangement have a Workspace pipe order that differs
' from their Property Window order, and asks whether to continue the run. Load centers the dialog
' on its owner, builds the message and sizes the grid. The caller reads DialogResult: OK continues
' and Cancel stops.
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid

Friend Class TeeArrangementInvalid_Form

    Private Sub BTN_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Copy.Click
        CopyGridToClipboard(GRD_TeeArrangementInvalid)
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Tee_Wye_Specifications_Window).OpenHelpFile()
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        ' DialogResult is set before Close so the caller can tell that the user chose to continue.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TeeArrangementInvalid_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, so Enter always means Cancel and never continues by
        ' accident.
        Me.AcceptButton = Me.BTN_Cancel
    End Sub

    Private Sub TeeArrangementInvalid_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        Call SetFonts(Me)

        If Not Owner Is Nothing Then
            ' This centers the dialog on its owner. For example, an owner at Left 100 and Width
            ' 800 with a form Width of 400 gives X = 100 + 400 - 200 = 300.
            Me.Location = New System.Drawing.Point((CInt(Owner.Left + Owner.Width / 2 - Me.Width / 2)), (CInt(Owner.Top + Owner.Height / 2 - Me.Height / 2)))
        End If

        LBL_Message.Text = "The following Tee/Wye junctions are specified with the auto-arrangement option, but " & GlobalDeclarations.AFTAppName & " detected that these junctions have a specified Workspace arrangement of pipes that is different from the Tee/Wye Property Window arrangement." & vbNewLine & vbNewLine

        With LBL_Message
            .Text &= "For Detailed Tee/Wye junctions, the ordering of connected pipes matters to correctly compute the junction pressure drop in each connected leg. It is advised to verify the arrangement of the following tee/wye junctions in their associated property form before continuing the run."
        End With

        LBL_Question.Text = "Do you want to continue with the run?"

        Call SizeGridGeneric(Me.GRD_TeeArrangementInvalid, 10, 0, False, False)

        ' Cancel also gets the first focus, which matches the AcceptButton choice.
        Me.BTN_Cancel.Select()

    End Sub

    Private Sub GRD_TeeArrangementInvalid_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TeeArrangementInvalid.MouseWheel
        With GRD_TeeArrangementInvalid
            ' Each wheel notch scrolls five rows. Scrolling up happens only while TopRow is at
            ' least 1, and scrolling down only while BottomRow is below Rows.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        ' Cancel tells the caller to stop the run.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
