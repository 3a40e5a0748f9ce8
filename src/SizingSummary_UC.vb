''' <summary>
''' Embeds a new SizingSummary_Form in PNL_Summary on load as a borderless, non-top-level child that
''' fills the panel, with its close button hidden.
''' </summary>
Friend Class SizingSummary_UC
    Private Sub SizingSummaryUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        Dim Form As New SizingSummary_Form()
        Form.BTN_Close.Visible = False
        Form.TopLevel = False
        Form.FormBorderStyle = FormBorderStyle.None
        Form.WindowState = FormWindowState.Normal
        Form.Visible = True
        Form.Dock = DockStyle.Fill
        PNL_Summary.Controls.Add(Form)
    End Sub
End Class
