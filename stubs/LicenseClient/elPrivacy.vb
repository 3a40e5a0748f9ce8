' Stand-in for the online licence client: its privacy and licence-terms dialog.
''' <summary>Shows what the licence client sends; this one is connected to no service and sends nothing.</summary>
Public Class elPrivacy
    Inherits Form

    Private ReadOnly txtTerms As New TextBox
    Private ReadOnly btnOK As New Button

    Public Sub New()
        Text = "Licence Privacy"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 220)

        txtTerms.Multiline = True
        txtTerms.ReadOnly = True
        txtTerms.ScrollBars = ScrollBars.Vertical
        txtTerms.SetBounds(12, 12, 396, 160)
        txtTerms.Text = "This licence client is connected to no licence service. It sends no data about this computer, its user or the use of the program, and it grants no licence."

        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(333, 184, 75, 25)

        Controls.Add(txtTerms)
        Controls.Add(btnOK)
        AcceptButton = btnOK
        CancelButton = btnOK
    End Sub

End Class
