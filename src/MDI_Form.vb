Imports DevExpress.Utils
Imports DevExpress.XtraBars

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.Data.Linq.Helpers
Imports System.Web.Caching
Imports System.Security
Imports System.Text.Json
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form
    Friend ScenarioMgrControl1 As ScenarioMgr_UC
    Friend WrkspaceObjProps1 As WkspcObjUndefined_Form
    Friend GraphList As GraphList_Form
    Friend Renumberer As Renumber_UC ''created to handle the renumbering functions
    Friend WorkspaceLayers As Workspace_Layers_UC
    ''' <summary>
    ''' Fields declared with Dim are Private to the form, and the Boolean flags start False.
    ''' </summary>
    Dim mvarQuit As Boolean
    Dim MDILoadFlag As Boolean 'Resetting routine
    Dim SuppressToolbarComboEvent As Boolean
    Dim mvarModelReady As Boolean 'This refers to whether the model has loaded without a major error and is able to get data from the model as well as perform actions.
    Friend MenuIndex As Integer
    Dim mvarToolbarsTextStyle As Integer
    Dim mvarShowTooltipsOnToolbars As Boolean
    Dim mvarShowTooltipsOnToolbox As Boolean
    Dim mvarShowTooltipsOnJunctions As Boolean
    Dim mvarDockableMainMenu As Boolean
    ''' <summary>
    ''' Until assigned, each enum field here holds the member whose value is 0. PreviousAnalysisType
    ''' starts the same way.
    ''' </summary>
    Dim mvarAnalysisType As analysisTypeEnum
    Dim mvarGSCAccess As gscAccessEnum
    Dim mvarAPS_ANS_SizingMode As aps_ans_sizingmodeEnum
    Dim mvarNFPAMode As NFPAmodeEnum
    Dim mvarSlurryModulesAccess As slurrymodulesAccessEnum
    Dim mvarCostCalcMode As costcalcmodeEnum
    Dim mvarPFAAccess As pfaAccessEnum
    '''' This variable contains the value for which primary window is currently active. a global variable. a value that tracks which window the user has active incase it is out from under another window
    Friend PrimaryWindowActive As GlobalDeclarations.PrimaryWindowEnum
    Dim DocumentSelection As Integer ' a variable that determines which handle or point is being moved and where to when the user wants to add a segment to the existing structure
    ''' <summary> This variable is used to track the earlier position of the graph during a re-size event that may be in progress during a re-size event </summary>
    Dim lastloc As PointF
    ''' <summary>
    ''' Holds 0 until first set, just as lastloc holds (0, 0).
    ''' </summary>
    Dim lastzoom As Single
    ''' <summary> These variables were created to track the user selected parameters that are part of the layer list but are not visible parameters so this form can change the visibility of these bulleted list of objects with paramaters.</summary>
    Dim BaseLayerStateOnRenumberWizEntry As Boolean
    Dim RemovePipeNumberParam As Boolean
    Dim RemoveJctNumberParam As Boolean
    ''This variable will help to clarify when the main forms have loaded so that if a dockform value is changed, it will not cause a resize event to a form which has not yet loaded.
    Dim MainFormsLoaded As Boolean
    'These variables will be used to track the last connectors assigned to avoid duplication of fabrication tasks during the data table update.
    Dim PrevMaxPipeIndex As Integer
    Dim PrevMaxJctIndex As Integer
    Dim PrevMaxAnnotationNumber As Integer
    'This is a custom control that will hold the docked windows in the MDIform container
#Region "Custom status bar message and alert"
    Dim CurrentStatusBarText As DevExpress.XtraBars.BarStaticItem
    Dim BackgroundColor As System.Drawing.Color
    Dim TextColor As System.Drawing.Color
#End Region
    Friend LastActiveSideTab As DevExpress.XtraTab.XtraTabPage
    Friend currentTheme As String
    Friend previousTheme As String
#Region "Theme Variables"


    Dim SaveMDIBackColor As System.Drawing.Color
    Dim SaveMDIShowTitles As Boolean
    Dim SaveWorkspaceToolBarStyle As AFTToolstripVisualStyle
    Dim SaveGridStyle As VisualStyle
    ''' <summary>
    ''' Stored as DockStyle, not DockOptionsEnum like _ScenarioPanelDock, so moving a value between
    ''' the two needs a conversion.
    ''' </summary>
    Dim SaveScenarioPanelDock As System.Windows.Forms.DockStyle

    ''' <summary> Theme Output Grid Header Color </summary>
    Dim SaveOutputHeaderColor As System.Drawing.Color

    ''' <summary> Theme Output Grid Fixed Color </summary>
    Dim SaveOutputFixedColor As System.Drawing.Color

    ''' <summary> Theme Model Data Grid Header Color </summary>
    Dim SaveMDHeaderColor As System.Drawing.Color

    ''' <summary> Theme Model Data Grid Fixed Color </summary>
    Dim SaveMDFixedColor As System.Drawing.Color


#End Region

#Region "Scenario Control"

#End Region

    Private SearchEntered As Boolean

#Region "Auto Save"
#End Region


End Class
