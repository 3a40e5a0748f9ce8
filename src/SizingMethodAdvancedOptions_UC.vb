' Designer-generated partial user control declaring two group boxes, two radio buttons and a
' private Boolean flag used by the rest of the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class SizingMethodAdvancedOptions_UC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the class handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GRP_MethodFilter As GroupBox
    Friend WithEvents OPT_ShowCommon As RadioButton
    Friend WithEvents OPT_ShowAll As RadioButton

    Private LoadFlag As Boolean

End Class
