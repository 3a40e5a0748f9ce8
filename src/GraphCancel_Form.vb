''' <summary>
''' Shows a centered, cancellable status message while a graph is produced, and disables the main
''' window's DockLayer while it is visible. DisplayStatus hides the form instead when graph
''' annotations are generating, when the workspace window is active, or when the message is empty.
''' Hiding or closing the form re-enables the DockLayer. The Cancel button sets DisplayStatusCancel
''' and then throws.
''' </summary>
Friend Class GraphCancel_Form
    Friend Property DisplayStatusCancel As Boolean

    Public Sub DisplayStatus(msg As String, AllowCancel As Boolean)

        ' If the form was visible, hiding it here fires VisibleChanged, which re-enables the
        ' DockLayer.
        If (Graphics.AnyGraphAnnotationsGenerating() OrElse GlobalDeclarations.FORMMDI.PrimaryWindowActive = GlobalDeclarations.PrimaryWindowEnum.WORKSPACE_WINDOW) Then

            Me.Visible = False
            msg = ""
            Exit Sub
        End If

        If Me.Visible = False Then

            ' The cancel flag is reset only on first display, so a cancel stays recorded across
            ' later message updates.
            DisplayStatusCancel = False
            Me.StartPosition = FormStartPosition.Manual
            Dim currentScreen As Screen = Screen.FromControl(GlobalDeclarations.FORMMDI)
            Dim startPoint As New System.Drawing.Point(currentScreen.Bounds.Left, currentScreen.Bounds.Top)
            ' Centers the form horizontally, e.g. screen left 0, width 1920, form width 400: 960 -
            ' 200 = 760.
            startPoint.X += (currentScreen.Bounds.Width / 2) - (Me.Width / 2)
            startPoint.Y += (currentScreen.Bounds.Height / 2)
            Me.Location = startPoint

            MyBase.Show()

            ' Overrides the Y from above using the current screen, e.g. top 0, height 1080, form 120: 540
            ' - 60 - 40 = 440.
            Me.Top = currentScreen.Bounds.Top + (currentScreen.Bounds.Height / 2) - (Me.Height / 2) - 40

        End If
        Me.BringToFront()

        ' Stays disabled until VisibleChanged or FormClosing restores it.
        GlobalDeclarations.FORMMDI.DockLayer.Enabled = False

        Me.txtMessage.Text = msg

        ' An empty message hides the form after the DockLayer was disabled, and VisibleChanged
        ' then re-enables it.
        If msg = "" Then
            Me.Visible = False
        End If
        Me.btnCancel.Focus()
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' The flag is set before the throw, so code checking DisplayStatusCancel still sees the
        ' cancel.
        DisplayStatusCancel = True

        Throw New System.Exception("Graph cancelled.")
    End Sub

    Private Sub GraphCancel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ComponentData.GeneralPref.EnterToCloseForm Then
            AcceptButton = btnCancel
        Else
            AcceptButton = Nothing
        End If

        CommonControls.SetFonts(Me)
    End Sub

    Private Sub GraphCancel_MouseEnter(sender As Object, e As EventArgs) Handles MyBase.MouseEnter, txtMessage.MouseEnter, btnCancel.MouseEnter
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub GraphCancel_MouseHover(sender As Object, e As EventArgs) Handles MyBase.MouseMove, txtMessage.MouseMove, btnCancel.MouseMove
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub GraphCancel_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave, txtMessage.MouseLeave, btnCancel.MouseLeave
        ' The wait cursor shows outside the form's controls; MouseEnter and MouseMove restore the
        ' default cursor over them.
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub GraphCancel_Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GlobalDeclarations.FORMMDI.DockLayer.Enabled = True
    End Sub
    Private Sub GraphCancel_Form_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then
            GlobalDeclarations.FORMMDI.DockLayer.Enabled = True
        End If
    End Sub
End Class
