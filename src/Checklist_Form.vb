''' <summary>
''' Shows the checklist user control in a dialog laid out by FormUsage, which callers must set
''' before the form loads. Load sets fonts, drops the control box, prepares the control, then fits
''' the form height to the control or, for formusageFromRun, to a label placed under it.
''' </summary>
Friend Class Checklist_Form

    Enum FormUsageEnum
        formusageNormal = 0
        formusageFromRun = 1
    End Enum

    ''' <summary>
    ''' Read only at Load, so later changes have no effect; if never set, it defaults to
    ''' formusageNormal.
    ''' </summary>
    Friend FormUsage As FormUsageEnum

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click


    End Sub

    Private Sub CheckListForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        CommonControls.SetFonts(Me)
        CommonControls.AddOrRemoveControlBox(Me, False)

        ' Set up the checklist user control
        Me.CheckListUC_OnForm.SetupUCBeforeLoad()

        Select Case Me.FormUsage
            Case Is = FormUsageEnum.formusageNormal
                Me.LBL_NotDefined.Visible = False
                CommonControls.SetFormHeight(Me, Me.CheckListUC_OnForm, 0)
            Case Is = FormUsageEnum.formusageFromRun
                Me.LBL_NotDefined.Visible = True
                Me.LBL_NotDefined.Top = Me.CheckListUC_OnForm.Top + Me.CheckListUC_OnForm.Height
                CommonControls.SetFormHeight(Me, Me.LBL_NotDefined, 10)

        End Select


    End Sub

    Private Sub CheckListForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Centers the checklist uc

        If Me.Parent Is Nothing Then Return

        ' A width of 600 with a control 400 wide gives Left 100.
        Me.CheckListUC_OnForm.Left = CInt((Me.Width - Me.CheckListUC_OnForm.Width) / 2)
        Me.BTN_Close.Visible = False
        Me.BTN_Help.Visible = False
        Me.LBL_NotDefined.Visible = False

    End Sub
End Class
