Partial Class Output_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents SLD_TransientGrid As System.Windows.Forms.TrackBar
    Public WithEvents GRD_PipeSlurry As RENVEVIAGrid
    Public WithEvents GRD_PipeSlurryTransient As RENVEVIAGrid
End Class
