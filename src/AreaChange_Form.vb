' Declares the designer-generated part of a Windows Forms form that implements the common
' junction-form interface, holding its controls and per-form state fields.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AreaChange_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    Private components As System.ComponentModel.IContainer
    Public TTP_InputInvalid As System.Windows.Forms.ToolTip
    Friend WithEvents TXT_BaseArea As TextBox
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents LBL_LayersInfoHelp As LinkLabel

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so this state is reachable only inside
    ''' the class.
    ''' </summary>
    Dim mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    Dim CloseFormFlag As Boolean
    Dim ExpandContractType As Integer
    Dim HighlightOn As Integer

    Private LoadFlag As Boolean

    Friend FormJctObj As JunctionCommon
    Private OriginalCustomData As String
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer

    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String

    Dim NumSaveDAIDs As Integer
    ''' <summary>
    ''' Declared without bounds, so this array is Nothing until it is dimensioned.
    ''' </summary>
    Dim SaveDAIDs() As Integer

End Class
