' Designer-marked portion of a user control, holding its component container plus a comparison
' mode and a root node key.
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly read or set this mode directly.
    ''' </summary>
    Friend ScenarioComparisonMode As ScenarioCompareMode
    Private RootNodeKey As String

End Class
