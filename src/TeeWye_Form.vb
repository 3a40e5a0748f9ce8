' Declares the controls and fields of a Windows Forms form that implements
' Junction_Mod.iCommonJunctionForm, with no logic of its own. Its parts are a loss-model toggle
' with its labels, three flyout panels each beside a placeholder panel, diagram and chevron
' pictures, a pair of arrangement radio buttons, a timer and two tooltips. The fields under Local
' declarations hold the junction object, indices and saved strings that other members of the class
' read and set.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class TeeWye_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    ''' <summary>
    ''' Container that the designer pattern uses to dispose of components along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declaring controls WithEvents lets handlers in the class attach through Handles clauses.
    ''' </summary>
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents TOG_LossModel As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LBL_Detailed As Windows.Forms.Label
    Friend WithEvents LBL_Simple As Windows.Forms.Label
    ''' <summary>
    ''' Each DevExpress FlyoutPanel shows its content inside the FlyoutPanelControl declared after
    ''' it.
    ''' </summary>
    Friend WithEvents FLY_Type As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FLY_CTRL_Type As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents PNL_TypeFlyoutSpace As Windows.Forms.Panel
    Friend WithEvents PNL_AngleFlyoutSpace As Windows.Forms.Panel
    Friend WithEvents PNL_ArrangementFlyoutSpace As Windows.Forms.Panel
    Friend WithEvents FLY_Angle As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl2 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents FLY_Arrangement As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl3 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents LBL_SimpleModel As Windows.Forms.Label
    Friend WithEvents LBL_TypeWye As Windows.Forms.Label
    Friend WithEvents LBL_TypeAreaChange As Windows.Forms.Label
    Friend WithEvents LBL_TypeRound As Windows.Forms.Label
    Friend WithEvents LBL_TypeSharp As Windows.Forms.Label
    Friend WithEvents PIC_Diagram As Windows.Forms.PictureBox
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents PNL_Chevron As Windows.Forms.Panel
    Friend WithEvents FLY_Chevron As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl1 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents PIC_Chevron As Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents OPT_UserArrange As Windows.Forms.RadioButton
    Friend WithEvents OPT_AutoArrange As Windows.Forms.RadioButton
    Friend WithEvents LBL_ArrangeWarning As Windows.Forms.Label
    Friend WithEvents Panel2 As Windows.Forms.Panel
    ''' <summary>
    ''' A Windows.Forms.Timer raises Tick on the UI thread, so handlers can touch controls directly.
    ''' </summary>
    Friend WithEvents TIM_Spin As Windows.Forms.Timer
    Friend WithEvents LBL_LayersInfoHelp As Windows.Forms.LinkLabel
    ''' <summary>
    ''' Kept apart from ToolTip1, so its settings can differ from those of ToolTip1.
    ''' </summary>
    Friend WithEvents TTP_InvalidInput As Windows.Forms.ToolTip
    Friend WithEvents PIC_HelpArrangeMode As Windows.Forms.PictureBox

#Region " Local declarations"
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    Private CloseFormFlag As Boolean
    Private HighlightOn As Integer
    Private Rotation As Integer
    ''' <summary>
    ''' Friend, so code elsewhere in the assembly can reach the JunctionCommon object directly.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    Private FillGrid As Integer
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
    Private LoadFlag As Boolean
    Private OriginalCustomData As String
    ''' <summary>
    ''' Count paired with SaveDAIDs, which may differ from the array's length.
    ''' </summary>
    Private NumSaveDAIDs As Integer
    Private SaveDAIDs() As Integer
    ''' <summary>
    ''' SortedList keeps its integer keys in ascending order and throws on Add of a duplicate key.
    ''' </summary>
    Private PipeAngles As SortedList(Of Integer, Integer)
#End Region

End Class
