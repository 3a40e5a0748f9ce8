''' <summary>
''' Applies the shared fonts and form styles when the label-selection form loads.
''' </summary>
Friend Class GISSelectLabelsForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub GISSelectLabelsForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        CommonControls.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)
    End Sub

End Class
