Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents Examples_Help_US As System.Windows.Forms.HelpProvider
    Public WithEvents Examples_Help_SI As System.Windows.Forms.HelpProvider

End Class
