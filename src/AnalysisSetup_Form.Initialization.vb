Imports DevExpress.XtraBars.Navigation
Imports DevExpress.Data.Helpers
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic

Partial Public Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_Help As Button
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label

#Region " ***  Initialization  *** "
    '' '' '' Common Collections for Tree object population
    Private OpenToSection As AnalysisSetup.Section = AnalysisSetup.Section.Modules
    ''' <summary>
    ''' Held alongside InitialPipeFluidIndices so the starting fluid state can be compared after
    ''' rezoning.
    ''' </summary>
    Private InitialFluidGroupData As New Dictionary(Of Integer, GroupFluidData) '' Dictionary volume data for storing all intial group fluid data (for rezoning) keyed on GroupID
    Private InitialPipeFluidIndices As New Dictionary(Of Integer, Integer) '' Dictionary for initial pipe fluid indices
    ''' <summary>
    ''' Each junction keeps a pair of RawDataSet values, keyed on an Integer.
    ''' </summary>
    Private InitialJctTransientData As New Dictionary(Of Integer, Tuple(Of RawDataSet, RawDataSet)) '' Dictionary for initial junction transient data (for group splits)
    Private InitialAnalysisData As New AnalysisSetup.DataComplete
    Private WorkingAnalysisData As New AnalysisSetup.DataComplete

    '' '' '' Section Object Highlighting Support
    Private HighlightSection As New Dictionary(Of AccordionControlElement, Boolean)
    Private AlreadyHighlighted As New Dictionary(Of AccordionControlElement, Boolean)
    Private SolutionInProgress As Boolean = False
    Private OpenToFirstUndefinedSection As Boolean = False '' ''T(rue)/F(alse) make the first "undefined" section visible based on a check of solution data presence for the import data
    Friend CombinePipesQueued As Integer = 0

    '' '' '' Module Setting Items
    Private Icons As New Dictionary(Of AnalysisSetup.Group, System.Drawing.Bitmap) From {{AnalysisSetup.Group.Modules, My.Resources.aft16_Object_Align},
                                                                                         {AnalysisSetup.Group.FluidProperties, My.Resources.Beaker.ResizeImage(New Drawing.Point(16, 16), InterpolationMode.HighQualityBicubic, True)},
                                                                                         {AnalysisSetup.Group.PipesJcts, My.Resources.COSTDB_Pipe.ToBitmap()},
                                                                                         {AnalysisSetup.Group.SolutionUtilities, My.Resources.aft16_Tools},
                                                                                         {AnalysisSetup.Group.Sectioning, My.Resources.Section_pipes.ResizeImage(New Drawing.Point(16, 16), InterpolationMode.HighQualityBicubic, True)},
                                                                                         {AnalysisSetup.Group.TransientControl, My.Resources.ti_tb_Analysis_TransientControl},
                                                                                         {AnalysisSetup.Group.PFA, My.Resources.aft16_wave_config},
                                                                                         {AnalysisSetup.Group.GSC, My.Resources.aft16_target},
                                                                                         {AnalysisSetup.Group.Forces, My.Resources.ocForces16},
                                                                                         {AnalysisSetup.Group.SolutionControl, My.Resources.ti_tb_Analysis_SolutionControl},
                                                                                         {AnalysisSetup.Group.EnvironmentalProperties, My.Resources.aft16_EnvironmentalProperties.ResizeImage(New Drawing.Point(16, 16), InterpolationMode.HighQualityBicubic, True)},
                                                                                         {AnalysisSetup.Group.Cost, My.Resources.ti_tb_Analysis_CostSettings},
                                                                                         {AnalysisSetup.Group.ANS, My.Resources.Sizing_16x16_Size},
                                                                                         {AnalysisSetup.Group.Misc, My.Resources.AFT16_Graph_ShowData}
                                                                                        }

    Friend Cancelled As Boolean = False '' '' Flag to track status of sub-form cancellation state set in subordinate code
    '' '' '' Initialize Form Variables
    ''' <summary>
    ''' The default is Fathom unless other code sets it.
    ''' </summary>
    Private App As application = application.Fathom

    '' '' '' Initialize Modules
    Private Modules As New List(Of ModuleEnum)
    Private Expand As Boolean = True
    Private Ascending As Boolean = True
    Private NumTicksElapsed As Integer = 0

    Private MouseOverPanelUC As Boolean = False '' ''Flag to track pointer residence within the "adjusted" Form real-estate and therefore shut down unnecessary events
    Private ViewingPipeProperties As Boolean = False '' ''T(rue)/F(alse) Pipe Properties active/inactive
    Friend GlobalEdit As Boolean = False '' ''Flag to track whether or not the current editing session is for a Multi-Pipe property update (otherwise, it's a single pipe)
    Private ViewingGroupProperties As Boolean = False

    ''' <summary>
    ''' OpenToSectionIn picks the section shown first. OpenToFirstUndefinedSectionIn defaults to
    ''' False, so callers that leave it out open at the given section.
    ''' </summary>
    Friend Sub New(OpenToSectionIn As AnalysisSetup.Section, Optional OpenToFirstUndefinedSectionIn As Boolean = False)
        ' This replaces the field default of Modules, so whatever section the caller passes is the
        ' one used.
        OpenToSection = OpenToSectionIn
        OpenToFirstUndefinedSection = OpenToFirstUndefinedSectionIn

        InitializeComponent()

        ' The screen is taken from FORMMDI rather than from this form, because the form has no
        ' location of its own yet.
        Dim ScreenObj As Screen = Screen.FromControl(FORMMDI)
        Dim ScreenWidth As Integer = ScreenObj.WorkingArea.Width
        Dim ScreenHeight As Integer = ScreenObj.WorkingArea.Height
        ' This repositioning applies only when the working area is under 1000 px tall. Taller
        ' screens keep the StartPosition set by InitializeComponent.
        If ScreenHeight < 1000 Then
            StartPosition = FormStartPosition.Manual
            ' The form is centred horizontally on the working area of the screen that holds
            ' FORMMDI, clamped so it does not start left of that area, then moved 25 px left and
            ' placed 25 px below the top. For example, with a working area at X = 0, 1920 wide,
            ' and a form 900 wide: Floor(960 - 450) = 510, Max(0, 510) = 510, minus 25 gives X =
            ' 485, and Y = 25.
            Location = New Drawing.Point(CInt(Math.Max(ScreenObj.WorkingArea.X, ScreenObj.WorkingArea.X + Math.Floor(ScreenWidth / 2 - Me.Width / 2)) - 25), ScreenObj.WorkingArea.Y + 25)
        End If
        ScreenObj = Nothing

        ' Snapping is suppressed only around the auto-connect call and is switched back on
        ' straight after it. The order matters, because leaving it True would stop later workspace
        ' edits from snapping.
        FORMWorkspace.SuppressSnapping = True
        ' Components are connected when the dialog is constructed, before it is shown, so the
        ' setup works on the connected model.
        ComponentData.AutoConnectAll(True, False)
        FORMWorkspace.SuppressSnapping = False
    End Sub

#End Region

End Class
