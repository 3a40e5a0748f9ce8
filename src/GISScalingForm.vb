Friend Class GISScalingForm

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' List controls are set up in the constructor, so they are ready before the Load handler
        ' runs.
        CommonControls.InitListControls(Me)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub GISForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        CommonControls.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)
    End Sub

    ''' <summary>
    ''' Closes the dialog; it is Friend so code outside the form can end it.
    ''' </summary>
    Friend Sub GISScalingFormClose()
        Close()
    End Sub

End Class
