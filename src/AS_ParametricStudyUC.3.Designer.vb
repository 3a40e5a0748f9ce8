Partial Class AS_ParametricStudyUC
    Inherits System.Windows.Forms.UserControl

End Class
