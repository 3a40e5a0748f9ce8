' Lets the user split a pipe of a given length into two parts, A and B, entered either by typing
' A's length or by dragging a percentage track bar. Setup_Form must run before the form is shown,
' because it stores the total length that the scroll and text handlers use to keep A, B and the
' bar in step. The caller then reads cancelFlag and GetNewLength.
Imports System.Windows.Forms

Friend Class PipeSplit_Form
    Private pipeLengthTotal As Single
    Private lengthUnits As String
    ''' <summary>
    ''' Stays -1 unless Cancel is pressed, which sets it to 1; OK closes without changing it.
    ''' </summary>
    Friend cancelFlag As Integer = -1

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        cancelFlag = 1
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Dim pipeLeft As Single
        Dim pipeRight As Single
        If Not Single.TryParse(TXT_PercentageA.Text, pipeLeft) Or Not Single.TryParse(TXT_PercentageB.Text, pipeRight) Then
            ShowMessage("Please enter a valid length for Pipe A.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                           Me)
            TXT_PercentageA.Text = ""
            TXT_PercentageA.Focus()
        ElseIf pipeLeft = 0 Or pipeRight = 0 Then
            ShowMessage("Cannot split pipe at 0 " & lengthUnits & ".", MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                          Me)
        Else
            Me.Close()
        End If
    End Sub

    Private Sub TRB_PipePercentage_Scroll(sender As Object, e As ScrollEventArgs) Handles TRB_PipePercentage.Scroll
        ' The bar value is a percentage of the total, floored to whole units: total 10 at 35 gives
        ' A = 3 and B = 7.
        TXT_PercentageA.Text = Math.Floor(TRB_PipePercentage.Value / 100 * pipeLengthTotal).ToString
        TXT_PercentageB.Text = pipeLengthTotal - Convert.ToSingle(TXT_PercentageA.Text)

    End Sub

    Private Sub PipeSplit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        CommonControls.SetFonts(Me)
        OPT_PipeA.Checked = True
        TRB_PipePercentage.Focus()

    End Sub

    Friend Sub Setup_Form(pipeLength As Single, pipeUnits As String, pipeLosses As Single)
        If pipeUnits = "None" Then pipeUnits = "" Else pipeUnits = GetCustomDisplayUnit(0, pipeUnits)
        LBL_PipeEnd.Text = pipeLength.ToString & " " & pipeUnits
        ' The total is still 0 here, so the TextChanged handler skips this change, and B is filled
        ' in directly on the next line.
        TXT_PercentageA.Text = Math.Floor(pipeLength * 0.5).ToString
        TXT_PercentageB.Text = pipeLength - Convert.ToSingle(TXT_PercentageA.Text)
        pipeLengthTotal = pipeLength
        lengthUnits = pipeUnits
        With LBL_PipeEnd
            ' Moves the label left so that its right edge sits 15 pixels inside the group box's
            ' client area.
            .Left -= LBL_PipeEnd.Right - GroupBox1.ClientRectangle.Right + 15
        End With
        ' With no losses on the pipe, neither option is offered.
        If pipeLosses = 0 Then
            OPT_PipeA.Enabled = False
            OPT_PipeB.Enabled = False
        End If
    End Sub

    Private Sub TXT_PercentageA_TextChanged(sender As Object, e As EventArgs) Handles TXT_PercentageA.TextChanged
        If IsNumeric(TXT_PercentageA.Text) And pipeLengthTotal <> 0 Then
            If Convert.ToSingle(TXT_PercentageA.Text) < 0 Or Convert.ToSingle(TXT_PercentageA.Text) > pipeLengthTotal Then
                ' Out-of-range input is replaced by total minus B: total 10, A typed as 12, B at 4
                ' gives A = 6. Setting A re-enters this handler.
                If TXT_PercentageB.Text <> "" Then TXT_PercentageA.Text = Math.Floor(pipeLengthTotal - Convert.ToSingle(TXT_PercentageB.Text)).ToString
            Else
                TXT_PercentageB.Text = (pipeLengthTotal - Convert.ToSingle(TXT_PercentageA.Text)).ToString
                If pipeLengthTotal = 0 Then
                    TRB_PipePercentage.Value = 50
                Else
                    ' Keeps the bar in step with A: A 3 of 10 gives 30.
                    TRB_PipePercentage.Value = Math.Floor(Convert.ToSingle(TXT_PercentageA.Text) / pipeLengthTotal * 100)
                End If
            End If
        End If
    End Sub

    Friend Function GetNewLength() As Single
        Return Convert.ToSingle(TXT_PercentageA.Text)
    End Function
End Class
