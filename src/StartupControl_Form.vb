' Declares a startup form's controls as WithEvents fields, along with the state the form keeps.
' Most controls are DevExpress hyperlink labels and label controls. Friend fields can be read or
' set by any code in the assembly. Private fields hold unit settings, a notifications object and
' two Boolean flags that only this class can reach.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports CodeBase.GarveTra

''' <summary> Code associated with the opening screen that is the UI for the project. </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class StartupControl_Form
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any method with a Handles clause on it is attached
    ''' automatically, and assigning a new control to the field moves those handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents LLBL_NewFeatures As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_OutdatedVersion As DevExpress.XtraEditors.HyperlinkLabelControl
    ''' <summary>
    ''' LBL_LearningCenter and LBL_CurrentVersion are standard Windows Forms labels, not DevExpress
    ''' LabelControls, so they expose the Label API.
    ''' </summary>
    Friend WithEvents LBL_LearningCenter As Label
    Friend WithEvents LBL_VerHdngInstalled As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LLBL_Subscriptions As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_ReleaseNotes As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LBL_LatestRelease As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LLBL_VideoTutorials As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_TrainingSeminars As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_TipsAndTricks As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_CaseStudies As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_Webinars As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LBL_QuickStartGuide As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_QSVideo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_ExampleHelpFile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LLBL_QuickStartEnglish As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_ExamplesMetric As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_ExamplesUS As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_QSVideo As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LLBL_QuickStartSI As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LBL_CurrentVersion As Label
    Friend WithEvents LBL_VerHdngLatest As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_VerLatestBuild As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_VerLatestRelease As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_VerInstalledBuild As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_VerInstalledRelease As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_VerHdngBuild As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_VerHdngRelease As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' This is a standard Windows Forms Button, not a DevExpress button.
    ''' </summary>
    Friend WithEvents BTN_RetryNotifications As Button
#End Region

    ''' <summary>
    ''' FormExitType and FastTrackOptions are typed by members nested in this class.
    ''' </summary>
    Friend FormExitType As StartupControl_Form.FormExitOptions
    ''' <summary>
    ''' DoNotShow starts False and FileToOpen starts Nothing until some code assigns them.
    ''' </summary>
    Friend DoNotShow As Boolean
    Friend FileToOpen As String
    Friend FastTrackOptions As StartupControl_Form.FastTrackFlags
    ''' <summary>
    ''' This array stays Nothing until assigned, so code must check it before indexing.
    ''' </summary>
    Private mvarSaveUnitFamily() As UnitFamily_Cls
    Private SaveUnitSystem As Integer
    Private SaveSIDefault As Boolean
    Private SaveUnitFilter As Units_Mod.unitcommonlevelEnum
    ''' <summary>
    ''' Both this flag and collapsing start False when the form is created.
    ''' </summary>
    Private ResourcesHandlersAdded As Boolean
    ''' <summary>
    ''' Notifications stays Nothing until an ApplicationInfo instance is assigned.
    ''' </summary>
    Private Notifications As ApplicationInfo
    Private collapsing As Boolean

End Class
