' Modal dialog for choosing a scale table's type and format. OK and Cancel set DialogResult before
' closing, so the caller reads the choice from ShowDialog. F1 or the Help button opens the
' scale-table help topic, and picking the time type blocks the cost format.
Imports VB = Microsoft.VisualBasic

Friend Class ScaleTable_Form
	Inherits System.Windows.Forms.Form
    Friend Cancelled As Boolean
	Private Sub ScaleTableForm_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		
		Dim KeyCodeConstants As Integer = eventArgs.KeyCode
		Dim ShiftConstants As Integer = eventArgs.KeyData \ &H10000
		
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then

            'HELP
        ElseIf KeyCodeConstants = Keys.F1 Then
            ' F1 reuses the Help button's handler so both paths open the same topic.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())

        End If
		
	End Sub
	Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Cancel.Click
		' DialogResult is set before Close so ShowDialog returns Cancel rather than a default.
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click
		
        HelpLinks(HelpEnum.Scale_Tables).OpenHelpFile()
		
	End Sub

    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
	Private Sub ScaleTableForm_Activated(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Activated
        With TXT_Name
            ' Activated fires each time the form regains focus, so the name box is refocused only
            ' when it can accept input.
            If .Visible And .Enabled Then
                .Focus()
            End If
        End With
	End Sub

    Private Sub ScaleTableForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        AddOrRemoveControlBox(Me, False)
        CommonControls.SetFonts(Me)
    End Sub

    Private Sub OPT_TableType_Cv_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_TableType_Cv.CheckedChanged
        ' Non-time types re-enable the cost format that the time handler disables.
        OPT_TableFormat_Cost.Enabled = True
    End Sub

    Private Sub OPT_TableType_Diameter_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_TableType_Diameter.CheckedChanged
        OPT_TableFormat_Cost.enabled = True
    End Sub

    Private Sub OPT_TableType_Power_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_TableType_Power.CheckedChanged
        OPT_TableFormat_Cost.Enabled = True
    End Sub

    Private Sub OPT_TableType_Time_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_TableType_Time.CheckedChanged
        ' Moves a cost selection to multiplier before disabling, so no disabled option stays
        ' checked.
        If (OPT_TableFormat_Cost.Checked = True) Then
            OPT_TableFormat_Multiplier.Checked = True
        End If
        OPT_TableFormat_Cost.Enabled = False
    End Sub
End Class
