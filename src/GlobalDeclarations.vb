Imports System.IO 'Streamreader
Imports System.Reflection

''' <summary>
''' Module members are process-wide and reachable by name anywhere in the assembly without
''' qualification. There is one copy of each per running program, so a change made in one place is
''' seen everywhere.
''' </summary>
Friend Module GlobalDeclarations
    'command line arguments:
    '   /sln=xxx.sln: specifies a solution name to use during startup. If no solution name is specified, default.sln is used during startup
    '       if specified sln file doesnt exist, then no sln file is used at startup

    '   /bat=xxx.lst> specifies solution and lst file to batch run
    '   /excel: exports results after batch run
    '   /xls: same as excel


    '----------------------------------------------------------------------------------------------------------------------
    'public variables
    '----------------------------------------------------------------------------------------------------------------------

    'command line variables
    Public StartedFromCommandLine As Boolean = False
    Public CLTestBatteryMode As Boolean = False

    Public CLTestBatteryPath As String


    'whether or not this build is a prerelease build
    'build version numbers are in format of x.(p)yyyy.mmdd: x = sln number, p = prerelease flag, yyyy = year, mm = month, dd = day
    Public IsPrerelease As Boolean = False         'set to true for prerelease builds (internal only)
    Public PrereleaseTag As String = "BETA"        'shows up in various locations e.g. app title
    Public HidePrereleaseNote As Boolean           'if true, then startup screen wont show a note with prerelease message, otherwise we always see a message (set during startup)

    Friend CrcTest As Checksum_Cls


    'this is set in the setup package
    Friend UseURLHelpLinks As Boolean = False       'ought to default to false


    Friend PipeRadialTempMode As Integer = 0    '0 = interpolate between pipe nodes (more accurate), 1 = pipewide (faster, less looky-loo tempature distribution)
    Friend UseNewGraphCopyMethod As Boolean = False '7/19/12 True = use new methodology to copy graphs (remove duplicate points)

    Friend ShowUserLogMessages As Boolean = False
    Friend ShowAnnotationsInCurrentScenario As Boolean = False

    Friend Const minVelocityForNonNewtonianCalculations As Single = 0.01F

    ''' <summary>
    ''' Fields with a New initialiser here are created when the module is first used, before any
    ''' code can read them.
    ''' </summary>
    Friend UndoRedoManager As UndoRedoMgr = New UndoRedoMgr


    '----------------------------------------------------------------------------------------------------------------------
    'Internal Variables
    '----------------------------------------------------------------------------------------------------------------------
    Friend MessageManager As New MessageMgr()

    'chempak status    
    Friend ChempakUsed As Boolean = False 'true if chempak fluids were used in the model

    'pulsepak
    Friend PulsePakMode As Boolean = False 'This is 'true' if we currently have a commport open to a pulsepak device
    Friend StartPulsePak As startpulsepakEnum = startpulsepakEnum.startpulsepakDefault 'Used to specify startup mode. Default=use last. FirstFound=First found. AskWhich=Ask if(both found), 

    'group test mode
    Friend GroupTestMode As Boolean = True

    'parent scenario groups
    Friend AllowGeneralScenarioGroups As Boolean = False

    'This flag reminds us to update the status display w/each for/next loop iteration
    Friend UpdateStatusDisplay As Boolean = True

    'fluids in base scenario has changed, then warn the user
    Friend FluidsInBaseHaveBeenUpdated As Boolean = False

    'set in modelmgr layer, and then referred to in module Files to determine whether or to to throw up warnings in insad startup
    Friend ModelLoadError As ModelLoadErrorEnum

    'file version, used to see if the file being opened was saved w/a previous version
    Friend OriginalFileVersion As Integer
    Friend OriginalFileAppNum As appNumbers

    'associate each image to a particular pipe
    Friend PreviousPipeTag As Integer

    'relative location of help file
    Friend HelpFilePath As String

    'Maximum Number of elements to Auto Load
    Friend MaxAllowedPipes As Integer
    Friend MaxAllowedJcts As Integer

    'Clearance for ShowOutput function
    Friend CTMINPad As Single

    'Used to indicate if user has selected an optional color
    Friend OptionalColor As Color = System.Drawing.Color.PaleGreen

    'This is the save flag that was set BEFORE any save, stating whether or not the user wishes to 
    '   (0) save model
    '   (1) save model but erase output
    '   (2) dont save model
    'NOTE - dont set this directly, you may be violating a read-only lock
    'Use ModelSavedFlag property "setter" sub instead: it ensures if the model data is write-locked, 
    'this variable remains modelIsSaved
    Friend modelSavedFlagInternal As ModelSaveFlagEnum
    Friend Property ModelSavedFlag() As ModelSaveFlagEnum
        Get
            ' Reading does not look at the lock; the lock applies only when the value is set.
            Return modelSavedFlagInternal
        End Get
        Set(ByVal Value As ModelSaveFlagEnum)
            ' Checked on each assignment, so a value stored before the file became read-only stays
            ' until the next assignment.
            If ComponentData.Lock.GetIsReadOnly Then
                'if locked, don’t allow any analysis to be carried out on the scenario that would require user to save
                'however, readonly can indirectly trigger a save (e.g. when user exits) e.g. subtle changes such as scenario inserted/deleted/moved
                'so make sure any changes occur silently, and if saved, then they arent erased
                modelSavedFlagInternal = ModelSaveFlagEnum.modelIsSaved
            Else
                modelSavedFlagInternal = Value
            End If
        End Set
    End Property

    'Maximum Tag Number Used (made internal 'cause not really needed to set - state ignores objects of type non-current)
    Friend MaxPipeIndex As Integer     'Maximum Pipe Index
    Friend MaxJctIndex As Integer      'Maximum Junction Index
    Friend MaxImageIndex As Integer    'Maximum Image Index
    Friend MaxWSLabelIndex As Integer  'Maximum Workspace Label Index

    Friend SelectedObjs As New SelectedObjects

    'dictionary that maps the AFT themePerSpecWindow names to the equivalent DevExpress names - initialized in DxSkinController
    'themes read from the ini file with the keys being the aft theme names
    Friend AFTtoDevExprThemeNames As SortedDictionary(Of String, String)


    Friend FORMMDI As MDI_Form 'instance of the main AFT MDI form
    Friend FORMMDIControls As New MDIControls_Form()    'instance of AFT MDIControls form
    Friend FORMMenus As MDI_Form          'Used to disable menus while searching
    Friend FORMWorkspace As Workspace_Form 'instance of the AFT workspace form
    Friend FORMInput As ModelData_Form 'instance of the AFT model data form
    Friend FORMOutput As Output_Form 'instance of the AFT output form
    Friend FormOverview As AFTView_Overview_UC   'instance of the AFT g(default) workspace overview form
    Friend FormMagnifier As AFTView_Magnifier_Form = New AFTView_Magnifier_Form  'instance of the AFT workspace magnifier used in devex
    Friend FormMagnifierVR As AFTView_Magnifier_Form = New AFTView_Magnifier_Form   'instance of the AFT workspace magnifier used in devex for VR
    Friend FormGraphTabber As GraphTabber_Form 'instance of the AFT graph tabber used in devex
    Friend FORMGraph As Graph_UC 'instance of the AFT graph form (could be parent or child)
    Friend FORMGraphChild As Graph_UC 'instance of the AFT graph form (if in overlay mode, then FORMGraph is assigned the parent, and FORMGraphChild is the child)
    Friend FORMGraphData As GraphData_Form 'instance of the AFT graph data form
    Friend FORMGraphFormatting As GraphFormat_Form 'instance of the AFT graph formatting form
    Friend FORMVisual As VisualReport_Form 'instance of the Visual Report form
    Friend FORMSolutionProgress As SolutionProgress_Form 'instance of the solution progress form
    Friend FormPopUpDisplay As Inspection_Form    'instance of the used to show infor on hover event
    Friend FormBatchManager As BatchManager_Form 'instance of the batch manager form
    Friend FormCancelGlobal As Cancel_Form 'Used for the case that the user wants to cancel, but we need to warn them they cant globally
    Friend FormGlobalMesssage As Cancel_Form 'general message form that allows a long pause but cannot be cancelled (e.g. saving model, caching database)

    ''' <summary>
    ''' Created at module start, so the null check in SetSNPOrientation fails only if this is later
    ''' set to Nothing.
    ''' </summary>
    Friend FORMSizingPanel As SizingConfigPanel_Form = New SizingConfigPanel_Form 'instance of the configure sizing panel

    Friend LastUserOptionSelected As String 'this string is set to the name of the most recently selected option (setup from DXUserSettings_Mod.vb)

    Friend DesignNotebookObj As DesignNotebook   'note book associated w/current scenario

    'Turn the vac valve subscript message only once
    Friend NumStoredWarnings As Integer
    Friend StoredWarnings() As StoredWarningStruct

    'reset in Menu_Mod at startup and when resetting the application, then tested at the end of the solver
    Friend VacValveMgsShown As Boolean

    'These arrays are used for storing pipes and junctions incl. transients and temporary storage
    Friend PipeObj() As Pipe_Cls
    Friend JctObj() As JunctionCommon    'JctObj implemented using different JctType arrays
    Friend JctAreaChange() As JunctionCommon
    Friend JctBranch() As JunctionCommon
    Friend JctCheckValve() As JunctionCommon
    Friend JctControlValve() As JunctionCommon
    Friend JctDeadEnd() As JunctionCommon
    Friend JctPressureKnown() As JunctionCommon
    Friend JctPump() As JunctionCommon
    Friend JctReliefValve() As JunctionCommon
    Friend JctTank() As JunctionCommon
    Friend JctSpray() As JunctionCommon
    Friend JctTeeWye() As JunctionCommon
    Friend JctThreeWayValve() As JunctionCommon
    Friend JctValve() As JunctionCommon
    Friend JctVenturi() As JunctionCommon
    Friend JctFlowKnown() As JunctionCommon
    Friend JctGenComp() As JunctionCommon
    Friend JctElbow() As JunctionCommon
    Friend JctOrifice() As JunctionCommon
    Friend JctScreen() As JunctionCommon
    Friend JctHeatExch() As JunctionCommon

    Friend AllJctTypeObj As JunctionCommon
    Friend GeneralPipeDataObj As Pipe_Cls

    Friend WorkspacePipeLinkColorMode As Integer 'set in DataEditStartup_Mod.pipemodeChangeColor()
    Friend WorkspacePipeDRColorMode As Integer 'set in DataEditStartup_Mod.pipemodeChangeColor()
    Friend previousGroupColored As Integer = -1
    Friend previousDRColored As Integer = -1
    Friend SuppressClearOutput As Boolean = False

    Friend WorkspaceComparer As DirectedDiagram = New DirectedDiagram()

    'project directory (actually INI pathname) and project name (INI filename)
    Friend ProjectDir As String 'Project Directory location
    Friend ToolboxLabelStyle As Integer 'Specifies how labeling is shown in toolbox when on expanded format
    Friend ProjectName As String
    'This variable (set when opening a model) stores the full path and filename of the current model
    Friend ProjectPathName As String
    ''' <summary>
    ''' Starts as "" rather than Nothing, so members such as Length can be used on it before any
    ''' model is opened.
    ''' </summary>
    Friend Property ProjectPathNamePrev As String = ""        'separate var needed

    Friend RefreshQuickFind As Boolean     'is there a need to refresh the quick find list? This is set to true after a delete, insert,renumber
    Friend GraphDataExpand As Boolean = False 'False=Condense tree False When Members Selected
    Friend ProjectOrigAppVer As String      'Original app version

    'application names and version
    Friend AppName As String           'Short name of the application (e.g. AFT Impulse, Arrow, etc.)    
    Friend AFTAppName As String        'Full name of the application (e.g. AFT Impulse)
    Friend AppNameVer As String        'Short name of the applicatio (e.g. AFT Impulse, Arrow, etc.)
    Friend AFTAppNameVer As String     'Includes version number such as AFT Impulse 7.0
    Friend AppVersion As String
    Friend PrevAppVersion As String    'if the version number changes (esp. if minor), then maybe revert UI back to default
    Friend AppLicenseNum As String     'Optional (board) license number

    'This variable stores the lowest acceptable Chempak version (set during application startup)
    Friend ChempakVersionRequired As String

    'True is INIFile doesnt exist during application START-up
    Friend INIFileNotFound As Boolean = False

    'True if Means cost file is available at startup
    Friend MeansCostDataAvailable As Boolean

    'True if Knowledge Base is available on startup
    Friend KBaseEnabled As Boolean

    'True if the layout file is opened
    Friend LayoutRead As Boolean

    Friend SystemCurveValveStateChangesAllowed As Boolean

    '-------------Output File--------------
    'app output file name
    Friend OutputFileName As String
    'app output full path name
    Friend OutputFilePathName As String
    'PDF filename
    Friend OutputPDFFilePathName As String
    'app OPT file full path name
    Friend OptAFTFileName As String
    'app OPT file full path name
    Friend OptVRDFileName As String
    'workspace flag that marks the saved status of the current project
    Friend WorkspaceChangeFlag As Boolean


    'Global print font name
    Friend PrintFontName As String 'Specifies the base Font used for printing the global output string
    'Specifies the font size used for printing
    Friend PrintFontSize As Single 'This variable stores the global output font size
    'Specifies font formatting
    Friend PrintFontBold As Integer
    Friend PrintFontItalic As Integer

    'File Access---------
    Friend LastFile(4) As String 'List of last file opened
    Friend SettingOptimizationList As Boolean

    Friend SolverTimeElapsed As Stopwatch
    Friend ErrorProvider As System.Windows.Forms.ErrorProvider = New System.Windows.Forms.ErrorProvider

    'variable that stores the names of the recently used fluids
    Friend Structure RecentFluidStruct
        Friend Name As String        'Chempak name of the recently selected fluid
        Friend FluidDBType As Integer      'Indicates if the fluid is from ARROW (1) or CHEMPAK (2)
        Friend Pressure As Single           'Stores the reference pressure at which the property calculations were made
        Friend PressureUnits As String     'Stores the reference units corresponding to Pressure
        Friend Temperature As Single         'Stores the reference temperature at which the property calculations were made
        Friend TemperatureUnits As String  'Stores the reference units corresponding to temperature
        Friend FluidIR As Long             'Chempak index number
        Friend IsMixture As Integer        'Specifies the fluid is a mixture (1) or not (0)
        Friend MassMoleFlag As Integer     'If the fluid is a mixture then specifies whether it is mole (1) based or mass (2) based
        Friend Phase As Integer            'Specifies the phase of the stored fluid
        Friend Accuracy As Integer         'Specifies the accuracy choice used for the stored fluid
        Friend ModelHT As Integer
        Friend FluidString As String       'Stores the fluid string of the stored fluid
    End Structure
    ''' <summary>
    ''' NumRecentFluids and MaxRecentFluids (10) are kept apart from the array. Code that adds a
    ''' fluid must keep the count and the array in step.
    ''' </summary>
    Friend RecentFluidList() As RecentFluidStruct
    Friend NumRecentFluids As Integer = 0
    Friend MaxRecentFluids As Integer = 10

    'maximum bend angle in Miller K-factor figure
    Friend Structure MillerElbowKFactorStruct
        Friend rD_Ratio As Single
        Friend Angle As Integer
        Friend K_Array As Single()
        Friend ReynoldsNumArray As Single()

        ''' <summary>
        ''' Stores references to the arrays passed in, not copies, so later changes to those arrays
        ''' show through this structure.
        ''' </summary>
        Public Sub New(ByVal rD As Single, ByVal AngleDegrees As Integer, ByVal KFactors As Single(), ByVal ReynoldsNumbers As Single())
            rD_Ratio = rD
            Angle = AngleDegrees
            K_Array = KFactors
            ReynoldsNumArray = ReynoldsNumbers
        End Sub
    End Structure
    Friend MillerElbowKFactorStructs As MillerElbowKFactorStruct()()
    ''' <summary>
    ''' One entry per tank head shape, held in TankCapGeometries keyed by tankCapType.
    ''' </summary>
    Friend Structure TankCapGeometry
        Friend fd As Single
        Friend fk As Single
        Friend alpha1 As Double
        Friend alpha2 As Double
        Friend geometryConstant As Double
        Friend diskVolumeConstant As Double
        Public Sub New(ByVal dimensionlessDiskRadius As Single, ByVal dimensionlessKnuckleRadius As Single, ByVal dimensionlessHeight1 As Double, ByVal dimensionlessHeight2 As Double, ByVal diskVolConstant As Double)
            fd = dimensionlessDiskRadius
            fk = dimensionlessKnuckleRadius
            alpha1 = dimensionlessHeight1
            alpha2 = dimensionlessHeight2
            diskVolumeConstant = diskVolConstant
        End Sub
    End Structure
    Friend TankCapGeometries As Dictionary(Of tankCapType, TankCapGeometry)

    'General vars
    Friend AnnotationMode As annotateEnums
    Friend VRAnnotationMode As annotateEnums

    Friend SpecialValveCurve As Boolean 'If(true) it mean a special curvefit polynomial will be used to describe the valve
    Friend PipeStaticPressureBoundaryAvailable As Boolean 'True if upstream or downstream pipe static pressure boundary exists
    Friend NusseltCorrelation As Integer 'Specifies type of free convection correlation to use - WKL (1) or JPH (2)
    Friend UseFilmReynolds As Boolean 'Indicates if free convection calculations use the film reynolds number or not

    Friend UseAlternateSmoothFriction As Boolean    'True = use alternate (simpler, faster) turbulent smooth pipe calculation. 2014-10-03: gets implemented in setpipesmoothcalcmethodflag()
    Friend UseAltMomentumMixing As Boolean      'true = we use new method for momentum mixing for cavitation

    Friend LogUsersToFile As Boolean

    'Storage variables
    Friend OptDebug As Integer 'Used for debugging solver optimizer
    Friend DOTPrint As Boolean 'If true then print '.' every few iterations
    Friend GroveFlexFlo As Boolean   'Flag used for a customer specific project.
    Friend UseControlValveOverrides As Boolean    'This allows the model to be sized but then controls will not be activated beyond the solution stage

    Friend TVSimpleType As TVSimpleTypeEnum
    Friend RSecTriggerRelTolerance As Double   'Convergence tolerance sor iterative energy solution in cavitation analysis

    Friend InfinitePipeMethod As Integer  'This indicates the method used to approximate infinite pipes

    'Optimization and solver variables
    Friend SolutionStage As SolutionStageEnum
    Friend CheckpointIsActive As Boolean
    Friend CheckpointAppendMode As Boolean
    Friend CheckpointDisable As Boolean
    Friend CheckpointStopTimeSeconds As Single
    Friend PipesSupportPartiallyFull As Boolean   'Indicates if any of the model pipes support partially full conditions

    'Options frame variables
    Friend GraphHotSpot As Boolean    'false allows PID code to define the zoom location, true = pick location
    Friend IgnoreDuplicateOjects As Boolean = False   'if(there are duplicate, then if false, then ask user
    Friend IncrementDuplicateOjects As Boolean = False    'Ignored if IgnoreDuplicateOjects=True, then how is duplicate handled - increment (true) or ignore(false)
    Friend IncrementObjTagBy As Integer = 1 'This is the increment bump used by SpecWin_Form and SheetData_Form routines 

    'Annotation frame variables
    Friend HideAllAnnotations As Boolean 'Used to display annotations title inplace of the actual contents

    Friend IsAFT_LansarelSearch As Boolean 'This determines whether a search takes place of the current application or online
    Friend EnableJalbeliaFeatures As Boolean 'Enables customer specific features (has to be enabled at startup)
    Friend UseOldJalbeliaProps As Boolean 'Enables old customer data for DP and SSL (used for legacy purposes)
    Friend EnableBrownGarnerelFeatures As Boolean  'Enables customer specific features (ANSI program for valve losses)
    Friend ShowBrownGarnerelMenu As Boolean  'menu is not displayed by default. If user enables it in the INI file, then they have that obvious choice in the file edit menu
    Friend UserATKFRoughnessFeet As Single = -1 'This user roughness will supercede the ATK Roughness stored in AFT_ATK.MDB.
    Friend EnableDalnoliaConstraints As Boolean 'Enables customer constraints per ASME B31.3 Std. (has to be enabled at startup)
    Friend UserMinFlowSplit As Single 'Lowest flow % allowed for dead tee flow split to go through 1st branch
    Friend UseStaticPressureAtDeadTee As Integer 'Dead Tee static (vs. stagnation) pressure_boundary_force calculation is needed
    Friend EnableALVIRIOFeatures As Boolean 'Enables customer specific features
    Friend DontLPFForcingFunction As Boolean    'If true, then low-pass filter the acoustic forcing function
    Friend UseOldVRDMethods As Boolean  '2017 edition: Allows access to VRD methods (can be slow) to be compared w/post 2016 edition VRD which always load 1-side plus Irange tables
    Friend AllowAFTAPI As Boolean           'flag that denotes whether to check for aft api license while in safemode
    Friend ShowSolutionsGraph As Boolean  'This shows solution graph for optimization

    'Summary
    Friend HideForceSummaryInOutput As Boolean 'This can be set in the AFT.INI file. If true, then a user wanting to force summary data gets an error message 
    Friend WriteOutputForceSetNum As Integer 'if(zero, then no set num imposed
    Friend WriteForceCalcDetails As Integer   'Turn on calc detail reporting

    'Transient setup variable used to control the display of non-linear valve PFA filter option in transient pipe settings
    Friend ShowPFAFilterOption As Boolean = False

    Friend ShowPumpSystemCurveExplanation As Boolean

    'Max number of points allowed on transient
    Friend GraphMaxTotalPoints As Integer

    'Landmark when previous state is changed
    Friend GraphicsChange As Boolean

    'Object used to back-up the previous state of the object.
    Friend ObjectBackup As BackupObjMgr

    'These constants are set for tag math and to define duplicate renumbering criteria
    Friend Const MIN_TAG As Integer = 1 'Used for Tag math checks and to define min Tag Number allowed
    Friend Const MAX_TAG As Integer = 99999 'Used for Tag math checks and to define max Tag Number allowed
    Friend Const RENUM_TAG As Integer = 100000 'Used for Tag math checks and to define renumbered value (must be > MAX_TAG)
    Friend RenumberFlag As Boolean = False 'When(true), the next open will be renumbered

    Friend CompanyName As String 'Sets the company name defining the Application

    'batch mode
    Friend BatchMode As Boolean
    Friend SilentBatchRun As Boolean = False    'if true, then run in silent batch mode 
    Friend ExportForcesAfterBatchRun As Boolean = False 'if true then export forces after batch run
    Friend ExportForceFileFormat As forceExportFileTypeEnum

    'model data edit mode
    Friend ModelDataEditMode As Boolean

    'Indicates Academic, Viewer, and Complexity levels
    Friend DemoType As Integer
    Friend AcademicVersion As Boolean
    Friend ViewerVersion As Boolean
    Friend ComplexityLevel As Integer = 0
    Friend LimitRuns As Integer

    'primarily used for testing in a development environment to avoid updating aft.exe
    Friend EXE_Mode As Boolean

    'Null value used to indicate that the material isnt set
    Friend Const EMPTY_VALUE As String = "None"                'Default value used to indicate a null MST key setting
    ''' <summary>
    ''' "(None)" differs from EMPTY_VALUE "None", so a check for one does not match the other.
    ''' </summary>
    Friend Const NoSelect As String = "(None)"
    Friend Const NA As String = "NA"                           'Not Applicable
    'used to indicate that all materials should take a property settings
    Friend Const ALL_MATERIALS As String = "All Materials" 'Used to indicate that all materials should take a property setting
    Friend Const ALL_SIZES As String = "All Sizes"                   'Used to indicate all Sizes option
    Friend Const ALL_TYPES As String = "All Types"                   'Used to indicate all Types option
    Friend Const MST_UNSPECIFIED As String = "(User Specified)" 'Used to display a non-MST loss value

    'Null value used to indicate that the material isnt set
    Friend Const BLANK As String = " "                           'Default value used to indicate a null MST key setting

    'Min value used to indicate normalization
    Friend MinSettingForNormalization As Double

    'Denotes "mix" fluid string
    Friend Const MixString As String = "(mixture)"

    'Base decimal symbol for specific culture
    Friend DecimalSymbol As String
    Friend ThousandSepSymbol As String

    'Globally defined and stores file path object
    Friend PathObj() As FilePathObj

    'Used for internal developer debugging
    Friend GeneralDebugValue As Single
    Friend ChempakStatus As Integer
    Friend DebugTokens As Boolean
    Friend DebugCheckTime As Boolean

    Friend GeneralDebugFlag As gendebugEnum

    'sets the time in minutes. Default is 0 min = 15min, 
    Friend USBNetworkIdleTimeMin As Integer

    'licensing and protection global definitions
    Friend ProtectionCheckType As protectmodeEnum   'if modelcopyright = Chempak then Chempak protection mode,  otherwise normal
    Friend ChempakProtectionCheckType As protectmodeEnum 'Chempak protection mode
    Friend ProtectionMode As protectmodeEnum 'protection mode (hardware, token, none)
    Friend ProtectionModeGSC As protectmodeEnum 'protection mode (hardware,  none)
    Friend ProtectionModeXTS As protectmodeEnum             'protection mode (hardware,  none)
    Friend ProtectionModeAPS As protectmodeEnum             'protection mode (hardware,  none)
    Friend ProtectionModeANS As protectmodeEnum             'protection mode (hardware,  none)
    Friend ProtectionModeSSL As protectmodeEnum             'protection mode (hardware,  none)
    Friend ProtectionModePFA As protectmodeEnum             'protection mode (hardware,  none)
    Friend ChempakProtectionMode As protectmodeEnum         'Chempak protection mode (hardware, token, none)

    'protectmode
    Friend AppKeyType As aftHASPKeyType
    Friend AppProtectionID As String

    Friend GSCTotkenState As copyproStateEnum   'determine if(GSC Option in Solve menu is to be enabled
    Friend SSLTotkenState As copyproStateEnum   'determine if(SSL Option in Solve menu is to be enabled
    Friend PFATotkenState As copyproStateEnum  'determine if(PFA Option in Solve menu is to be enabled
    Friend XTSTotkenState As copyproStateEnum  'determine if(XTS Option in Solve menu is to be enabled
    Friend APSTotkenState As copyproStateEnum 'determine if(APS Option in Solve menu is to be enabled
    Friend ANSTotkenState As copyproStateEnum   'determine if(ANS Option in Solve menu is to be enabled


    'Global license status variables (security only has license mgmt, app can only use)
    Friend GSCEnabled As Boolean    'Tests the global GSC flag and returns true if (in use)
    Friend SSLEnabled As Boolean 'Tests the global SSL flag and returns true if (in use)
    Friend XTSEnabled As Boolean    'Tests the global XTS flag and returns true if (in use)
    Friend APSEnabled As Boolean    'Tests the global APS flag and returns true if (in use)
    Friend ANSEnabled As Boolean    'Tests the global ANS flag and returns true if (in use)
    Friend PFAEnabled As Boolean    'Tests if application PFA is available

    Friend CheckTokenOnlyAtStart As Boolean 'True if user wants to check the token only at startup

    Friend SeminarInstall As Boolean    'True if version is in "seminar mode"

    'Path names that specify our application root directory and 'seminar' directory
    Friend AppRD As String 'denotes application root directory
    Friend SemRD As String 'denotes seminar directory (contains updates directory and LatestUpdatesOnly directory)

    Friend DefInternalDBFile As String

    Friend INI_FileName As String

    Friend UserData_FileName As String

    Friend UserAvailDBFileName As String

    Friend NetworkAvailDBFileName As String

    Friend CustomToolbarFileName As String

    Friend MenuLockedState As Integer
    Friend MenuStatePrintIndexes As Boolean = False
    Friend MenuStatePrintLegs As Boolean = False
    Friend MenuStatePrintLegTypes As Boolean = False
    Friend MenuStateEXEMode As Boolean = False
    Friend MenuStateSolverErrorTrapping As Boolean = True

    'Specifies the different tolerance types (used in tolerances.vb)
    Friend Const TOL_ABS As Integer = 0
    Friend Const TOL_REL As Integer = 1
    Friend Const TOL_ABS_OR_REL As Integer = 2
    Friend Const TOL_ABS_AND_REL As Integer = 3
    ''' <summary>
    ''' Matches JunctionTypeEnum.MaxJctType; junction types run from 1 to 29.
    ''' </summary>
    Friend Const NumberofJunctionTypes As Integer = 29

    ''' <summary>
    ''' 97 is the character code of lowercase a, so 97 + n is the letter n places later; for
    ''' example, 99 is c.
    ''' </summary>
    Friend Const ANSI_SMALL_A As Integer = 97

    Friend Const MOUSE_OVER As Integer = 1
    Friend Const ALL As Integer = 0
    Friend Const CURRENT As Integer = 1
    Friend Const SELECTED_OBJECTS As Integer = 2

    Friend Const NOT_LOCKED As Integer = 0
    Friend Const IS_LOCKED As Integer = 1

    Friend Const TB_OUTPUT_QUICKGRAPH As Integer = 481

    Friend Const TB_ATTACHWS As Integer = 511
    Friend Const TB_ATTACHMD As Integer = 512
    Friend Const TB_ATTACHOP As Integer = 513
    Friend Const TB_ATTACHVR As Integer = 515
    Friend Const TB_ATTACHGR As Integer = 514

    Friend Const TB_NUDGE As Integer = 600
    Friend Const TB_ZOOM100 As Integer = 700

    Friend MenuItemFlag As Integer 'Defines the menu component (external or internal graph) that is calling the code
    Friend ToolbarCustomized As Boolean 'Called when the toolbar buttons are changed

    Friend Const TB_MAINMENU As Integer = 980
    ''' <summary>
    ''' Takes its value (0) from ALL, so changing ALL changes this too.
    ''' </summary>
    Friend Const TB_COMMON As Integer = ALL
    Friend Const TB_OPTTOOLS As Integer = 6
    Friend Const TB_POPUPMENU As Integer = 982
    Friend Const TB_POPUPPRIMARY As Integer = 983
    Friend Const TB_POPUPALIGN As Integer = 984
    Friend Const TB_POPUPNUDGE As Integer = 985
    Friend Const TB_POPUPGRAPH As Integer = 986

    ''' <summary>
    ''' Rounded to 8 significant digits, about 4.6e-8 above Math.PI, so results using it differ from
    ''' the eighth digit on.
    ''' </summary>
    Friend Const PI As Double = 3.1415927
    ''' <summary>
    ''' ln(10) rounded to 7 digits; the value is about 2.30258509, so this is about 9.3e-8 low.
    ''' </summary>
    Friend Const LN10 As Double = 2.302585
    Friend Const ANY_ANNOTATE As Integer = 0
    Friend Const WS_ANNOTATE As Integer = 1
    Friend Const VR_ANNOTATE As Integer = 2
    Friend Const NUM_LANGUAGES As Integer = 7
    Friend LanguageObj As Language

    Friend Const PVProtectionKey As String = "PV_PROTECTION_KEY_PLACEHOLDER"

    'User defines transient output files
    Friend TransOutFile As TransientOutputFile

    'constants used to denote the appropriate directory 
    Friend Const APP_DIR As Integer = 1       'application directory
    Friend Const CUR_DIR As Integer = 2       'current proj dir (obtained from ProjectDir variable, set via openfile command)
    Friend Const WIN_DIR As Integer = 3       'window dir - OBSOLETE 
    Friend Const SYS_DIR As Integer = 4       'system dir
    Friend Const LOG_DIR As Integer = 5
    Friend Const CPLOG_DIR As Integer = 6     'LOG_DIR + \Nodelock
    Friend Const MODEL_DIR As Integer = 7
    Friend Const APP_DATA_DIR As Integer = 8
    Friend Const APP_DATA_LOCAL_DIR As Integer = 9
    Friend Const APP_DATA_COMMON_DIR As Integer = 10
    Friend Const PROG_DATA_DIR As Integer = 11
    Friend Const OTHER_DIR As Integer = 99    'other directory (caller needs to specify the path)

    'Constants used to denote output file types
    Friend Const NUM_PIPE_OUT As Integer = 198
    Friend Const NUM_JCT_OUT As Integer = 70
    Friend Const NUM_PIPE_INTERNAL As Integer = 33
    Friend Const NUM_PIPE_OPT_OUT As Integer = 19
    Friend Const NUM_PUMP_SUM_OUT As Integer = 55
    Friend Const NUM_VALVE_SUM_OUT As Integer = 31
    Friend Const NUM_HEX_SUM_OUT As Integer = 25
    Friend Const NUM_TANK_SUM_OUT As Integer = 16
    ''' <summary>
    ''' costreportOutputEnum has gaps (1 to 2, 10 to 17, 20 to 23), so 23 is its highest value, not
    ''' its number of members, which is 14.
    ''' </summary>
    Friend Const NUM_COST_REPORT_OUT As Integer = 23
    Friend Const NUM_PIPE_HT_OUT As Integer = 30
    Friend Const NUM_SLURRY_OUT As Integer = 90
    Friend Const NUM_JCT_SPEC As Integer = 3
    Friend Const NUM_PIPE_SPEC As Integer = 5

    'Tags used to denote the output type
    Friend Const OUTPUT_OK As Integer = 0  ' also used for solver and primary status messages
    Friend Const OUTPUT_SEE_GENERAL As Integer = 1
    Friend Const OUTPUT_SEE_LOSSES As Integer = 2
    Friend Const OUTPUT_NA As Integer = 3
    Friend Const OUTPUT_NO_SOLUTION As Integer = 4
    Friend Const OUTPUT_SEE_OPTIMIZATION As Integer = 5
    Friend Const OUTPUT_GENERAL_ERROR As Integer = 6

    Friend Const MODEL_NORMAL As Integer = 0   ' also used for solver and primary status messages
    Friend Const MODEL_USER_CLOSED As Integer = 1
    Friend Const MODEL_USER_OPENED As Integer = 2
    Friend Const MODEL_CLOSED_BY As Integer = 3

    Friend Const MODEL_CLOSED_BY_MANY As Integer = 4
    Friend Const MODEL_FAILED_CLOSED As Integer = 5
    Friend Const MODEL_FAILED_OPEN As Integer = 6

    Friend Const MODEL_CRACKED_OPEN As Integer = 7
    Friend Const MODEL_INDETERMINENT As Integer = 8
    Friend Const MODEL_INDETERMINENT_DOWN As Integer = 9

    Friend Const MODEL_INDETERMINENT_UP As Integer = 10
    Friend Const MODEL_FAILED_NEVER As Integer = 11
    Friend Const MODEL_PAT_DECOUPLED As Integer = 12

    Friend Const MODEL_GAS_ACCUMULATOR_GAS_VOLUME_OUT_OF_BOUNDS As Integer = 13

    Friend Const TYPE_SPECIALVALVE As Integer = 99

    Friend Const TYPE_CV As Integer = 4
    Friend Const TYPE_KV As Integer = 5

    Friend Const Comma As String = ","
    Friend Const PRV As Integer = 0
    Friend Const PSV As Integer = 1
    Friend Const FCV As Integer = 2
    Friend Const PDCV As Integer = 3

    Friend Const RELIEF_INTERNAL As Integer = 1       'Used by Relief Valve Info (internal relief only)
    Friend Const RELIEF_EXIT As Integer = 2           'Used by Relief Valve Info (exit relief only)
    Friend Const RELIEF_INLINE_EXIT As Integer = 3    'Used by Relief Valve Info (exit relief and line from which relief is taking place)

    Friend Const VALVE_EXIT As Integer = -1           'Used by reliefvalve code

    Friend KbaseLaunch As Boolean 'Denotes that a Kbase launch is taking place (declared in Kbase_Mod)
    Friend KbaseProjectName As String 'Database project name (declared in Kbase_Mod)
    Friend KbaseScenarioName As String 'Database scenario name (declared in Kbase_Mod)

    Friend Const GSW_TERMINATE As Integer = 0
    Friend Const GSW_CONTINUE As Integer = 1
    Friend Const GSW_RENAME As Integer = 2
    Friend Const GSW_RESTORE_NAME As Integer = 3
    Friend Const NETINST_TERMINATE As Integer = 0
    Friend Const NETINST_CONTINUE As Integer = 1
    Friend Const NETINST_CLIENT_SETUP As Integer = 2

    'Constants used in the ModelMgr layer
    Friend Const SHOW_NONE As Integer = 0
    Friend Const SHOW_NUMBER As Integer = 1
    Friend Const SHOW_NAME As Integer = 2
    Friend Const SHOW_BOTH As Integer = 3   'used by pipe size/schedule labels
    Friend Const SHOW_DATA As Integer = 4
    Friend Const SHOW_OBJ_ONLY As Integer = 5
    Friend Const SHOW_JCT_OUTLINE As Integer = 8
    Friend Const SHOW_JCT_FILLED As Integer = 9
    ''' <summary>
    ''' SHOW_PIPE_SIZE shares 4 with SHOW_DATA, and SHOW_PIPE_SCHED shares 8 with SHOW_JCT_OUTLINE.
    ''' The number alone does not say which meaning is meant.
    ''' </summary>
    Friend Const SHOW_PIPE_SIZE As Integer = 4          'Pipe size label
    Friend Const SHOW_PIPE_SCHED As Integer = 8         'Combined Pipe diameter and schedule label

    'used in workspace and all other menus denoting up or down a chain heirarchy of prev/next
    Friend Const ALL_OBJECTS As Integer = 0
    Friend Const PIPES_ONLY As Integer = 1
    Friend Const JCTS_ONLY As Integer = 2
    Friend Const ALL_OBJ_ENDS As Integer = 3

    Friend Const TY_Simple As Integer = 2    'Simple bmp type
    'win API constants
    Friend Const SM_CYCAPTION As Integer = 4
    ''' <summary>
    ''' These are GetSystemMetrics indices and must keep these exact Win32 numbers.
    ''' </summary>
    Friend Const SM_CXBORDER As Integer = 5
    Friend Const SM_CYBORDER As Integer = 6
    Friend Const SM_CYMENU As Integer = 15
    Friend Const SM_CXFRAME As Integer = 32
    Friend Const SM_CYFRAME As Integer = 33

    ''' <summary>
    ''' GetDriveType's return value for a fixed disk.
    ''' </summary>
    Friend Const DRIVE_FIXED As Integer = 3
    Friend Const SRCCOPY As Integer = &HCC0020        'source screen to print device (screen to printer)

    ''' <summary>
    ''' With MF_BYPOSITION, Win32 menu calls treat the item argument as a zero-based position
    ''' instead of a command ID.
    ''' </summary>
    Friend Const MF_BYPOSITION As Integer = 1024

    ''' <summary>
    ''' Unit indices run from 0 to 44, so NUM_UNITS is the highest index rather than a count of 45.
    ''' A VB array declared with (NUM_UNITS) has 45 slots, one per type. Each index also needs an
    ''' entry in SolverUnits, whose indexer throws KeyNotFoundException for a missing one.
    ''' </summary>
    Friend Const NUM_UNITS As Integer = 44                   'Number of units types
    ''' <summary>
    ''' 44 + 2 = 46.
    ''' </summary>
    Friend Const MAX_UNIT_ITEMS As Integer = NUM_UNITS + 2 'Number of units types (+2 for "None" and for "Select All")
    Friend Const NO_UNITS As Integer = -1            'Flag if(units not used  

    'Specifies the different units types
    Friend Const LENGTH_UNITS As Integer = 0
    Friend Const AREA_UNITS As Integer = 1
    Friend Const VOLUME_UNITS As Integer = 2
    Friend Const VELOCITY_UNITS As Integer = 3
    Friend Const VOLFLOWRATE_UNITS As Integer = 4
    Friend Const MASSFLOWRATE_UNITS As Integer = 5
    Friend Const PRESSURE_UNITS As Integer = 6
    Friend Const TEMPERATURE_UNITS As Integer = 7
    Friend Const DENSITY_UNITS As Integer = 8
    Friend Const POWER_UNITS As Integer = 9
    Friend Const DIAMETER_UNITS As Integer = 10
    Friend Const PRESSURE_DIFF_UNITS As Integer = 11
    Friend Const PRESSURE_ABS_UNITS As Integer = 12
    Friend Const PRESSURE_GRAD_UNITS As Integer = 13
    Friend Const HEATFLUX_UNITS As Integer = 14
    Friend Const CONDUCTIVITY_UNITS As Integer = 15
    Friend Const SPECIFICHEAT_UNITS As Integer = 16
    Friend Const CONVECTCOEFF_UNITS As Integer = 17
    Friend Const RESISTANCE_UNITS As Integer = 18
    Friend Const VISCOSITY_UNITS As Integer = 19
    Friend Const MONETARY_UNITS As Integer = 20
    Friend Const ENTHALPY_UNITS As Integer = 21
    Friend Const PERCENT_UNITS As Integer = 22
    Friend Const THERM_RESISTANCE_UNITS As Integer = 23
    Friend Const TIME_UNITS As Integer = 24
    Friend Const HEATRATE_UNITS As Integer = 25
    Friend Const TEMPERATURE_DIFF_UNITS As Integer = 26
    Friend Const WEIGHT_PER_LENGTH_UNITS As Integer = 27
    Friend Const MASS_UNITS As Integer = 28
    Friend Const ENERGY_UNITS As Integer = 29
    Friend Const HEAD_GRADIENT_UNITS As Integer = 30
    Friend Const CV_UNITS As Integer = 31
    Friend Const INERTIA_UNITS As Integer = 32  'ft*lbm*ft^2 in English units
    Friend Const TORQUE_UNITS As Integer = 33
    Friend Const SPECIFICVOLUME_UNITS As Integer = 34
    Friend Const TIME_LONG_UNITS As Integer = 35
    Friend Const FORCE_UNITS As Integer = 36
    Friend Const ANGLE_UNITS As Integer = 37 'angle (e.g. degrees)
    Friend Const SEC_UNITS As Integer = 38
    Friend Const TIME_INVERSE_UNITS As Integer = 39 '1/time (e.g. 1/s)
    Friend Const KV_UNITS As Integer = 40
    Friend Const ACCERATION_UNITS As Integer = 41 'acceleration (e.g. ft/s/s)
    Friend Const LINEAR_SPRING_UNITS As Integer = 42
    Friend Const POWER_PER_LENGTH_UNITS As Integer = 43  'power per length (e.g. Btu/hr-ft)
    Friend Const SOUND_POWER_LEVEL_UNITS As Integer = 44 'db

    'constant for solver units
    Friend SolverUnits As New Dictionary(Of Integer, String) From {
        {LENGTH_UNITS, "feet"},
        {AREA_UNITS, "feet2"},
        {VOLUME_UNITS, "feet3"},
        {VELOCITY_UNITS, "feet/sec"},
        {VOLFLOWRATE_UNITS, "ft3/sec"},
        {MASSFLOWRATE_UNITS, "lbm/sec"},
        {PRESSURE_UNITS, "psia"},
        {TEMPERATURE_UNITS, "deg. R"},
        {DENSITY_UNITS, "lbm/ft3"},
        {POWER_UNITS, "Btu/s"},
        {DIAMETER_UNITS, "inches"},
        {PRESSURE_DIFF_UNITS, "psid"},
        {PRESSURE_ABS_UNITS, "psia"},
        {PRESSURE_GRAD_UNITS, "psi/ft"},
        {HEATFLUX_UNITS, "Btu/s-ft2"},
        {CONDUCTIVITY_UNITS, "Btu/hr-ft-R"},
        {SPECIFICHEAT_UNITS, "Btu/lbm-R"},
        {CONVECTCOEFF_UNITS, "Btu/hr-ft2-R"},
        {RESISTANCE_UNITS, "sec2/ft5"},
        {VISCOSITY_UNITS, "lbm/s-ft"},
        {MONETARY_UNITS, "U.S. Dollars"},
        {ENTHALPY_UNITS, "Btu/lbm"},
        {PERCENT_UNITS, "Decimal"},
        {THERM_RESISTANCE_UNITS, "hr-R/Btu"},
        {TIME_UNITS, "seconds"},
        {HEATRATE_UNITS, "Btu/s"},
        {TEMPERATURE_DIFF_UNITS, "deg. R"},
        {WEIGHT_PER_LENGTH_UNITS, "lbm/ft"},
        {MASS_UNITS, "lbm"},
        {ENERGY_UNITS, "kW-hr"},
        {HEAD_GRADIENT_UNITS, "m/m"},
        {CV_UNITS, "gpm/psid^0.5"},
        {INERTIA_UNITS, "lbm-ft2"},
        {TORQUE_UNITS, "lbf-ft"},
        {SPECIFICVOLUME_UNITS, "ft3/lbm"},
        {TIME_LONG_UNITS, "hours"},
        {FORCE_UNITS, "lbf"},
        {ANGLE_UNITS, "degrees"},
        {SEC_UNITS, "decimal"},
        {TIME_INVERSE_UNITS, "1/seconds"},
        {KV_UNITS, "m3/hr/bar^0.5"},
        {ACCERATION_UNITS, "feet/sec2"},
        {LINEAR_SPRING_UNITS, "lbf/ft"},
        {POWER_PER_LENGTH_UNITS, "Btu/s-ft"},
        {SOUND_POWER_LEVEL_UNITS, "dB"}
    }
    'obsolete cost DB constants
    Friend Const OldAllCostDBString As String = "All Cost Databases"
    Friend Const NewAllCostDBString As String = "%ALL%"

    Friend Const DeletedItemFlag As String = "%DEL%"
    ''' <summary>
    ''' The length of DeletedItemFlag, since "%DEL%" has 5 characters. Change the two together.
    ''' </summary>
    Friend Const conLenDeletedItemFlag As Integer = 5
    Friend Const conNoServiceTime As Integer = -9999

    'These constants are used with the Material Size and Type Listing (MST MDB file)
    Friend Const MSTMaterialGeometryField As Integer = 1
    Friend Const MSTMaterialDataField As Integer = 2
    Friend Const MSTSizeDataField As Integer = 3
    Friend Const MSTTypeDataField As Integer = 4
    Friend Const MSTFrictionStartFlagField As Integer = 9

    'Global constants used by the API and DLL functions
    Friend Const DARKGREY As Integer = &H808080
    Friend Const LIGHTGREY As Integer = &HC0C0C0
    Friend Const None As Integer = 0
    Friend Const NO_SHIFT As Integer = 0

    'Global constants (used as parameters) 
    Friend Const GRID_ALIGNLEFT As Integer = 0
    Friend Const GRID_ALIGNRIGHT As Integer = 1
    Friend Const GRID_ALIGNCENTER As Integer = 2
    Friend Const G_OFF As Integer = 0
    Friend Const G_ON As Integer = 1
    Friend Const G_BLACK As Integer = 0
    Friend Const G_BLUE As Integer = 1
    Friend Const G_GREEN As Integer = 2
    Friend Const G_CYAN As Integer = 3
    Friend Const G_RED As Integer = 4
    Friend Const G_MAGENTA As Integer = 5
    Friend Const G_BROWN As Integer = 6
    Friend Const G_LIGHT_GRAY As Integer = 7
    Friend Const G_DARK_GRAY As Integer = 8
    Friend Const G_LIGHT_BLUE As Integer = 9
    Friend Const G_LIGHT_GREEN As Integer = 10
    Friend Const G_LIGHT_CYAN As Integer = 11
    Friend Const G_LIGHT_RED As Integer = 12
    Friend Const G_LIGHT_MAGENTA As Integer = 13
    Friend Const G_YELLOW As Integer = 14
    Friend Const G_WHITE As Integer = 15
    Friend Const G_AUTOBW As Integer = 16

    'Constants for the grid control
    Friend Const HORZRES As Integer = 8
    ''' <summary>
    ''' WM_USER (&amp;H400) is where private window messages start. EM_SETREADONLY (&amp;HCF) is the
    ''' edit-control message that sets read-only. HORZRES above is the GetDeviceCaps index for width
    ''' in pixels.
    ''' </summary>
    Friend Const WM_USER As Integer = &H400
    Friend Const EM_SETREADONLY As Integer = &HCF

    'Constants used to denote the fluid db types (should correspond to setchem arrays)
    Friend Const DB_FLUID_UNSPECIFIED As Integer = 0
    Friend Const DB_FLUID_FATHOM As Integer = 1
    ''' <summary>
    ''' DB_FLUID_FATHOM and DB_FLUID_ARROW share the value 1, so no test on the number can tell them
    ''' apart. In a Select Case with both on separate Case lines, only the first is ever reached.
    ''' </summary>
    Friend Const DB_FLUID_ARROW As Integer = 1
    Friend Const DB_FLUID_CHEMPAK As Integer = 2
    Friend Const DB_FLUID_CHEMPAK_MIXTURE As Integer = 3
    Friend Const DB_FLUID_STEAMCALC As Integer = 4
    Friend Const DB_FLUID_BAYER_LIQUOR As Integer = 5
    Friend Const DB_FLUID_REFPROP As Integer = 6
    Friend Const DB_FLUID_REFPROP_MIXTURE As Integer = 7

    'Constants used to denote fluid state model accuracy 
    Friend Const DB_FLUID_HIGH_ACC As Integer = 1
    Friend Const DB_FLUID_LOW_ACC As Integer = 2

    'Extra constants required for slurry component 
    Friend Const FLUID_IND_TEMPERATURE As Integer = 0                     'Independent variable is temperature
    Friend Const FLUID_IND_SOLIDS_CONC As Integer = 1                     'Independent variable is solids concentration
    Friend Const FLUID_IND_SOLIDS_CONC_BINGHAM As Integer = 2             'Independent variable is solids concentration, but it's due to a BH fluid
    Friend Const FLUID_IND_TEMP_POWER_LAW As Integer = 3                  'Independent variable is temperature, but it's due to a Power Law fluid
    Friend Const FLUID_IND_TEMP_BINGHAM As Integer = 4                    'Independent variable is temperature, but it's due to a Bingham fluid
    Friend Const FLUID_IND_TEMP_HERSCHELBULKLEY As Integer = 5            'Independent variable is temperature; used in 2 Layer Model

    ''' <summary>
    ''' Three equal bytes, so the same gray in either byte order.
    ''' </summary>
    Friend Const vbLightGrey As Integer = &HE0E0E0 'This really belongs with the graph layer

    Friend AutoSaveObj As AutoSave
    Friend GSCManager As GSCMgr
    Friend ExcelExportMgr As ExcelExportManager
    Friend OutputNotesMgr As OutputNoteMgr
    Friend NoteForm As New OutputNote_Form

    'graphing
    Friend GraphSetObj As Graph_Cls
    Friend CurrentGraphSets As New List(Of Graph_Cls)
    Friend CurrentGraphFormat As String = ""
    Friend GraphHighlightcolor As Color = Color.Green
    Friend GraphHighlightcolorEdit As Color = Color.LightGreen
    Friend GraphHighlightcolorEditNew As Color = Color.Orange
    Friend FlashColor As Color = Color.AntiqueWhite
    Friend Const FlashInterval As Double = 0.25

    'global edit pipe grid
    Friend gePipeInitialFlowComboText As String
    Friend gePipeShowOnWorkspaceComboText As String
    Friend gePipeNotesComboText As String
    Friend gePipeDesignLimitsComboText As String
    Friend gePipeLossesComboText As String
    Friend gePipeConstraintsComboText As String
    Friend gePipeHTFluidInternalComboText As String
    Friend gePipeHTPipeWallComboText As String
    Friend gePipeHTExternalComboText As String
    Friend gePipeHTInsulation1ComboText As String
    Friend gePipeHTInsulation2ComboText As String
    Friend gePipeHTInsulation3ComboText As String
    Friend gePipeCostDBComboText As String
    Friend Const gePipeSectionLabelColumn As Integer = 0
    Friend Const gePipeCheckBoxColumn As Integer = 1
    Friend Const gePipeComboBoxColumn As Integer = 2
    Friend Const gePipeDataLabelColumn As Integer = 3
    Friend Const gePipeDataColumn As Integer = 4

    'global edit junction grid
    Friend geJctShowOnWorkspaceComboText As String
    Friend geJctNotesComboText As String
    Friend geJctDesignLimitsComboText As String
    Friend geJctConstraintsComboText As String
    Friend geJctInitialPressureComboText As String
    Friend geJctInitialTemperatureComboText As String
    Friend geJctCostDBComboText As String
    Friend geJctEnergyCostDBComboText As String
    Friend Const geJctSectionLabelColumn As Integer = 0
    Friend Const geJctCheckBoxColumn As Integer = 1
    Friend Const geJctComboBoxColumn As Integer = 2
    Friend Const geJctDataLabelColumn As Integer = 3
    Friend Const geJctDataColumn As Integer = 4

    'transient output
    Friend Const NUM_PIPE_TRANS_OUT As Integer = 57
    Friend Const NUM_JCT_TRANS_GRAPH As Integer = 102
    Friend Const NUM_FORCE_SUM_OUT As Integer = 16

    'force node types
    Friend Const ForceDifferenceString As String = "Difference"
    Friend Const ForcePointString As String = "Point"
    Friend Const ForceDifferenceMultPipeString As String = "Difference (3+ Pipes)"
    Friend Const ForceDifferenceExitString As String = "Difference Exit"
    Friend Const ForceDifferenceExitMultPipeString As String = "Difference Exit (3+ Pipes)"

    'force export programs
    Friend Const CAESARIIName As String = "CAESAR II®"
    Friend Const TRIFLEXName As String = "TRIFLEX®"
    Friend Const ROHR2Name As String = "ROHR2®"
    Friend Const AutoPIPEName As String = "AutoPIPE®"

    'batch run
    Friend BatchFiles() As String
    Friend NumberOfBatchFiles As Integer
    Friend BatchFileError As Boolean
    Friend BatchRunTypeSelected As BatchRunTypeEnum
    Friend BatchExportOnly As Boolean = False

    'automatic variation of valves
    Friend NumAutoVaryValves As Integer
    ''' <summary>
    ''' Each array declared (6) here has seven slots, 0 to 6. NumAutoVaryValves is kept separately
    ''' from the array sizes.
    ''' </summary>
    Friend AutoVaryValveJctTag(6) As Integer
    Friend AutoVaryValvePhase(6) As Integer
    Friend AutoVaryValveFullOpenCv As Single
    Friend AutoVaryValveOpeningTime_ms As Single
    Friend AutoVaryValveClosingTime_ms As Single
    Friend AutoVaryValveDutyCycle_pct As Single
    Friend AutoVaryValveSearchMinTime_ms As Single
    Friend AutoVaryValveSearchMaxTime_ms As Single
    Friend AutoVaryValveSearchIncrTime_ms As Single
    Friend AutoVaryValveSteadyVolFlow As Single
    Friend AutoVaryValveSteadyVolFlowUnits As String
    Friend AutoVaryValveSteadyMassFlow_lbm_p_sec As Single
    Friend AutoVaryValveCdA As Single
    Friend AutoVaryValveCdAUnits As String
    Friend AutoVaryValveCdA_ft2 As Single
    Friend AutoVaryValvePerformanceStartTime_sec As Single
    Friend AutoVaryIncludeMomemtum As Boolean
    Friend AutoVaryIncludeFriction As Boolean
    Friend AutoVaryCavitationOccurs As Boolean
    Friend AutoVaryComplete As Boolean
    Friend AutoVaryValveBackupTransientData(6) As RawDataSet
    Friend AutoVaryValveJctIndex(6) As Integer
    Friend AutoVaryValveBackup(6) As JunctionCommon
    Friend AutoVaryCurrentCycleTime_ms As Single
    Friend AutoVaryFileNum(6) As Integer
    Friend AutoVaryFileNameFullPath(6) As String
    Friend AutoVaryBatchError As Boolean

    Friend SuppressToolbarResizeCode As Boolean
    Friend SuppressMenuAndToolbarChanges As Boolean

    'image lists
    Friend TabIcons As New System.Windows.Forms.ImageList
    Friend MaterialIcons As New System.Windows.Forms.ImageList

    Friend Sub SetTabIconImages()
        ' The count check makes this run once, so repeat calls add no duplicates. Images go in
        ' tabIconsEnum order 0 to 12, and each position is the index for its enum value; the
        ' design-alert image must stay at 3.
        If TabIcons.Images.Count = 0 Then
            TabIcons.Images.Add(My.Resources.TabIcon_Fitting)
            TabIcons.Images.Add(My.Resources.TabIcon_Transient)
            TabIcons.Images.Add(My.Resources.TabIcon_Heat)
            TabIcons.Images.Add(My.Resources.DesignAlertBlack_16)
            TabIcons.Images.Add(My.Resources.TabIcon_Optional)
            TabIcons.Images.Add(My.Resources.TabIcon_Cost)
            TabIcons.Images.Add(My.Resources.TabIcon_CostConstraints)
            TabIcons.Images.Add(My.Resources.TabIcon_Notes)
            TabIcons.Images.Add(My.Resources.TabIcon_Optimize)
            TabIcons.Images.Add(My.Resources.TabIcon_OptimizeConstraints)
            TabIcons.Images.Add(My.Resources.TabIcon_Constraints)
            TabIcons.Images.Add(My.Resources.TabIcon_VariableSpeed)
            TabIcons.Images.Add(My.Resources.TabIcon_FillingDraining)
        End If
    End Sub

    Friend Sub SetMaterialIconImages()
        ' Images go in materialimageEnum order 0 to 9. The position is the lookup index, so the
        ' order must not change.
        If MaterialIcons.Images.Count = 0 Then
            MaterialIcons.Images.Add(My.Resources.MTL_MasterMaterial)
            MaterialIcons.Images.Add(My.Resources.MTL_AFTMaterial)
            MaterialIcons.Images.Add(My.Resources.MTL_ExternalMaterial)
            MaterialIcons.Images.Add(My.Resources.MTL_LocalMaterial)
            MaterialIcons.Images.Add(My.Resources.MTL_AFTSize)
            MaterialIcons.Images.Add(My.Resources.MTL_ExternalSize)
            MaterialIcons.Images.Add(My.Resources.MTL_LocalSize)
            MaterialIcons.Images.Add(My.Resources.MTL_AFTType)
            MaterialIcons.Images.Add(My.Resources.MTL_ExternalType)
            MaterialIcons.Images.Add(My.Resources.MTL_LocalType)
        End If
    End Sub

    ''' <summary>
    ''' Display text for a parameter location.
    ''' </summary>
    Friend Function GetParameterLocationText(ByVal LocationIndex As ParamLocationEnum) As String
        ' locationText starts as Nothing, so a value added to ParamLocationEnum without a Case
        ' here returns Nothing rather than text.
        Dim locationText As String
        Select Case LocationIndex
            Case ParamLocationEnum.NA
                locationText = "N/A"
            Case ParamLocationEnum.Inlet
                locationText = "Inlet"
            Case ParamLocationEnum.Outlet
                locationText = "Outlet"
            Case ParamLocationEnum.Overall
                locationText = "Overall"
        End Select
        GetParameterLocationText = locationText
    End Function

    ''' <summary>
    ''' True only for Pipeline or Network sizing.
    ''' </summary>
    Friend Function IsAutomatedSizingUsedAny() As Boolean
        ' Can be called before the main form exists; it returns False then.
        If FORMMDI Is Nothing Then
            Return False
        Else
            If FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodePipeline Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Friend ReadOnly Property CHAR_ALPHA() As String
        Get
            ' Code point 945 is the Greek small letter alpha.
            Return CStr(Convert.ToChar(945))
        End Get
    End Property

    Friend ReadOnly Property CHAR_BETA() As String
        Get
            ' Code point 946 is the Greek small letter beta.
            Return CStr(Convert.ToChar(946))
        End Get
    End Property

    Friend ReadOnly Property CHAR_DEGREES() As String
        Get
            ' Code point 176 is the degree sign.
            Return CStr(Convert.ToChar(176))
        End Get
    End Property

    'determines whether an analysis setup section applies to the current application
    Friend Function IsAnalysisSetupSectionValidForApp(ByVal AnalysisSetupSectionIn As AnalysisSetup.Section) As Boolean
        ' isValid starts False, so ALL_SECTIONS_IN_GROUP and any section without a Case come back
        ' False. Several branches read FORMMDI with no null check, so this must only run once the
        ' main form exists.
        Dim isValid As Boolean
        Dim appNumber As Integer
        Dim appName As String = ""
        appNumber = Common_Mod.GetAppNumber(appName)
        Select Case AnalysisSetupSectionIn
            Case AnalysisSetup.Section.Modules
                isValid = True
            Case AnalysisSetup.Section.Fluid
                ' The general fluid section is offered only when slurry modules are unavailable;
                ' every other slurry access level hides it.
                If FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesUnavailable Then
                    isValid = True
                Else
                    isValid = False
                End If
            Case AnalysisSetup.Section.ViscosityModel, AnalysisSetup.Section.LaminarNonNewtonianCorrections
                ' Settling slurry access hides these two sections even in the listed editions; the
                ' other slurry levels do not.
                isValid = (appNumber = appNumbers.appNumberFathom Or appNumber = appNumbers.appNumberImpulse) AndAlso Not (FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesSettling)
            Case AnalysisSetup.Section.HeatTransfer
                isValid = (appNumber = appNumbers.appNumberFathom)
            Case AnalysisSetup.Section.MultipleFluids
                isValid = appNumber = appNumbers.appNumberImpulse AndAlso Not (FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesSettling)
            Case AnalysisSetup.Section.SSL_SlurryModel, AnalysisSetup.Section.SSL_CarrierFluid, AnalysisSetup.Section.SSL_SolidsDefinition, AnalysisSetup.Section.SSL_SlurryDefinition
                ' While that feature flag is on, the slurry-definition section is always offered,
                ' whatever the slurry access. The other three slurry sections need slurry access
                ' other than Disable or Unavailable.
                If AnalysisSetupSectionIn = AnalysisSetup.Section.SSL_SlurryDefinition And EnableJalbeliaFeatures Then
                    isValid = True
                ElseIf FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesDisable Or FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesUnavailable Then
                    isValid = False
                Else
                    isValid = True
                End If
            Case AnalysisSetup.Section.PipesJunctions
                isValid = True
            Case AnalysisSetup.Section.PipeSectioning, AnalysisSetup.Section.OutputStations, AnalysisSetup.Section.OutputJunctions
                isValid = appNumber = appNumbers.appNumberImpulse Or appNumber = appNumbers.appNumberXStream
            Case AnalysisSetup.Section.SimulationDuration
                ' The first two edition codes qualify on their own; the last two also need
                ' XTSEnabled.
                If appNumber = appNumbers.appNumberImpulse Then
                    isValid = True
                ElseIf appNumber = appNumbers.appNumberXStream Then
                    isValid = True
                ElseIf appNumber = appNumbers.appNumberFathom And XTSEnabled Then
                    isValid = True
                ElseIf appNumber = appNumbers.appNumberArrow And XTSEnabled Then
                    isValid = True
                Else
                    isValid = False
                End If
            Case AnalysisSetup.Section.Cavitation
                If appNumber = appNumbers.appNumberImpulse Then
                    isValid = True
                Else
                    isValid = False
                End If
            Case AnalysisSetup.Section.TransientFriction
                isValid = (appNumber = appNumbers.appNumberImpulse)
            Case AnalysisSetup.Section.TransientCheckpoint
                isValid = appNumber = appNumbers.appNumberImpulse OrElse appNumber = appNumbers.appNumberXStream
            Case AnalysisSetup.Section.PFA_PulseSetup
                ' Needs one of the two listed editions and PFA access set to Use; pfaAccessIgnore
                ' hides it as well.
                isValid = (appNumber = appNumbers.appNumberImpulse Or appNumber = appNumbers.appNumberXStream) And FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUse
            Case AnalysisSetup.Section.GSC_Variables, AnalysisSetup.Section.GSC_Goals, AnalysisSetup.Section.GSC_NumericalControls
                ' One of the two listed editions is required, and GSCEnabled must also be set.
                isValid = (appNumber = appNumbers.appNumberFathom Or appNumber = appNumbers.appNumberArrow) And GSCEnabled
            Case AnalysisSetup.Section.Forces
                isValid = appNumber = appNumbers.appNumberImpulse Or appNumber = appNumbers.appNumberXStream
            Case AnalysisSetup.Section.SolutionMethod, AnalysisSetup.Section.PressureTemperatureLimits
                isValid = appNumber = appNumbers.appNumberArrow Or appNumber = appNumbers.appNumberXStream
            Case AnalysisSetup.Section.Tolerance, AnalysisSetup.Section.Iterations
                isValid = True
            Case AnalysisSetup.Section.TransientSolverInitiation
                isValid = (appNumber = appNumbers.appNumberXStream)
            Case AnalysisSetup.Section.EnvironmentalProperties
                isValid = True
            Case AnalysisSetup.Section.CostSettings
                isValid = appNumber = appNumbers.appNumberFathom Or appNumber = appNumbers.appNumberArrow
            Case AnalysisSetup.Section.SizingSummary
                ' Depends only on the sizing mode, not on the edition; Pipeline sizing does not
                ' show the summary.
                isValid = (FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork)
            Case AnalysisSetup.Section.NFPA
                isValid = (appNumber = appNumbers.appNumberFathom)
            Case AnalysisSetup.Section.ArtificialTransientDetection
                isValid = (appNumber = appNumbers.appNumberImpulse)
            Case AnalysisSetup.Section.Threading
                isValid = appNumber = appNumbers.appNumberImpulse Or appNumber = appNumbers.appNumberXStream
            Case AnalysisSetup.Section.HeatTransferSectioning
                isValid = appNumber = appNumbers.appNumberFathom Or appNumber = appNumbers.appNumberArrow
            Case AnalysisSetup.Section.AdvancedParameters
                isValid = True
            Case AnalysisSetup.Section.TransientSolverAdvancedParameters
                isValid = (appNumber = appNumbers.appNumberXStream)
            Case AnalysisSetup.Section.ParametricStudy
                isValid = True
            Case AnalysisSetup.Section.ThermalLink
                isValid = appNumber = appNumbers.appNumberFathom Or appNumber = appNumbers.appNumberArrow
            Case AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP
                isValid = False
        End Select
        Return isValid
    End Function

    ''' <summary>
    ''' Reports whether a setup group must be defined before a run may start.
    ''' </summary>
    Friend Function DoesAnalysisSetupGroupRequireDefinedToRun(ByVal AnalysisSetupGroup As AnalysisSetup.Group) As Boolean
        ' Groups without a Case return False, since isRequired starts False. The GSC, Cost and ANS
        ' answers read current FORMMDI settings, so FORMMDI must be set.
        Dim isRequired As Boolean
        Select Case AnalysisSetupGroup
            Case AnalysisSetup.Group.Modules
                isRequired = False
            Case AnalysisSetup.Group.FluidProperties
                isRequired = True
            Case AnalysisSetup.Group.Sectioning
                isRequired = True
            Case AnalysisSetup.Group.TransientControl
                isRequired = True
            Case AnalysisSetup.Group.PFA
                isRequired = False
            Case AnalysisSetup.Group.GSC
                If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                    isRequired = True
                Else
                    isRequired = False
                End If
            Case AnalysisSetup.Group.Forces
                isRequired = False
            Case AnalysisSetup.Group.SolutionControl
                isRequired = True
            Case AnalysisSetup.Group.EnvironmentalProperties
                isRequired = True
            Case AnalysisSetup.Group.Cost
                ' Only costcalcDoNotCalc exempts the group; both pump-energy and full-cost modes
                ' require it.
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcDoNotCalc Then
                    isRequired = False
                Else
                    isRequired = True
                End If
            Case AnalysisSetup.Group.ANS
                If FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then
                    isRequired = True
                Else
                    isRequired = False
                End If
            Case AnalysisSetup.Group.Misc
                isRequired = True
        End Select
        Return isRequired
    End Function

    ''' <summary>
    ''' Every section uses a data class except the two listed here.
    ''' </summary>
    Friend Function DoesAnalysisSetupSectionUseDataClass(ByVal AnalysisSetupSection As AnalysisSetup.Section) As Boolean
        Select Case AnalysisSetupSection
            Case AnalysisSetup.Section.PipesJunctions, AnalysisSetup.Section.SizingSummary
                Return False
        End Select
        Return True
    End Function

    'sizing preferences (stored in the INI file)
    Friend Structure sizingPreferences
        ''' <summary>
        ''' This is a Structure holding a Dictionary reference. Plain assignment of one value to
        ''' another shares one dictionary, so a color change through either shows in both.
        ''' CopyMeFrom copies the entries instead.
        ''' </summary>
        Friend SizingColors As Dictionary(Of sizingColorsEnum, Color)
        Friend ShowCandSetContDiscCol As Boolean
        Friend SNPOrientation As SNPOrientationEnum

        ''' <summary>
        ''' 0 and 1 are the numbers saved in the INI and tested in ReadSizingPrefs, so they must not
        ''' be renumbered.
        ''' </summary>
        Friend Enum SNPOrientationEnum
            SNPOrientBottom = 0
            SNPOrientTop = 1
        End Enum

        ''' <summary>
        ''' Same effect as LoadDefaults.
        ''' </summary>
        Friend Sub Initialize()
            LoadDefaults()
        End Sub

        ''' <summary>
        ''' Builds a new dictionary, so a dictionary shared with another value is left untouched.
        ''' Every sizingColorsEnum value from 0 to 5 gets an entry, which CopyMeFrom and
        ''' PrintSizingPrefs rely on.
        ''' </summary>
        Friend Sub LoadDefaults()
            SizingColors = New Dictionary(Of sizingColorsEnum, Color)
            SizingColors.Add(sizingColorsEnum.sizingColorSized, Color.PaleGoldenrod)
            ' ControlPaint.Light gives a lighter shade of BurlyWood, so cost-only is told apart
            ' from not-sized, which uses plain BurlyWood.
            SizingColors.Add(sizingColorsEnum.sizingColorCostOnly, ControlPaint.Light(Color.BurlyWood))
            SizingColors.Add(sizingColorsEnum.sizingColorNotSized, Color.BurlyWood)
            SizingColors.Add(sizingColorsEnum.sizingColorCSG, Color.LightSteelBlue)
            SizingColors.Add(sizingColorsEnum.sizingColorNotInGroup, Color.LightBlue)
            SizingColors.Add(sizingColorsEnum.sizingColorOutputColorCustom, Color.PaleGoldenrod)
            ShowCandSetContDiscCol = False
            SNPOrientation = SNPOrientationEnum.SNPOrientBottom
        End Sub

        ''' <summary>
        ''' Acts in every sizing mode except aps_ans_sizingmodeUnavailable. IsAutomatedSizingUsedAny
        ''' covers Pipeline and Network, and None is tested directly.
        ''' </summary>
        Friend Sub SetSNPOrientation()
            If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
                If FORMSizingPanel IsNot Nothing Then
                    FORMSizingPanel.SetSNPOrientation()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies entries one by one into this value's own dictionary. sizingPrefsIn must hold
        ''' every key from 0 to sizingColorMax, or reading it throws KeyNotFoundException, and this
        ''' value's SizingColors must not be Nothing.
        ''' </summary>
        Friend Sub CopyMeFrom(ByVal sizingPrefsIn As sizingPreferences)
            ' sizingColorMax (5) equals the last color. A new color needs Max raised and matching
            ' lines in LoadDefaults, PrintSizingPrefs and ReadSizingPrefs.
            For colorIndex As sizingColorsEnum = sizingColorsEnum.sizingColorSized To sizingColorsEnum.sizingColorMax
                SizingColors(colorIndex) = sizingPrefsIn.SizingColors(colorIndex)
            Next
            ShowCandSetContDiscCol = sizingPrefsIn.ShowCandSetContDiscCol
            SNPOrientation = sizingPrefsIn.SNPOrientation
        End Sub

        ''' <summary>
        ''' Key names must match those in ReadSizingPrefs; the custom output color is saved as
        ''' "ColorOutput". ColorTranslator.ToOle keeps no alpha, so a translucent color reads back
        ''' opaque.
        ''' </summary>
        Friend Sub PrintSizingPrefs(ByRef StreamWriter As StreamWriter)
            StreamWriter.WriteLine("ColorSized= " & ColorTranslator.ToOle(SizingColors(sizingColorsEnum.sizingColorSized)))
            StreamWriter.WriteLine("ColorCostOnly= " & ColorTranslator.ToOle(SizingColors(sizingColorsEnum.sizingColorCostOnly)))
            StreamWriter.WriteLine("ColorNotSized= " & ColorTranslator.ToOle(SizingColors(sizingColorsEnum.sizingColorNotSized)))
            StreamWriter.WriteLine("ColorCSG= " & ColorTranslator.ToOle(SizingColors(sizingColorsEnum.sizingColorCSG)))
            StreamWriter.WriteLine("ColorNotInGroup= " & ColorTranslator.ToOle(SizingColors(sizingColorsEnum.sizingColorNotInGroup)))
            StreamWriter.WriteLine("ColorOutput= " & ColorTranslator.ToOle(SizingColors(sizingColorsEnum.sizingColorOutputColorCustom)))
            StreamWriter.WriteLine("ShowCandSetContDiscCol= " & CommonNumbers.CBooleanWrite(ShowCandSetContDiscCol))
            StreamWriter.WriteLine("SNPOrientation=" & CommonNumbers.CEnumWrite(SNPOrientation))
        End Sub

        ''' <summary>
        ''' Every key is optional. A missing key leaves the current value, so SizingColors must
        ''' already exist, normally from LoadDefaults. Colors are stored as OLE color integers, the
        ''' form PrintSizingPrefs writes.
        ''' </summary>
        Friend Sub ReadSizingPrefs(ByRef ErrLocation As String)
            Dim found As Integer = 0
            ErrLocation = ""
            Dim value As String

            ' found is above zero only when the key was present, and value is used only then.
            ModelFileRead_Mod.GetInputLine("ColorSized", found, value, ErrLocation)
            If found > 0 Then
                SizingColors(sizingColorsEnum.sizingColorSized) = ColorTranslator.FromOle(CommonNumbers.CInteger(value, False))
            End If

            ModelFileRead_Mod.GetInputLine("ColorCostOnly", found, value, ErrLocation)
            If found > 0 Then
                SizingColors(sizingColorsEnum.sizingColorCostOnly) = ColorTranslator.FromOle(CommonNumbers.CInteger(value, False))
            End If

            ModelFileRead_Mod.GetInputLine("ColorNotSized", found, value, ErrLocation)
            If found > 0 Then
                SizingColors(sizingColorsEnum.sizingColorNotSized) = ColorTranslator.FromOle(CommonNumbers.CInteger(value, False))
            End If

            ModelFileRead_Mod.GetInputLine("ColorCSG", found, value, ErrLocation)
            If found > 0 Then
                SizingColors(sizingColorsEnum.sizingColorCSG) = ColorTranslator.FromOle(CommonNumbers.CInteger(value, False))
            End If

            ModelFileRead_Mod.GetInputLine("ColorNotInGroup", found, value, ErrLocation)
            If found > 0 Then
                SizingColors(sizingColorsEnum.sizingColorNotInGroup) = ColorTranslator.FromOle(CommonNumbers.CInteger(value, False))
            End If

            ModelFileRead_Mod.GetInputLine("ColorOutput", found, value, ErrLocation)
            If found > 0 Then
                SizingColors(sizingColorsEnum.sizingColorOutputColorCustom) = ColorTranslator.FromOle(CommonNumbers.CInteger(value, False))
            End If

            ModelFileRead_Mod.GetInputLine("ShowCandSetContDiscCol", found, value, ErrLocation)
            If found > 0 Then ShowCandSetContDiscCol = CommonNumbers.CBoolean(value)

            ModelFileRead_Mod.GetInputLine("SNPOrientation", found, value, ErrLocation)
            If found > 0 Then
                ' Only 0 and 1 are accepted, matching SNPOrientationEnum. Any other number leaves
                ' SNPOrientation as it was.
                Select Case CommonNumbers.CInteger(value, False)
                    Case 0
                        SNPOrientation = SNPOrientationEnum.SNPOrientBottom
                    Case 1
                        SNPOrientation = SNPOrientationEnum.SNPOrientTop
                End Select
            End If

            If Not (ErrLocation.Length > 0) Then ErrLocation = ""
        End Sub

        ''' <summary>
        ''' Reads the [Sizing Preferences] section of the INI. When the heading is absent, defaults
        ''' are loaded and Write_INI adds the section, so the next read finds it.
        ''' </summary>
        Friend Sub Read_INI()
            Dim errLocation As String
            Dim headingFound As Integer
            Dim errorText As String
            Dim fileNumber As Integer
            Dim fileOpened As Boolean = False

            Try
                errLocation = "Opening " & INI_FileName
                fileNumber = FreeFile()
                ' Shared access lets other readers hold the INI open at the same time.
                FileOpen(fileNumber, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                fileOpened = True
                ' ReadSizingPrefs takes no file number, so it must run while this file is still
                ' open, before FileClose.
                ModelFileRead_Mod.LoadHeadingData(fileNumber, "[Sizing Preferences]", headingFound, False, False)
            Catch ex As Exception
            End Try

            Try
                If headingFound > 0 Then
                    ReadSizingPrefs(errLocation)
                    ' Closed only after ReadSizingPrefs has finished with the open file.
                    FileClose(fileNumber)
                Else
                    If fileOpened AndAlso Not EOF(fileNumber) Then
                        errorText = "Error reading " & INI_FileName & " Sizing Preferences. "
                        errorText = errorText & AppName & " default preferences were used."
                        If Not String.IsNullOrEmpty(errLocation) Then errorText = errorText & vbCrLf & errLocation
                        FileClose(fileNumber)
                        Common_Mod.ShowMessage(errorText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    End If
                    ' Defaults are loaded before Write_INI, so the new section holds default
                    ' values rather than whatever was in memory.
                    LoadDefaults()
                    ' The file is closed before Write_INI opens the INI again to read and replace
                    ' it.
                    FileClose(fileNumber)
                    Write_INI()
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Rewrites the INI through a temporary file. Lines before the "[Sizing Preferences]"
        ''' heading are copied, the section body is replaced by PrintSizingPrefs output, and
        ''' everything from the next heading on is copied. Example: "[A]", "x=1", "[Sizing
        ''' Preferences]", "ColorSized= 1", "[B]", "y=2" becomes "[A]", "x=1", "[Sizing
        ''' Preferences]", the eight preference lines, a blank line, "[B]", "y=2".
        ''' </summary>
        Friend Sub Write_INI()
            Dim lineText As String
            Dim tempFileName As String
            Dim errorText As String
            Dim writer As StreamWriter
            Dim reader As StreamReader

            Try
                tempFileName = FileIO_Mod.GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
                ' Reader and writer both use Encoding.Default, the system ANSI code page, so
                ' characters beyond ASCII in other sections are written back as they were read.
                writer = New StreamWriter(tempFileName, False, System.Text.Encoding.Default)
                reader = New StreamReader(INI_FileName, System.Text.Encoding.Default)

                'copy everything up to the sizing preferences heading
                lineText = ""
                ' A line is written before it is tested, so the heading itself is copied. The
                ' match must be exact after trimming.
                Do Until lineText = "[Sizing Preferences]" Or reader.EndOfStream
                    lineText = reader.ReadLine()
                    ' Copied lines lose their leading and trailing spaces.
                    lineText = lineText.Trim()
                    writer.WriteLine(lineText)
                Loop

                ' When the heading is not found, a blank line and the heading are appended, and the preferences
                ' follow them.
                If reader.EndOfStream AndAlso lineText <> "[Sizing Preferences]" Then
                    writer.WriteLine()
                    writer.WriteLine("[Sizing Preferences]")
                End If

                PrintSizingPrefs(writer)
                writer.WriteLine()

                'skip the old sizing preferences
                lineText = ""
                ' The IsNullOrEmpty test guards Substring(0, 1), which throws on an empty line.
                ' Lines read in this loop are discarded, which is how the old preference lines are
                ' dropped.
                Do Until (Not String.IsNullOrEmpty(lineText) AndAlso lineText.Substring(0, 1) = "[") Or reader.EndOfStream
                    lineText = reader.ReadLine()
                Loop

                'copy the rest of the file
                If (Not String.IsNullOrEmpty(lineText)) AndAlso lineText.Substring(0, 1) = "[" Then
                    ' lineText still holds the heading that stopped the skip loop, so it is
                    ' written before the rest of the file.
                    writer.WriteLine(lineText)
                    lineText = ""
                    Do Until reader.EndOfStream
                        lineText = reader.ReadLine()
                        lineText = lineText.Trim()
                        writer.WriteLine(lineText)
                    Loop
                End If

                ' Both streams are closed before FileCopy and Kill, so neither file is held open
                ' while it is copied or deleted.
                writer.Close()
                reader.Close()

                ' The INI is overwritten only after the whole new text is in the temp file, so a
                ' failure before this point leaves the INI as it was.
                FileCopy(tempFileName, INI_FileName)
                Kill(tempFileName)
                FileIO_Mod.BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
            Catch ex As Exception
                Dim newWriter As StreamWriter
                If reader Is Nothing AndAlso Not FileExists(INI_FileName) Then
                    newWriter = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                    newWriter.Close()
                End If
                ' Inside this Catch block, Err.Number and Err.Description describe the exception
                ' just caught.
                errorText = "Error updating initialization file sizing preferences. User updates not made. Error #" & CommonStrings.ToSTR(Err.Number) & ": " & Err.Description
                Common_Mod.ShowMessage(errorText, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                ' The streams can still be open if the failure came before the Close calls above.
                If writer IsNot Nothing Then writer.Close()
                If reader IsNot Nothing Then reader.Close()
                ' Removes a partly written temp file so it is not left behind.
                If CommonFiles.FileExists(tempFileName) Then Kill(tempFileName)
            End Try
        End Sub
    End Structure

    'model file lock preferences
    Friend Structure LockPreferences
        ''' <summary>
        ''' Holds the encrypted form, never the typed text. AddPassword and ChangePassword encrypt
        ''' before storing, and ValidatePassword encrypts the candidate and compares the two
        ''' encrypted strings.
        ''' </summary>
        Private Password As String
        ''' <summary>
        ''' AllowReadOnly and IsReadOnly are Shared, but Password belongs to each value. Every
        ''' LockPreferences value therefore sees the same read-only state, and a read-only choice or
        ''' a Clear on any one of them changes it for all.
        ''' </summary>
        Private Shared AllowReadOnly As Boolean = False
        Private Shared IsReadOnly As Boolean = False

        ''' <summary>
        ''' Reads the two lock keys. If a password is stored, it prompts until the user enters it,
        ''' chooses read-only, or leaves the dialog. Callers compare the result against exactly
        ''' "Validated", "Read Only" or "Not Validated".
        ''' </summary>
        Friend Function ReadLockPrefs(ByRef ErrLocation As String) As String
            Dim found As Integer = 0
            ErrLocation = ""
            Dim value As String

            ModelFileRead_Mod.GetInputLine("Password", found, value, ErrLocation)
            If found > 0 Then
                ' The value is read through AddFluidComma here and written through
                ' RemoveFluidComma in PrintLockPrefs. Change both together or the stored encrypted
                ' text will not come back the same.
                Password = CommonStrings.AddFluidComma(value, True)
            End If

            ModelFileRead_Mod.GetInputLine("Allow Read Only", found, value, ErrLocation)
            ' Convert.ToBoolean accepts only "True" or "False" in any letter case, ignoring
            ' surrounding white space, and throws FormatException on anything else. PrintLockPrefs
            ' writes the value with Convert.ToString, which gives that form.
            If found > 0 Then AllowReadOnly = Convert.ToBoolean(value)

            ' With no stored password there is no prompt and the file opens as "Validated".
            If Password <> "" AndAlso Password IsNot Nothing Then
                Using passwordForm As New PasswordPrompt_Form
                Dim message As String
                Dim result As DialogResult
                With passwordForm
                    .Text = "File Locked"
                    .TXT_Password.Focus()
                    .SelectPasswordText()
                    message = "The file you are attempting to open is locked."
                    .LBL_GeneralOptions.Text = message
                    ' Disabling the option is backed up by the AllowReadOnly test on OptChosen 2
                    ' below, so read-only cannot be granted when the file does not permit it.
                    If Not AllowReadOnly Then .OPT_ReadOnly.Enabled = False

                    Dim enteredPassword As String = ""
                    Dim done As Boolean = False
                    ' The dialog is shown again after every wrong password and after an OK with
                    ' neither option chosen. The loop has no exit of its own, so every way out of
                    ' it must Return.
                    Do While Not done
                        result = .ShowDialog(FORMMDI)
                        Cursor.Current = Cursors.WaitCursor
                        ' Any result other than OK, such as closing or cancelling the dialog, ends
                        ' the prompt as "Not Validated".
                        If Not (result = DialogResult.OK) Then Return "Not Validated"
                        If .OptChosen = 1 Then
                            enteredPassword = .TXT_Password.Text
                            If ValidatePassword(enteredPassword) Then Return "Validated"
                            MsgBox("Incorrect Password, Try Again", MsgBoxStyle.OkOnly)
                        ElseIf .OptChosen = 2 Then
                            ' Checked again here as well as by the disabled option, so a read-only
                            ' request on a file that does not allow it is refused rather than
                            ' opened.
                            If Not AllowReadOnly Then Return "Not Validated"
                            ' IsReadOnly is set before EnableToolbarItems runs. From here on the
                            ' ModelSavedFlag setter stores only modelIsSaved.
                            IsReadOnly = True
                            FORMMDI.WorkspaceLayers.EnableToolbarItems()
                            Return "Read Only"
                        End If
                    Loop
                End With
                End Using
            End If
            ' Reached only when no password is stored.
            Return "Validated"
        End Function

        Friend Function GetIsReadOnly() As Boolean
            Return IsReadOnly
        End Function

        ''' <summary>
        ''' Resets both shared flags together with this value's password. When a scenario manager
        ''' exists, it then unlocks every object and annotation.
        ''' </summary>
        Friend Sub Clear()
            Password = ""
            IsReadOnly = False
            AllowReadOnly = False
            If ComponentData.ScenarioMgr IsNot Nothing Then
                ComponentData.ScenarioMgr.ReadOnlyUnlockAllObjs()
                ComponentData.AnnotationMgr.ReadOnlyUnlockAllAnnotations()
            End If
        End Sub

        Friend Function GetAllowReadOnly() As Boolean
            Return AllowReadOnly
        End Function

        ''' <summary>
        ''' Lock state comes from the password alone; the read-only flags do not count.
        ''' </summary>
        Friend Function IsLocked() As Boolean
            Return Password IsNot Nothing AndAlso Password <> ""
        End Function

        Private Function ValidatePassword(ByVal check_password As String) As Boolean
            ' Both sides are encrypted forms, so this only works while EncryptData returns the
            ' same output for the same input.
            Return Password = EncryptPassword(check_password)
        End Function

        Private Function EncryptPassword(ByVal plainPassword As String) As String
            ' The key is fixed. Changing it makes every password already stored in a model file
            ' fail to validate.
            Dim encryptor As New Encrypt("ENCRYPTION_KEY_PLACEHOLDER")
            Return encryptor.EncryptData(plainPassword)
        End Function

        Friend Function AddPassword(ByVal new_password As String, ByVal allowRead As Boolean) As Boolean
            ' An empty new password is refused, so AddPassword never stores a password that
            ' IsLocked would report as unlocked.
            If new_password = "" Then
                Return False
            Else
                ' A password can only be added when none exists yet. Replacing one goes through
                ' ChangePassword, which needs the old one.
                If Password = "" Or Password Is Nothing Then
                    SetPassword(EncryptPassword(new_password))
                    AllowReadOnly = allowRead
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        Friend Function RemovePassword(ByVal old_password As String) As Boolean
            If ValidatePassword(old_password) Then
                ' Only the password is cleared; AllowReadOnly keeps its last value.
                Password = ""
                Return True
            Else
                Return False
            End If
        End Function

        Friend Function ChangePasswordSettings(ByVal old_password As String, ByVal allowRead As Boolean) As Boolean
            If ValidatePassword(old_password) Then
                ' Needs the current password even though only the read-only permission changes.
                AllowReadOnly = allowRead
                Return True
            Else
                Return False
            End If
        End Function

        Friend Function ChangePassword(ByVal old_password As String, ByVal new_password As String) As Boolean
            If ValidatePassword(old_password) Then
                ' new_password is encrypted and stored as given; the empty-string check is made
                ' only in AddPassword.
                Password = EncryptPassword(new_password)
                Return True
            Else
                Return False
            End If
        End Function

        Private Sub SetPassword(ByVal new_password As String)
            Password = new_password
        End Sub

        ''' <summary>
        ''' Writes the encrypted password, never plain text. ReadLockPrefs looks for these same two
        ''' keys, "Password" and "Allow Read Only".
        ''' </summary>
        Friend Sub PrintLockPrefs(ByRef StreamWriter As StreamWriter)
            StreamWriter.WriteLine("Password= " & CommonStrings.RemoveFluidComma(Password, "", True))
            ' Convert.ToString gives "True" or "False", the form Convert.ToBoolean in
            ' ReadLockPrefs accepts.
            StreamWriter.WriteLine("Allow Read Only= " & Convert.ToString(AllowReadOnly))
        End Sub
    End Structure

    Friend Class PumpStationClass
        Friend PumpJctIndex As Integer
        Friend GroupIndex As Integer
        Friend InletJctIndex As Integer
        Friend OutletJctIndex As Integer
        Friend NumFlowPoints As Integer
        Friend FlowPoint() As Single
        Friend PipingdH() As Single
        Friend dEGL() As Single
        Friend PumpdH() As Single
        Friend SystemdH() As Single
        Friend PumpStationPipingdP As RawDataSet
    End Class

    Friend Structure ActionItem
        Public Description As String
        Public Details As String
        Public ShowMoreInfo As Boolean
        Public ShowDoItForMe As Boolean
        Public ShowOptionButton As Boolean
        Public ShowTopBorder As Boolean
        Public SetAsDefaultChoice As Boolean
        Public HelpTopicID As Integer
        Public MoreInfoString As String
        Public DoItConfirmMsg As String
    End Structure

    Friend Enum AirValveTypeEnum
        VacuumBreakerAndGasRelease = 0
        VacuumBreaker = 1
        GasRelease = 2
        VacuumBreakerAnd2StageGasRelease = 3
    End Enum

    Friend Enum AirValveZoneEnum
        AirValveZoneClosed = 0
        AirValveZoneSonicInflow = 1
        AirValveZoneSubsonicInflow = 2
        AirValveZoneSubsonicOutflow = 3
        AirValveZoneSonicOutflow = 4
    End Enum

    Friend Enum AmbientPressureVariationEnum
        ConstantPressure = 0
        SubZeroDensity = 1
        UseTable = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        None_ = 3
    End Enum

    Friend Enum AnimationModeEnum
        AnimationModeNotUsed = 0
        AnimationModeInitialize = 1
        AnimationModePlay = 2
        AnimationModePause = 3
        AnimationModeStop = 4
        AnimationModeTerminate = 5
    End Enum

    Friend Enum AreaChngAngleEnum
        AreaChngAngleConical = 0
        AreaChngAngleAbrupt = 1
        AreaChngAngleUser = 2
    End Enum

    Friend Enum AreaChngEnum
        AreaChngNA = 0
        AreaChngExpansion = 1
        AreaChngContraction = 2
    End Enum

    Friend Enum AutoVaryPhaseEnum
        AutoVaryPhaseInPhase = 0
        AutoVaryPhase180Deg = 1
        AutoVaryPhase45Deg = 2
        AutoVaryPhase90Deg = 3
        AutoVaryPhase135Deg = 4
    End Enum

    Friend Enum BaseAreaTypeEnum
        baseareaUpstream = 0
        baseareaDownstream = 1
        baseareaUserArea = 2
        baseareaUserDiameter = 3
        baseareaUpstreamReduced = 4
        baseareaDownstreamReduced = 5
        ''' <summary>
        ''' Equals baseareaDownstreamReduced, the last real value.
        ''' </summary>
        baseareaMax = 5
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        MitreredArea = 6
        UserBaseArea = 7
        Entered = 8
        areanone = 9
        areatable = 10
        areadowngaugeD1toD2 = 11
        areacalculated = 12
    End Enum

    Friend Enum BatchRunTypeEnum
        SelectedScenarios = 0
        ProjectFileList = 1
        AutomaticVariation = 2
    End Enum

    Friend Enum CVFailedCause
        CVFailedNot = 0
        CVFailedInletAddPressureNeeded = 1
        CVFailedInletBacklowPressureDrops = 2
        CVFailedInletBacklowAddPressureNeeded = 3
        CVFailedOutletAddPressureNeeded = 4
        CVFailedOutletBackflowPressureDrops = 5
        CVFailedOutletBackflowAddPressureNeeded = 6
        CVFailedSonicWhenFullyOpen = 7
    End Enum

    Friend Enum ChecklistEnum
        checkListSolutionControl = 0
        checkListOutputControl = 1
        checkListSystemProperties = 2
        checkListDefinePipesJcts = 3
        checkListOptimizationControl = 4
        checkListTransientControl = 5
        checkListCostSettings = 6
        checkListGSCSettings = 7
        checkListSectionPipes = 8
        ''' <summary>
        ''' checkListMax is 8, so a loop up to it stops before checkListPFAParameters (9).
        ''' </summary>
        checkListMax = 8
        checkListPFAParameters = 9
    End Enum

    Friend Enum ChokeParams
        UNCHOKED = 0
        CHOKE_DEPENDENT = 1
        CHOKED_REGULAR = 2
        CHOKE_UNIQUE = 3
        SET_FLOW_EXCEEDS_CHOKED_FLOW = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        BOUNDED_REGULAR = 5
        BOUNDED_FACTORED = 6
        CHOKE_RECHECK = 7
        CHOKED_JUNCTIONS = 8
    End Enum

    Friend Enum CompressorMapTypeEnum
        TYPE_CORRECTED = 0
        TYPE_NONDIMENSIONAL = 1
    End Enum

    Friend Enum ConcentrationBasisEnum
        FractionMass = 1
        FractionMole = 2
    End Enum

    Friend Enum CriticalPressureEnum
        CriticalPressureNA = 0
        CriticalPressureAbove = 1
        CriticalPressureBelow = 2
    End Enum

    Friend Enum DiameterTypeEnum
        TYPE_AREA = 0
        TYPE_DIAMETER = 1
        DiameterTypeMax = 1
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        RectangularType = 2
    End Enum

    Friend Enum EnthalpyModelEnum
        EnthalpyModelReference = 1
        EnthalpyModelGeneralized = 2
        EnthalpyModelTable = 3
        EnthalpyModelSteamTables = 4
        EnthalpyModelChempak = 5
    End Enum

    Friend Enum FlowTypeEnum
        TYPE_VOLFLOW = 0
        TYPE_MASSFLOW = 1
        TYPE_VELOCITY = 2
        TYPE_REYNOLDS = 3
        TYPE_8VD = 4
        TYPE_MASSFLOW_CORRECTED = 5
        TYPE_MASSFLOW_NONDIMENSIONAL = 6
        FlowTypeMax = 6
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        CompressibleFlow = 7
        FLOWTYPE_ABSOL = 8
        FLOWTYPE_RELATIVE = 9
    End Enum

    Friend Enum ForceNodeTypeEnum
        ForceNodeTypeDifference = 0
        ForceNodeTypePoint = 1
        ForceNodeTypeDifferenceMultPipes = 2
        ForceNodeTypeDifferenceExit = 3
        ForceNodeTypeDifferenceExitMultPipes = 4
    End Enum

    Friend Enum ForceSumOutputEnum
        forcesumoutputForceSetName = 1
        forcesumoutputMaxAbsForce = 2
        forcesumoutputMaxAbsForceTime = 3
        forcesumoutputMaxPositiveForce = 4
        forcesumoutputMaxPositiveForceTime = 5
        forcesumoutputMaxNegativeForce = 6
        forcesumoutputMaxNegativeForceTime = 7
        forcesumoutputMinForce = 8
        forcesumoutputMinForceTime = 9
        forcesumoutputAvgForce = 10
        forcesumoutputRMS = 11
        forcesumoutputFromNode = 12
        forcesumoutputFromNodeStation = 13
        forcesumoutputToNode = 14
        forcesumoutputToNodeStation = 15
        forcesumoutputPeaktoPeak = 16
        forcesumoutputLast = 16
    End Enum

    Friend Enum FormatOutputEnum
        Print = 0
        Export = 1
        SaveText = 2
        SaveTextAs = 3
    End Enum

    Friend Enum GSCGoalBranchEnum
        GSCGoalBranchVolFlow = 0
        GSCGoalBranchMassFlow = 1
        GSCGoalBranchPressureStagnation = 2
        GSCGoalBranchPressureStatic = 3
        GSCGoalBranchEGL = 4
        GSCGoalBranchHGL = 5
        GSCGoalBranchTemperature = 6
        GSCGoalBranchMax = 6
    End Enum

    Friend Enum GSCGoalControlValveEnum
        GSCGoalControlValveVolFlow = 0
        GSCGoalControlValveMassFlow = 1
        GSCGoalControlValvePressureStagnation = 2
        GSCGoalControlValvePressureStatic = 3
        GSCGoalControlValveEGL = 4
        GSCGoalControlValveHGL = 5
        GSCGoalControlValvePressureLoss = 6
        GSCGoalControlValveHeadLoss = 7
        GSCGoalControlValveCv = 8
        GSCGoalControlValveOpenPct = 9
        GSCGoalControlValveTemperature = 10
        GSCGoalControlValveKv = 11
        GSCGoalControlValveMax = 11
    End Enum

    Friend Enum GSCGoalDeadEndEnum
        GSCGoalDeadEndPressureStagnation = 0
        GSCGoalDeadEndEGL = 1
        GSCGoalDeadEndMax = 1
    End Enum

    Friend Enum GSCGoalFlowAssignedEnum
        GSCGoalFlowAssignedPressureStagnation = 0
        GSCGoalFlowAssignedPressureStatic = 1
        GSCGoalFlowAssignedEGL = 2
        GSCGoalFlowAssignedHGL = 3
        GSCGoalFlowAssignedMax = 3
    End Enum

    Friend Enum GSCGoalGeneralJctEnum
        GSCGoalGeneralJctVolFlow = 0
        GSCGoalGeneralJctMassFlow = 1
        GSCGoalGeneralJctPressureStagnation = 2
        GSCGoalGeneralJctPressureStatic = 3
        GSCGoalGeneralJctTemperature = 4
        GSCGoalGeneralJctEGL = 5
        GSCGoalGeneralJctHGL = 6
        GSCGoalGeneralJctSoundPower = 7
        GSCGoalGeneralJctMax = 7
    End Enum

    Friend Enum GSCGoalGroupSumEnum
        GSCGoalGroupSumVolFlow = 0
        GSCGoalGroupSumMassFlow = 1
        GSCGoalGroupSumPressureDropFriction = 2
        GSCGoalGroupSumHeadLoss = 3
        GSCGoalGroupSumHeatRateIn = 4
        GSCGoalGroupSumMax = 4
    End Enum

    Friend Enum GSCGoalHexEnum
        GSCGoalHexHeatRate = 0
        GSCGoalHexVolFlow = 1
        GSCGoalHexMassFlow = 2
        GSCGoalHexPressureStagnation = 3
        GSCGoalHexPressureStatic = 4
        GSCGoalHexTemperature = 5
        GSCGoalHexEGL = 6
        GSCGoalHexHGL = 7
        GSCGoalHexMax = 7
    End Enum

    Friend Enum GSCGoalPipeEnum
        GSCGoalPipeVolFlow = 0
        GSCGoalPipeMassFlow = 1
        GSCGoalPipeVelocity = 2
        GSCGoalPipePressureStagnation = 3
        GSCGoalPipePressureStatic = 4
        GSCGoalPipePressureStaticMaximum = 5
        GSCGoalPipePressureStaticMinimum = 6
        GSCGoalPipeEGL = 7
        GSCGoalPipeHGL = 8
        GSCGoalPipePressureDropFriction = 9
        GSCGoalPipePressureGradientTotal = 10
        GSCGoalPipeHeadLoss = 11
        GSCGoalPipeHeadGradientTotal = 12
        GSCGoalPipeTemperature = 13
        GSCGoalPipeTemperatureLoss = 14
        GSCGoalPipeWallTemp = 15
        GSCGoalPipeHeatRate = 16
        GSCGoalPipeTemperatureStatic = 17
        GSCGoalPipeTemperatureLossStatic = 18
        GSCGoalPipeReynoldsNumber = 19
        GSCGoalPipeEnthalpyStagnation = 20
        GSCGoalPipeEnthalpyStatic = 21
        GSCGoalPipeMachNumber = 22
        GSCGoalPipeInsulation1SurfaceTemp = 23
        GSCGoalPipeInsulation2SurfaceTemp = 24
        GSCGoalPipeInsulation3SurfaceTemp = 25
        GSCGoalPipeDegreesSuperheat = 26
        GSCGoalPipeOuterSurfTemp = 27
        GSCGoalPipeMax = 27
    End Enum

    Friend Enum GSCGoalPressureKnownEnum
        GSCGoalPressureKnownVolFlowTotalIn = 0
        GSCGoalPressureKnownMassFlowTotalIn = 1
        GSCGoalPressureKnownMax = 1
    End Enum

    Friend Enum GSCGoalPumpEnum
        GSCGoalPumpVolFlow = 0
        GSCGoalPumpMassFlow = 1
        GSCGoalPumpPressureStagnation = 2
        GSCGoalPumpPressureStatic = 3
        GSCGoalPumpEGL = 4
        GSCGoalPumpHGL = 5
        GSCGoalPumpPressureRise = 6
        GSCGoalPumpHeadRise = 7
        GSCGoalPumpPowerOverall = 8
        GSCGoalPumpTemperature = 9
        GSCGoalPumpNPSHMarginAbsolute = 10
        GSCGoalPumpNPSHMarginRatio = 11
        GSCGoalPumpPercentBEP = 12
        GSCGoalPumpCompressionRatio = 13
        GSCGoalPumpMax = 13
    End Enum

    Friend Enum GSCGoalSprayEnum
        GSCGoalSprayVolFlowTotalOut = 0
        GSCGoalSprayMassFlowTotalOut = 1
        GSCGoalSprayMax = 1
    End Enum

    Friend Enum GSCGoalTankEnum
        GSCGoalTankVolFlowTotalIn = 0
        GSCGoalTankMassFlowTotalIn = 1
        GSCGoalTankMax = 1
    End Enum

    Friend Enum GSCGoalTeeWyeEnum
        GSCGoalTeeWyePressureStagnation = 0
        GSCGoalTeeWyePressureStatic = 1
        GSCGoalTeeWyeEGL = 2
        GSCGoalTeeWyeHGL = 3
        GSCGoalTeeWyeTemperature = 4
        GSCGoalTeeWyeMax = 4
    End Enum

    Friend Enum GSCGoalThreeWayValveEnum
        GSCGoalThreeWayValvePressureStagnation = 0
        GSCGoalThreeWayValvePressureStatic = 1
        GSCGoalThreeWayValveEGL = 2
        GSCGoalThreeWayValveHGL = 3
        GSCGoalThreeWayValveTemperature = 4
        GSCGoalThreeWayValveMax = 4
    End Enum

    Friend Enum GSCVarBranchEnum
        GSCVarBranchFlow = 0
        GSCVarBranchMax = 0
    End Enum

    Friend Enum GSCVarCheckValveEnum
        GSCVarCheckValveLoss = 0
        GSCVarCheckValveCdA = 1
        GSCVarCheckValveMax = 1
    End Enum

    Friend Enum GSCVarControlValveEnum
        GSCVarControlValveSetpoint = 0
        GSCVarControlValveMax = 0
    End Enum

    Friend Enum GSCVarFlowAssignedEnum
        GSCVarFlowAssignedFlow = 0
        GSCVarFlowAssignedElevation = 1
        GSCVarFlowAssignedTemperature = 2
        GSCVarFlowAssignedMax = 2
    End Enum

    Friend Enum GSCVarGenCompEnum
        GSCVarGenCompLoss = 0
        GSCVarGenCompCdA = 1
        GSCVarGenCompMax = 1
    End Enum

    Friend Enum GSCVarHexEnum
        GSCVarHexLossFactor = 0
        GSCVarHexHeatRate = 1
        GSCVarHexDischargeTemp = 2
        GSCVarHexTempRise = 3
        GSCVarHexEnthalpyRise = 4
        GSCVarHexHeatTransferArea = 5
        GSCVarHexOverallU = 6
        GSCVarHexSecondaryFlow = 7
        GSCVarHexSecondaryInletTemp = 8
        GSCVarHexMax = 8
    End Enum

    Friend Enum GSCVarOrificeEnum
        GSCVarOrificeDiameter_Area = 0
        GSCVarOrificeLossFactor = 1
        GSCVarOrificeElevation = 2
        GSCVarOrificeCdA = 3
        GSCVarOrificeCdASonicAndSubsonic = 4
        GSCVarOrificeMax = 4
    End Enum

    Friend Enum GSCVarPipeEnum
        GSCVarPipeDesignFactor = 0
        GSCVarPipeRoughness = 1
        GSCVarPipeScaleFactor = 2
        GSCVarPipeInsulationThickness = 3
        GSCVarPipeMax = 3
    End Enum

    Friend Enum GSCVarPressureAssignedEnum
        GSCVarPressureAssignedPressure = 0
        GSCVarPressureAssignedElevation = 1
        GSCVarPressureAssignedTemperature = 2
        GSCVarPressureAssignedMax = 2
    End Enum

    Friend Enum GSCVarPumpEnum
        GSCVarPumpSpeed = 0
        GSCVarPumpFlow = 1
        GSCVarPumpHeadRise = 2
        GSCVarPumpImpeller = 3
        GSCVarPumpSetpoint = 4
        GSCVarPumpPressureRise = 5
        GSCVarPumpMax = 5
    End Enum

    Friend Enum GSCVarReliefValveEnum
        GSCVarReliefValveLoss = 0
        GSCVarReliefValveCdA = 1
        GSCVarReliefValveMax = 1
    End Enum

    Friend Enum GSCVarScreenEnum
        GSCVarScreenArea = 0
        GSCVarScreenLossFactor = 1
        GSCVarScreenCdA = 2
        GSCVarScreenMax = 2
    End Enum

    Friend Enum GSCVarSprayEnum
        GSCVarSprayArea = 0
        GSCVarSprayK = 1
        GSCVarSprayNumberSprinklers = 2
        GSCVarSprayNumberHoles = 3
        GSCVarSprayElevation = 4
        GSCVarSprayCdA = 5
        GSCVarSprayMax = 5
    End Enum

    Friend Enum GSCVarTankEnum
        GSCVarTankLiquidLevel = 0
        GSCVarTankPressure = 1
        GSCVarTankTemperature = 2
        GSCVarTankMax = 2
    End Enum

    Friend Enum GSCVarThreeWayValveEnum
        GSCVarThreeWayValveOpenPct = 0
        GSCVarThreeWayValveMax = 0
    End Enum

    Friend Enum GSCVarValveEnum
        GSCVarValveLoss = 0
        GSCVarValveElevation = 1
        GSCVarValveCdA = 2
        GSCVarValveOpenPct = 3
        GSCVarValveMax = 3
    End Enum

    Friend Enum GSCVarVenturiEnum
        GSCVarVenturiLoss = 0
        GSCVarVenturiCdA = 1
        GSCVarVenturiMax = 1
    End Enum

    Friend Enum GraphOptionsEnum
        ProfileSteadyPipe = 0
        ProfileTransientPipe = 1
        TransientPipe = 2
        TransientCheckValve = 3
        TransientCompressorFan = 4
        TransientControlValve = 5
        TransientHex = 6
        TransientReliefValve = 7
        TransientTank = 8
        TransientValve = 9
        TransientCommonJct = 10
    End Enum

    Friend Enum GraphProfileEnum
        GraphProfileCompressibilityFactor = 0
        GraphProfileConductivity = 1
        GraphProfileConvectionCoefficientInternal = 2
        GraphProfileConvectionCoefficientOverall = 3
        GraphProfileDensityStagnation = 4
        GraphProfileDensityStatic = 5
        GraphProfileEnthalpyStagnation = 6
        GraphProfileEnthalpyStatic = 7
        GraphProfileFrictionFactor = 8
        GraphProfileMachNumber = 9
        GraphProfileMassFlowrate = 10
        GraphProfilePressureStagnation = 11
        GraphProfilePressureStatic = 12
        GraphProfileReynoldsNumber = 13
        GraphProfileSpecificHeat = 14
        GraphProfileTemperatureStagnation = 15
        GraphProfileTemperatureStatic = 16
        GraphProfileTemperatureWall = 17
        GraphProfileVelocity = 18
        GraphProfileVelocitySonic = 19
        GraphProfileViscosity = 20
        GraphProfileVolumetricFlowrate = 21
        GraphProfileTemperatureOuterSurf = 22
        GraphProfileConvectionCoefficientExternal = 23
        GraphProfileTemperatureSaturation = 24
        GraphProfileTemperatureSuperheat = 25
        GraphProfileNusseltNumber = 26
        GraphProfileNusseltNumberExt = 27
        GraphProfileRayleighNumberExt = 28
        GraphProfileGrashoffNumberExt = 29
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        GraphProfileXDistance = 31
        ' The axial X distance as GraphProfileXDistance: its callers set it against the PIPE_INTERNAL_X
        ' positions (AFTGraphFunctions.ProfileSummaryAndForceSeries.vb).
        GraphAxialPointX = GraphProfileXDistance
    End Enum

    Friend Enum GraphTypeEnum
        Unspecified = -1
        Profile = 0
        TransientPipe = 1
        TransientJct = 2
        TransientXTS = 3
        Forces = 4
        Frequency = 5
        PumpVsSystemCurve = 6
        SlurrySystemCurve = 7
        SystemCurve = 8
        ForceVsFrequency = 9
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        None = 10
    End Enum

    Friend Enum GridDataType
        gridDataTypeFlowParameter = 1
        gridDataTypeFlowUnits = 2
        gridDataTypePressureParameter = 3
        gridDataTypePressureUnits = 4
        gridDataTypePowerParameter = 5
        gridDataTypePowerUnits = 6
        gridDataTypeCvKvParameter = 7
        gridDataTypeCvKvUnits = 8
        GridDataTypeLossConstants = 100
        GridDataTypeNPSHConstants = 200
        GridDataTypeEfficiencyConstants = 300
    End Enum

    Friend Enum GridSelectEnum
        GridSelectAll = -1
        GridSelectNone = 0
        GridSelectInvert = 1
        GridSelectWorkspacePipes = 2
        GridSelectWorkspaceJcts = 3
        GridSelectSpecial = 4
    End Enum

    Friend Enum GridTypeEnum
        GridTypeRectangular = 0
        GridTypeStaggered = 1
    End Enum

    Friend Enum HT
        Adiabatic = 0
        Isothermal = 1
        Convection = 2
        HeatFlux = 3
        FixedHeatRate = 4
        Convection_HeatFlux = 5
        Convection_HeatTrace = 6
        BuriedPipe = 7
        AdiabaticAtExternalSurface = 8
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        HeatTransferCoeff = 9
        FreeHeatTransferCoeff = 10
        InternalHeatTransferCoeff = 11
        Enable_HT_LimitHS = 12
        Enable_HT_Dittus = 13
        Enable_HT_Sieder = 14
        Limit_HS_to_HG = 15
        SensibleHeatFlux = 16
        MinHeatTransfer = 17
        MaxHeatTransfer = 18
    End Enum

    Friend Enum HTResistEnum
        htresistanceFluidInternal = 1
        htresistancePipeWall = 2
        htresistanceInsulation1 = 3
        htresistanceInsulation2 = 4
        htresistanceInsulation3 = 5
        htresistanceExternal = 6
    End Enum

    Friend Enum HexEnum
        HexHeatInConstant = 0
        HexParallelFlow = 1
        HexCounterFlow = 2
        HexCrossFlowBothUnmixed = 3
        HexCrossFlowSystemMixed = 4
        HexCrossFlowSecondaryMixed = 5
        HexShellOnePassTubeTwoPass = 6
        HexControlledDischargeTempStatic = 7
        HexControlledDischargeTempStag = 8
        HexShellTwoPassTubeFourPass = 9
        HexTemperatureStagRise = 10
        HexEnthalpyStagRise = 11
        HexHeatInVariable = 12
        HexLast = 12
        ' Second names used in HeatExchanger_Form.LoadHexData.vb (hxNone is the Case for the heat-flow-in
        ' type 0, and the type list runs from 0 to hxVariableTemperature) and in HeatExchanger.MDParameterValue.vb
        ' (heat rate, heat-rate table, controlled temperatures, temperature and enthalpy rise, and
        ' seven types that take secondary flow rate and inlet temperature: the exchanger types 1-6
        ' and 9; which name goes with which of those seven is a guess).
        hxNone = HexHeatInConstant
        hxVariableTemperature = HexHeatInVariable
        hxHeatRate = HexHeatInConstant
        hxRawDataHeatRate = HexHeatInVariable
        hxTempSet = HexControlledDischargeTempStatic
        hxInputHeatToOutlet = HexControlledDischargeTempStag
        hxTRSet = HexTemperatureStagRise
        hxESet = HexEnthalpyStagRise
        hxOutletCooledByCooler = HexParallelFlow
        hxAllDesign = HexCounterFlow
        hxAdiabaticPlug = HexCrossFlowBothUnmixed
        hxAdiabaticPipeSection = HexCrossFlowSystemMixed
        hxRawDataDPDPIntoPipe = HexCrossFlowSecondaryMixed
        hxRawDataDPDPIntoTank = HexShellOnePassTubeTwoPass
        hxLimitedTempSet2OutletCooledByCooler = HexShellTwoPassTubeFourPass
        ' Names of exchanger kinds that none of the program's type lists offers (shell-and-tube pass
        ' counts, jacket, coil, plate, and numbered design cases) and the summary input code.
        ' They take numbers after HexLast, so no stored type matches them and the Case arms that
        ' name them act only through the listed types beside them.
        HexShellOnePassTubeOnePass = 13
        HexShellOnePassTubeFourPass = 14
        HexShellOnePassTubeSixPass = 15
        HexShellTwoPassTubeEightPass = 16
        HexCounterCrossFlowUnmixed = 17
        HexTubeBundle = 18
        HexSingleSmoothJacket = 19
        HexCoiledTubing = 20
        HexPlateAndFrame = 21
        Type1_ExtBoiling_GapControlled = 22
        Type2_Mach10_to_1_heating = 23
        Type3_Mach10_to_1_cooling = 24
        Type4_Mach5_to_1_heating = 25
        Type5_Mach5_to_1_cooling = 26
        Type6_Mach1_to_5_heating = 27
        Type8_HeatingGaseous2_IncBoiling = 28
        Type9_CoolingGase_IncB_IncCondens = 29
        Type12_Perforated_Shell = 30
        hexSumInput = 31
    End Enum

    Friend Enum JctOutputParameters
        OUT_JCT_P_IN = 1
        OUT_JCT_P_OUT = 2
        OUT_JCT_PO_IN = 3
        OUT_JCT_PO_OUT = 4
        OUT_JCT_DP = 5
        OUT_JCT_DPO = 6
        OUT_JCT_HGL_IN = 7
        OUT_JCT_HGL_OUT = 8
        OUT_JCT_EGL_IN = 9
        OUT_JCT_EGL_OUT = 10
        OUT_JCT_DH = 11
        OUT_JCT_T_IN = 12
        OUT_JCT_T_OUT = 13
        OUT_JCT_TO_IN = 14
        OUT_JCT_TO_OUT = 15
        OUT_JCT_DTO = 16
        OUT_JCT_H_IN = 17
        OUT_JCT_H_OUT = 18
        OUT_JCT_HO_IN = 19
        OUT_JCT_HO_OUT = 20
        OUT_JCT_DHO = 21
        OUT_JCT_S_IN = 22
        OUT_JCT_S_OUT = 23
        OUT_JCT_SO_IN = 24
        OUT_JCT_SO_OUT = 25
        OUT_JCT_SHO = 26
        OUT_JCT_MASS_FLOW = 27
        OUT_JCT_VOL_FLOW = 28
        OUT_JCT_M_THRU = 29
        OUT_JCT_Q_THRU = 30
        OUT_JCT_CONC_MASS = 31
        OUT_JCT_CONC_MOLE = 32
        OUT_JCT_CONC_VOL = 33
        OUT_JCT_SONIC = 34
        OUT_JCT_HEAT_RATE = 35
        OUT_JCT_ELEV_IN = 36
        OUT_JCT_TYPE = 37
        OUT_JCT_K = 38
        OUT_JCT_PIPE = 39
        OUT_JCT_NAME = 40
        OUT_JCT_STATUS = 41
        OUT_JCT_OPT_CUSTNAME = 42
        OUT_JCT_OPT_COST = 43
        OUT_JCT_OPT_LINK = 44
        OUT_JCT_P_REST = 45
        OUT_JCT_T_REST = 46
        OUT_JCT_H_REST = 47
        OUT_JCT_RHO_REST = 48
        OUT_JCT_V_REST = 49
        OUT_JCT_MACH_REST = 50
        OUT_JCT_ELEV_OUT = 51
        OUT_JCT_DPF = 52
        OUT_JCT_DPG = 53
        OUT_JCT_DSGNFCT = 54
        OUT_JCT_MASS_FLOW_ACC = 55
        OUT_JCT_VOL_FLOW_ACC = 56
        OUT_JCT_M_THRU_ACC = 57
        OUT_JCT_Q_THRU_ACC = 58
        OUT_JCT_MODEL_STATUS = 59
        OUT_JCT_SOLUTION_STATUS = 60
        OUT_JCT_SPECIAL_COND = 61
        OUT_JCT_STATE = 62
        OUT_JCT_SUB_TYPE = 63
        OUT_JCT_PAMBIENT_IN = 64
        OUT_JCT_PAMBIENT_OUT = 65
        OUT_JCT_EQIV_LEN = 66
        OUT_JCT_NONNEWTONIAN_CORRECTION = 67
        OUT_JCT_NONNEWTONIAN_WASAPPLIED = 68
        OUT_JCT_SOUND_POWER_LEVEL = 69
        OUT_JCT_EXPANSIBILITY_FACTOR = 70
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        OUT_JCT_P = 71
        OUT_JCT_P0 = 72
        OUT_JCT_HGL = 73
        OUT_JCT_EGL = 74
        OUT_JCT_T = 75
        OUT_JCT_T0 = 76
        OUT_JCT_Elev = 77
    End Enum

    Friend Enum JctSpecialParameters
        Name = 1
        Number = 2
        Symbols = 3
    End Enum

    Friend Enum JunctionTypeEnum
        None = 0 ' no junction type
        BRANCH = 1
        TANK = 2
        FLOW_KNOWN = 3
        PRESSURE_KNOWN = 4
        AREA_CHANGE = 5
        ELBOW = 6
        TEE_AND_WYE = 7
        VALVE = 8
        CONTROL_VALVE = 9
        CHECK_VALVE = 10
        DEAD_END = 11
        ORIFICE = 12
        VENTURI = 13
        SCREEN_LOSS = 14
        HEAT_EXCH = 15
        SPRAY = 16
        PUMP = 17
        JET_PUMP = 18
        VOLUME_BALANCE = 19
        GENCOMP = 20
        RELIEF_VALVE = 21
        GAS_ACCUMULATOR = 22
        LIQUID_ACCUMULATOR = 23
        SURGE_TANK = 24
        AIR_VALVE = 25
        SEPARATOR_JCT = 26
        THREE_WAY_VALVE = 27
        WEIR = 28
        TURBINE = 29
        MaxJctType = 29
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        jctTypeOrificeSpray = 30
        cttypeNonPressure = 31
        cttypeSink = 32
        cttypeSource = 33
        cttypeUserMisc = 34
        cttypeBoundary = 35
        cttypePumpFan = 36
        cttypeValve = 37
        cttypeABS = 38
        cttypeSurgeTank = 39
        cttypeCV = 40
        cttypePRV = 41
        cttypeFCV = 42
        cttypeSurgeValve = 43
        AdverseSourceSink = 44
        CompressibleSource = 45
        RuptureDisk = 46
        ValveControl = 47
        HydraulicSource = 48
        HeatExchangerCounterflow = 49
        SourceSink = 50
        CompressibleSourceSink = 51
        PumpControl = 52
        Swing = 53
        TeeCheckValve = 54
        ExitLossTank = 55
        ValveCurveQ = 56
        Control = 57
        ValveCurveCdA = 58
        FLOWSECTION = 59
        EXITJUNCTION = PRESSURE_KNOWN ' reads JPresKnown (SOLVMOD2.JctConcentrationsAndEnthalpies.vb:496), as GlobalDeclarations.jcttypeEnum
        FLOWJUNCTION = TANK ' reads JTank (SOLVMOD2.JctConcentrationsAndEnthalpies.vb:498), as GlobalDeclarations.jcttypeEnum
        [Exit] = 62
        NoJunc = 63
        jHose = 64
        jAdiabaticJoin = 65
        jctCOMPRESSOR = 66
        Jct_AttachedVent = 67
        Jct_Special_Event = 68
        Jct_ValveMember = 69
        ampty = 70
        jcttypeBoundary = TANK ' DP_Jct's pressure boundary with no DP of its own: the tank, which InOutJctPress treats as it does a one-pipe assigned pressure
        jcttypeBC = PRESSURE_KNOWN ' DP_Jct's pressure boundary: the assigned pressure (jcttypeEnum.JctBoundedPressureType, eJctType.jcConstantPressure)
        jcttypeBC_Flow = FLOW_KNOWN ' DP_Jct's flow boundary: the assigned flow (jcttypeEnum.JctBoundedFlowType)
        jcttypeCV_2Pipes = 74
        jcttypeCV_1Pipe = 75
        jcttypePurge = 76
        jcttypeSource = 77
        jcttypeSilencer = 78
        jcttypeTurbo = 79
        jcttypePumpSubmerged = 80
        jcttypeMixer = 81
        jcttypeSwitch = 82
        jctSection = 83
        jctAccumulator = 84
        jctBleedValve = 85
        jctFlowMeas = 86
        jctFlowRateQ = FLOW_KNOWN ' FindKnownFlowInLeg's "Q jct" giving a set leg its flow: the assigned flow, whose legs DetermineLegStatus sets (SolveMod.LegStatusAndTempRange.vb:534), FlowJct signed as SetJctSpecificData sets it
        JctTypeRoe = 88
        JctTypeDemand = 89
        JctTypeCavity = 90
        JctTypeFlowControl = 91
        JctTypePressureBreaker = 92
        JctTypeBackPressureValve = 93
        JctTypeHydrant = 94
        JctTypeUserDefined = 95
        jctRegXtic = 96
        GENERAL = 97
        CV_REGULATOR = 98
        jctPARALLELTANK = 99
        jctBRANCHWITHCV = 100
        jctPRESSUREKNOWNWITHCV = 101
        V_BURSTDISK = 102
        V_RUPTUREDISK = 103
        V_PRVPSV_RUPTUREDISK_COMBO = 104
        MWSource = 105
        Pressure_Boundary = 106
        Demand_Node = 107
        Throttle_Control_Valve = 108
        Storage_Tank = 109
        HGLBoundary = 110
        Junction = 111
        Gate_Valve = 112
        Inlet = 113
        Flowrate_Emitter = 114
        Outlet = 115
        Waste_Source = 116
        PRFlowBoundary = 117
        PRHeadBoundary = 118
        PROutlet = 119
        TPRV = 120
        BPRV = 121
    End Enum

    Friend Enum LangGroupEnum
        langgroupCONSTRAINTS = 0
        langgroupCOST_INFO = 1
        langgroupGENERAL = 2
        langgroupGRAPH_INFO = 3
        langgroupHEX_INFO = 4
        langgroupTANK_INFO = 5
        langgroupJCT_STATUS = 6
        langgroupJCT_TYPE = 7
        langgroupOPTIMIZATION = 8
        langgroupOVERALL_VALUES = 9
        langgroupPIPE_SPECS = 10
        langgroupPUMP_INFO = 11
        langgroupSOLUTION_INFO = 12
        langgroupSPECIAL_VALVE_INFO = 13
        langgroupSYSTEM_CHECKS = 14
        langgroupSYSTEM_PROPERTIES = 15
        langgroupVALVE_INFO = 16
        langgroupPIPE_TRANS_INFO = 17
        langgroupPIPE_TRANS_GRAPH_INFO = 18
        langgroupJCT_TRANS_INFO = 19
        langgroupEVENT_MESSAGES = 20
        langgroupSTARTUP_CONTROL = 21
        langgroupMENUS = 22
        langgroupRESULTS_DIAGRAM = 23
        langgroupRIGHTS_MANAGEMENT = 24
        langgroupEXCEL_INFO = 25
        langgroupUNDO = 26
    End Enum

    Friend Enum LiqLevelEnum
        LiqLevelInitial = 0
        LiqLevelHydro = 1
        LiqLevelAll = 2
    End Enum

    Friend Enum ListSelectEnum
        ListSelectAll = -1
        ListSelectNone = 0
        ListSelectInvert = 1
        ListSelectWorkspacePipes = 2
        ListSelectWorkspaceJcts = 3
        ListSelectSpecial = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        ListSelectWorkspace = 5
    End Enum

    Public Structure MEMORYSTATUS
        Public dwLength As Integer
        Public dwMemoryLoad As Integer
        Public dwTotalPhys As Integer
        Public dwAvailPhys As Integer
        Public dwTotalPageFile As Integer
        Public dwAvailPageFile As Integer
        Public dwTotalVirtual As Integer
        Public dwAvailVirtual As Integer
    End Structure

    Friend Enum MaxMinEnum
        MinFlag = 0
        MaxFlag = 1
    End Enum

    Friend Enum ModelLoadErrorEnum
        NoErrors = 0
        FluidUpdateInBaseScenario = 1
        FluidsHaveBeenUpdated = 2
    End Enum

    ''' <summary>
    ''' While the model is read-only, the ModelSavedFlag setter stores only modelIsSaved, whatever
    ''' value is passed.
    ''' </summary>
    Friend Enum ModelSaveFlagEnum
        modelIsSaved = 0
        modelNotSavedDoNotEraseOutput = 1
        modelNotSavedEraseOutputRequired = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        Cancel_Command_No_Msg = 3
        stFlagUnknown = 4
        modelNotSaveFlagInitializeVal = 5
    End Enum

    Friend Enum ModuleEnum
        ModuleNone = 0
        ModuleGSC = 1
        ModuleXTS = 2
        ModuleSSL = 3
        ModuleAPS = 4
        ModuleANS = 5
        ModulePFA = 6
    End Enum

    Friend Enum MultiScenErrorEnum
        multiscenerrorNone = 0
        multiscenerrorNoOutputFile = 1
        multiscenerrorXTSSteps = 2
        multiscenerrorXTSFrequency = 3
        multiscenerrorXTSStartTime = 4
        multiscenerrorXTSDeltaTime = 5
        ' "No error" is the same value as multiscenerrorNone (the Excel export compares with it).
        multiscenerrorNoError = 0
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        multiscenerrorFileCloseError = 7
        multiscenerrorFileExistError = 8
        multiscenerrorFileOpenError = 9
        multiscenerrorOutputFileIncomplete = 10
    End Enum

    Friend Enum NFPAmodeEnum
        NFPAmodeUnavailable = 0
        NFPAmodeIgnore = 1
        NFPAmodeQuickEasy = 2
        NFPAmodeExhaustive = 3
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        disabled = 4
    End Enum

    Friend Enum NumFormatEnum
        NumFormatOther = 1
        NumFormatDays = 2
        NumFormatYearsDays = 3
        NumFormatMax = 3
    End Enum

    Friend Enum ObjSelectEnum
        ObjSelectAll = 0
        ObjSelectWorkspaceSelected = 1
        ObjSelectCost = 2
        ObjSelectKbase = 3
        ObjSelectKbaseRange = 4
        ObjSelectWorkspaceVisible = 5
        ObjSelectVisualReportVisible = 6
        ObjSelectSPDrawing = 7
        ObjSelectGroup = 8
    End Enum

    Friend Enum OpenPctProfileEnum
        OpenPctProfileOptionUserDefined = 0
        OpenPctProfileOptionLinear = 1
        OpenPctProfileOptionEqualPercentage = 2
        OpenPctProfileOptionPreDefined = 3
        OpenPctProfilePreDefinedEqual = 4
        OpenPctProfilePreDefinedBall = 5
        OpenPctProfilePreDefinedButterfly = 6
        OpenPctProfilePreDefinedPlug = 7
        OpenPctProfilePreDefinedGlobe = 8
        OpenPctProfilePreDefinedQuick = 9
    End Enum

    Friend Structure POINTAPI
        Public X As Integer
        Public Y As Integer
    End Structure

    Friend Enum ParamLocationEnum
        NA = -1
        Inlet = 0
        Outlet = 1
        Overall = 2
    End Enum

    Friend Enum PartialPipeEnum
        PartialPipeNone = 0
        PartialPipeFull = 1
        PartialPipeComputeAsFull = 2
        PartialPipePartial = 3
        PartialPipeComputeAsEmpty = 4
        PartialPipeEmpty = 5
    End Enum

    Friend Enum PipeGeomEnum
        pipeGeomCylindrical = 0
        pipeGeomAnnulus = 1
        pipeGeomNonCylinder = 2
        pipeGeomHelical = 3
        pipeGeomRectangular = 4
        pipeGeomLast = 4
    End Enum

    Friend Enum PipeHTOutputEnum
        pipehtoutName = 1
        pipehtoutTFluidInlet = 2
        pipehtoutTInWallInlet = 3
        pipehtoutTOutWallInlet = 4
        pipehtoutTInsul1Inlet = 5
        pipehtoutTInsul2Inlet = 6
        pipehtoutTInsul3Inlet = 7
        pipehtoutTFluidOutlet = 8
        pipehtoutTInWallOutlet = 9
        pipehtoutTOutWallOutlet = 10
        pipehtoutTInsul1Outlet = 11
        pipehtoutTInsul2Outlet = 12
        pipehtoutTInsul3Outlet = 13
        pipehtoutTAmbient = 14
        pipehtoutTInsul1InsideInlet = 15
        pipehtoutTInsul2InsideInlet = 16
        pipehtoutTInsul3InsideInlet = 17
        pipehtoutTInsul1InsideOutlet = 18
        pipehtoutTInsul2InsideOutlet = 19
        pipehtoutTInsul3InsideOutlet = 20
        pipehtoutToFluidInlet = 21
        pipehtoutToFluidOutlet = 22
        pipehtoutHeatRate = 23
        pipehtoutHeatFlux = 24
        pipehtoutKInsul1Inlet = 25
        pipehtoutKInsul2Inlet = 26
        pipehtoutKInsul3Inlet = 27
        pipehtoutKInsul1Outlet = 28
        pipehtoutKInsul2Outlet = 29
        pipehtoutKInsul3Outlet = 30
    End Enum

    Friend Enum PipeInternalParameters
        PIPE_INTERNAL_X = 1
        PIPE_INTERNAL_MACH = 2
        PIPE_INTERNAL_T = 3
        PIPE_INTERNAL_TO = 4
        PIPE_INTERNAL_P = 5
        PIPE_INTERNAL_PO = 6
        PIPE_INTERNAL_RHO = 7
        PIPE_INTERNAL_RHO_O = 8
        PIPE_INTERNAL_H = 9
        PIPE_INTERNAL_HO = 10
        PIPE_INTERNAL_KT = 11
        PIPE_INTERNAL_MU = 12
        PIPE_INTERNAL_CP = 13
        PIPE_INTERNAL_V = 14
        PIPE_INTERNAL_A = 15
        PIPE_INTERNAL_RN = 16
        PIPE_INTERNAL_Q = 17
        PIPE_INTERNAL_MDOT = 18
        PIPE_INTERNAL_Z = 19
        PIPE_INTERNAL_GAMMA = 20
        PIPE_INTERNAL_FF = 21
        PIPE_INTERNAL_U_TOT = 22
        PIPE_INTERNAL_HCONV_INT = 23
        PIPE_INTERNAL_TWALL = 24
        PIPE_INTERNAL_DP_HYDRO = 25
        PIPE_INTERNAL_DPA = 26
        PIPE_INTERNAL_DPC = 27
        PIPE_INTERNAL_DPF = 28
        PIPE_INTERNAL_HCONV_EXT = 29
        PIPE_INTERNAL_T_OUT_SURF = 30
        PIPE_INTERNAL_MASS = 31
        PIPE_INTERNAL_TSAT = 32
        PIPE_INTERNAL_TSUPHEAT = 33
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        PIPE_INTERNAL_VISCOSITY_USED = 34
        PIPE_INTERNAL_DIAM = 35
        PIPE_INTERNAL_RHO_INPUT = 36
    End Enum

    Friend Enum PipeOptOutputEnum
        pipeoptoutMaterial = 1
        pipeoptoutSize = 2
        pipeoptoutSchedule = 3
        pipeoptoutID = 4
        pipeoptoutArea = 5
        pipeoptoutCost = 6
        pipeoptoutLink = 7
        pipeoptoutName = 8
        pipeoptoutDuctWidth = 9
        pipeoptoutDuctHeight = 10
        pipeoptoutContID = 11
        pipeoptoutContDuctWidth = 12
        pipeoptoutContDuctHeight = 13
        pipeoptoutDiscrIDDistance = 14
        pipeoptoutDiscrDuctWidthDistance = 15
        pipeoptoutDiscrDuctHeightDistance = 16
        pipeoptoutOrigSize = 17
        pipeoptoutOrigSchedule = 18
        pipeoptoutOrigCost = 19
    End Enum

    Friend Enum PipeOutputParameters
        OUT_PIPE_Q_IN = 1
        OUT_PIPE_Q_OUT = 2
        OUT_PIPE_Q_AVG = 3
        OUT_PIPE_MDOT = 4
        OUT_PIPE_V_IN = 5
        OUT_PIPE_V_OUT = 6
        OUT_PIPE_V_AVG = 7
        OUT_PIPE_P_IN = 8
        OUT_PIPE_P_OUT = 9
        OUT_PIPE_P_AVG = 10
        OUT_PIPE_PO_IN = 11
        OUT_PIPE_PO_OUT = 12
        OUT_PIPE_PO_AVG = 13
        OUT_PIPE_PMAX = 14
        OUT_PIPE_PMIN = 15
        OUT_PIPE_PDYN = 16
        OUT_PIPE_DP = 17
        OUT_PIPE_DPF = 18
        OUT_PIPE_DPC = 19
        OUT_PIPE_DPA = 20
        OUT_PIPE_DPG = 21
        OUT_PIPE_DPO = 22
        OUT_PIPE_DPODX = 23
        OUT_PIPE_DPFDX = 24
        OUT_PIPE_DPGDX = 25
        OUT_PIPE_DHFDX = 26
        OUT_PIPE_HGL_IN = 27
        OUT_PIPE_HGL_OUT = 28
        OUT_PIPE_EGL_IN = 29
        OUT_PIPE_EGL_OUT = 30
        OUT_PIPE_DH = 31
        OUT_PIPE_T_IN = 32
        OUT_PIPE_T_OUT = 33
        OUT_PIPE_T_AVG = 34
        OUT_PIPE_TO_IN = 35
        OUT_PIPE_TO_OUT = 36
        OUT_PIPE_TO_AVG = 37
        OUT_PIPE_DTO = 38
        OUT_PIPE_ENTH_IN = 39
        OUT_PIPE_ENTH_OUT = 40
        OUT_PIPE_ENTH_AVG = 41
        OUT_PIPE_ENTHO_IN = 42
        OUT_PIPE_ENTHO_OUT = 43
        OUT_PIPE_ENTHO_AVG = 44
        OUT_PIPE_DENTHO = 45
        OUT_PIPE_S_IN = 46
        OUT_PIPE_S_OUT = 47
        OUT_PIPE_S_AVG = 48
        OUT_PIPE_DSO = 49
        OUT_PIPE_RHO_IN = 50
        OUT_PIPE_RHO_OUT = 51
        OUT_PIPE_RHO_AVG = 52
        OUT_PIPE_RHO_O_IN = 53
        OUT_PIPE_RHO_O_OUT = 54
        OUT_PIPE_RHO_O_AVG = 55
        OUT_PIPE_CONC_MASS = 56
        OUT_PIPE_CONC_MOLE = 57
        OUT_PIPE_CONC_VOL = 58
        OUT_PIPE_MU_IN = 59
        OUT_PIPE_MU_OUT = 60
        OUT_PIPE_MU_AVG = 61
        OUT_PIPE_KT_IN = 62
        OUT_PIPE_KT_OUT = 63
        OUT_PIPE_KT_AVG = 64
        OUT_PIPE_CP_IN = 65
        OUT_PIPE_CP_OUT = 66
        OUT_PIPE_CP_AVG = 67
        OUT_PIPE_VP = 68
        OUT_PIPE_QRATE = 69
        OUT_PIPE_QFLUX = 70
        OUT_PIPE_TWALL_IN = 71
        OUT_PIPE_TWALL_OUT = 72
        OUT_PIPE_TWALL_AVG = 73
        OUT_PIPE_R_WALL = 74
        OUT_PIPE_A_IN = 75
        OUT_PIPE_A_OUT = 76
        OUT_PIPE_A_AVG = 77
        OUT_PIPE_E_IN = 78
        OUT_PIPE_E_OUT = 79
        OUT_PIPE_HCONV_INT = 80
        OUT_PIPE_U_TOT = 81
        OUT_PIPE_HTAREA = 82
        OUT_PIPE_MACH_IN = 83
        OUT_PIPE_MACH_OUT = 84
        OUT_PIPE_MACH_AVG = 85
        OUT_PIPE_FF = 86
        OUT_PIPE_RN_IN = 87
        OUT_PIPE_RN_OUT = 88
        OUT_PIPE_RN_AVG = 89
        OUT_PIPE_PR_IN = 90
        OUT_PIPE_PR_OUT = 91
        OUT_PIPE_PR_AVG = 92
        OUT_PIPE_Z_IN = 93
        OUT_PIPE_Z_OUT = 94
        OUT_PIPE_Z_AVG = 95
        OUT_PIPE_GAMMA_IN = 96
        OUT_PIPE_GAMMA_OUT = 97
        OUT_PIPE_GAMMA_AVG = 98
        OUT_PIPE_KF = 99
        OUT_PIPE_KC = 100
        OUT_PIPE_KTOTAL = 101
        OUT_PIPE_L = 102
        OUT_PIPE_D = 103
        OUT_PIPE_AREA = 104
        OUT_PIPE_EPS = 105
        OUT_PIPE_VISC_MODEL = 106
        OUT_PIPE_TAMB = 107
        OUT_PIPE_HTMODEL = 108
        OUT_PIPE_FLUID = 109
        OUT_PIPE_JCT = 110
        OUT_PIPE_MAT = 111
        OUT_PIPE_SIZE = 112
        OUT_PIPE_SCH = 113
        OUT_PIPE_NAME = 114
        OUT_PIPE_STATUS = 115
        OUT_PIPE_OPT_MAT_DEAD = 116
        OUT_PIPE_OPT_SIZE_DEAD = 117
        OUT_PIPE_OPT_SCH_DEAD = 118
        OUT_PIPE_OPT_D_DEAD = 119
        OUT_PIPE_OPT_AREA_DEAD = 120
        OUT_PIPE_OPT_COST = 121
        OUT_PIPE_OPT_LINK_DEAD = 122
        OUT_PIPE_TSAT_IN = 123
        OUT_PIPE_TSAT_OUT = 124
        OUT_PIPE_TSUPHEAT_IN = 125
        OUT_PIPE_TSUPHEAT_OUT = 126
        OUT_PIPE_HDYN = 127
        OUT_PIPE_RESIDENCE = 128
        OUT_PIPE_EQIV_LEN = 129
        OUT_PIPE_ELEV_IN = 130
        OUT_PIPE_ELEV_OUT = 131
        OUT_PIPE_DSGNFCT = 132
        OUT_PIPE_DSGNFCT_LOSS = 133
        OUT_PIPE_DSGNFCT_HT = 134
        OUT_PIPE_SV_IN = 135
        OUT_PIPE_SV_OUT = 136
        OUT_PIPE_SV_AVG = 137
        OUT_PIPE_Q_ACC = 138
        OUT_PIPE_MDOT_ACC = 139
        OUT_PIPE_EGL_AVG = 140
        OUT_PIPE_HGL_AVG = 141
        OUT_PIPE_DPFC = 142
        OUT_PIPE_MODEL_STATUS = 143
        OUT_PIPE_SOLUTION_STATUS = 144
        OUT_PIPE_SPECIAL_COND = 145
        OUT_PIPE_SUBMERGENCE_IN = 146
        OUT_PIPE_SUBMERGENCE_OUT = 147
        OUT_PIPE_DEPTH_IN = 148
        OUT_PIPE_DEPTH_OUT = 149
        OUT_PIPE_SUBMERGENCE_IN_MARGIN = 150
        OUT_PIPE_SUBMERGENCE_OUT_MARGIN = 151
        OUT_PIPE_DT = 152
        OUT_PIPE_SCALE_FACTOR = 153
        OUT_PIPE_FLUID_VOL = 154
        OUT_PIPE_HEDSTROM_NUMBER = 155
        OUT_PIPE_WAVESPEED = 156
        OUT_PIPE_PAMBIENT_IN = 157
        OUT_PIPE_PAMBIENT_OUT = 158
        OUT_PIPE_ADJ_RESISTANCE = 159
        OUT_PIPE_PMAX_GAGE = 160
        OUT_PIPE_PMIN_GAGE = 161
        OUT_PIPE_COMMUNICATION_TIME = 162
        OUT_PIPE_EFF_HAZEN_WILLIAMS = 163
        OUT_PIPE_VP_MARGIN_MIN = 164
        OUT_PIPE_TOUTERSURF_IN = 165
        OUT_PIPE_TOUTERSURF_OUT = 166
        OUT_PIPE_TOUTERSURF_AVG = 167
        OUT_PIPE_HCONV_EXT = 168
        OUT_PIPE_ORIG_SIZE = 169
        OUT_PIPE_ORIG_SCH = 170
        OUT_PIPE_ORIG_COST = 171
        OUT_PIPE_R_TOTAL = 172
        OUT_PIPE_REYNOLDS_CRITICAL_HB = 173
        OUT_PIPE_FLUID_MASS = 174
        OUT_PIPE_NONNEWTONIAN_CORRECTION = 175
        OUT_PIPE_NONNEWTONIAN_WASAPPLIED = 176
        OUT_PIPE_STP_DENSITY = 177
        OUT_PIPE_NORMAL_DENSITY = 178
        OUT_PIPE_NU_IN = 179
        OUT_PIPE_NU_OUT = 180
        OUT_PIPE_NU_EXT_IN = 181
        OUT_PIPE_NU_EXT_OUT = 182
        OUT_PIPE_PR_EXT_IN = 183
        OUT_PIPE_PR_EXT_OUT = 184
        OUT_PIPE_GR_EXT_IN = 185
        OUT_PIPE_GR_EXT_OUT = 186
        OUT_PIPE_RA_EXT_IN = 187
        OUT_PIPE_RA_EXT_OUT = 188
        OUT_PIPE_RN_EXT_IN = 189
        OUT_PIPE_RN_EXT_OUT = 190
        OUT_PIPE_DPIN_ARRAY = 191
        OUT_PIPE_DPOUT_ARRAY = 192
        OUT_PIPE_KPIPEIN_ARRAY = 193
        OUT_PIPE_KPIPEOUT_ARRAY = 194
        OUT_PIPE_RG_IN = 195
        OUT_PIPE_RG_OUT = 196
        OUT_PIPE_MODIFIEDWAVESPEED = 197
        OUT_PIPE_FILLINGDRAINING_STATE = 198
    End Enum

    Friend Enum PipeSpecialParameters
        Name = 1
        Number = 2
        Size = 3
        TypeSchedule = 4
        Symbols = 5
    End Enum

    Friend Enum PopUpConstants
        popupSelectData = 0
        popupGlobalEdit = 1
        popupAllData = 2
    End Enum

    Friend Enum PowerTypeEnum
        TYPE_EFFICIENCY = 0
        TYPE_POWER = 1
        PowerTypeMax = 1
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        powertypeANSIPower = 2
    End Enum

    Friend Enum PressureAmbientLocationEnum
        UsePipeIndex = 0
        UseElevation = 1
    End Enum

    Friend Enum PressureTypeEnum
        TYPE_HGL = 0
        TYPE_PRESSURE = 1
        TYPE_NPSH = 2
        TYPE_NPSP = 3
        TYPE_JM = 4
        TYPE_HEAD_GRADIENT = 5
        TYPE_PRESSURE_GRADIENT = 6
        TYPE_SHEARSTRESS_TAU = 7
        TYPE_COMPRESSION_RATIO = 8
        TYPE_COMPRESSOR_MAP = 9
        PressureTypeMax = 9
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        pressuretypeHeadAsPressure = 10
        pressuretypePressurewithBackPress = 11
        pressuretypeDelP = 12
        RefInletConditions = 13
        PowerTypeAFDD = 14
        PressureTypeTotal = 15
        PressureTypeStatic = 16
        IsAbsolutePressure = 17
        PressureTypeDirect = 18
        Stagnation = 19
        [Static] = 20
        Unspecified = 21
        PRESSTYPE_ABSOL = 22
        PRESSTYPE_RELATIVE = 23
        StaticPressure = 24
        StagnationPressure = 25
    End Enum

    Friend Enum PrimaryWindowEnum
        MDI_WINDOW = 0
        WORKSPACE_WINDOW = 1
        MODEL_DATA_WINDOW = 2
        OUTPUT_WINDOW = 3
        GRAPH_RESULTS_WINDOW = 4
        VISUAL_REPORT_WINDOW = 5
        SIZING_WINDOW = 6
    End Enum

    Friend Enum PumpCtrlTypeEnum
        PumpCtrlTypeNone = 0
        PumpCtrlTypeVolFlow = 1
        PumpCtrlTypeMassFlow = 2
        PumpCtrlTypeHeadDischarge = 3
        PumpCtrlTypePressureDischarge = 4
        PumpCtrlTypeHeadSuction = 5
        PumpCtrlTypePressureSuction = 6
        PumpCtrlTypePressureRatio = 7
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        ctrlNone = 8
        None = 9
    End Enum

    Friend Enum PumpExceedCtrlEnum
        PumpExceedCtrlAlways = 0
        PumpExceedCtrlAbove = 1
        PumpExceedCtrlBelow = 2
    End Enum

    Friend Enum PumpFourQuadModelEnum
        PumpFourQuadModelUser = 0
        PumpFourQuadModelSpeed01800 = 1
        PumpFourQuadModelSpeed07600 = 2
        PumpFourQuadModelSpeed13500 = 3
        PumpFourQuadModelSpeed00810 = 4
        PumpFourQuadModelSpeed01500 = 5
        PumpFourQuadModelSpeed01140 = 6
        PumpFourQuadModelSpeed01320 = 7
        PumpFourQuadModelSpeed01490 = 8
        PumpFourQuadModelSpeed01565 = 9
        PumpFourQuadModelSpeed01935 = 10
        PumpFourQuadModelSpeed04400 = 11
        PumpFourQuadModelSpeed02160 = 12
        PumpFourQuadModelSpeed03300 = 13
        PumpFourQuadModelSpeed03725 = 14
        PumpFourQuadModelSpeed03940 = 15
        PumpFourQuadModelSpeed05000 = 16
        PumpFourQuadModelSpeed05200 = 17
        PumpFourQuadModelSpeed06340 = 18
        PumpFourQuadModelSpeed06790 = 19
        PumpFourQuadModelSpeed06940 = 20
        PumpFourQuadModelSpeed08760 = 21
        PumpFourQuadModelSpeed01030 = 22
        PumpFourQuadModelSpeed01700 = 23
        PumpFourQuadModelSpeed05420 = 24
        PumpFourQuadModelSpeed10800 = 25
        PumpFourQuadModelSpeed13500_Ayder = 26
        PumpFourQuadModelMax = 26
    End Enum

    Friend Enum PumpOperationEnum
        PumpOperationNormal = 0
        PumpOperationTripped = 1
        PumpOperationStartup = 2
        PumpOperationMax = 2
    End Enum

    Friend Enum PumpTransientModelEnum
        PumpTransientModelNone = 0
        PumpTransientModelNoInertia = 1
        PumpTransientModelTripInertiaNoBackflow = 2
        PumpTransientModelTripInertiaFourQuad = 3
        PumpTransientModelStartFourQuadKnownSpeed = 4
        PumpTransientModelStartInertiaNoBackflow = 5
        PumpTransientModelStartFourQuadKnownTorque = 6
        PumpTransientModelFourQuadNoTransient = 7
        PumpTransientModelMax = 7
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        TransientPDMotorDriven = 8
        TransientMeasuredData = 9
        TransientIdealPresAndGate = 10
        TransientMotorDrivenAsynchDirect = 11
        TransientMotorDrivenSynchDirect = 12
    End Enum

    Friend Enum PumpTypeEnum
        PumpTypeCurve = 0
        PumpTypeVolFlow = 1
        PumpTypeMassFlow = 2
        PumpTypeFixedHeadRise = 3
        PumpTypeFixedPressureRise = 4
        PumpTypeFixedCompressionRatio = 5
        PumpTypeReciprocatingCompressor = 6
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        Pump_Centrifugal = 7
        UndefinedType = 8
        CompressorPumpReversed = 9
    End Enum

    Public Structure RECT
        Public Left_Renamed As Integer
        Public Top As Integer
        Public Right_Renamed As Integer
        Public Bottom As Integer
    End Structure

    Public Structure RECT_SINGLE
        Public Leftr As Single
        Public Topr As Single
        Public Rightr As Single
        Public Bottomr As Single
    End Structure

    Friend Enum SendToEnum
        SendToPrinter = 0
        SendToPDF = 1
    End Enum

    Friend Enum SlurryDerateMethodEnum
        SlurryDerateMethodNone = 0
        SlurryDerateMethodHI = 1
        SlurryDerateMethodWarman = 2
        SlurryDerateMethodUser = 3
        SlurryDerateMethod4CMHI = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        slurryderatemethodBarske = 5
        slurryderatemethodGodleskiEtAl = 6
        slurryderatemethodReviewBased = 7
    End Enum

    Friend Enum SlurryFlowTypeEnum
        SlurryFlowTypeSlurry = 0
        SlurryFlowTypeSolids = 1
        SlurryFlowTypeLiquid = 2
    End Enum

    Friend Enum SlurryOutputEnum
        slurryoutName = 1
        slurryoutCv = 2
        slurryoutCm = 3
        slurryoutRhoMix = 4
        slurryoutRhoSolid = 5
        slurryoutRhoFluid = 6
        slurryoutIw = 7
        slurryoutIm = 8
        slurryoutJm = 9
        slurryoutViscMix = 10
        slurryoutViscFluid = 11
        slurryoutV50 = 12
        slurryoutVt50 = 13
        slurryoutVsm50 = 14
        slurryoutM = 15
        slurryoutd50 = 16
        slurryoutd85 = 17
        slurryoutPipeDia = 18
        slurryoutdHw = 19
        slurryoutdHm = 20
        slurryoutdPw = 21
        slurryoutdPm = 22
        slurryoutVelocity = 23
        slurryoutMdot = 24
        slurryoutMdotSolids = 25
        slurryoutMdotLiquid = 26
        slurryoutQ = 27
        slurryoutQSolids = 28
        slurryoutQLiquid = 29
        slurryoutChw = 30
        slurryoutAngle = 31
        slurryoutRe = 32
        slurryoutDeliveredSolids = 33
        slurryoutFm = 34
        slurryoutFw = 35
        slurryoutImIw_SmSw = 36
        slurryoutImIw = 37
        slurryoutVsmRatio = 38
        slurryoutSEC = 39
        slurryoutVMin = 40
        slurryoutImMin = 41
        slurryoutQMin = 42
        slurryoutMdotMin = 43
        slurryoutVStandard = 44
        slurryoutJmStandard = 45
        slurryoutQStandard = 46
        slurryoutMdotStandard = 47
        slurryoutVs = 48
        slurryoutVsRatio = 49
        slurryoutBetaAngle = 50
        slurryoutV1 = 51
        slurryoutV2 = 52
        slurryoutXf = 53
        slurryoutXp = 54
        slurryoutXh = 55
        slurryoutXs = 56
        slurryouti1 = 57
        slurryouti2 = 58
        slurryouti3 = 59
        slurryouti4 = 60
        slurryoutj1 = 61
        slurryoutj2 = 62
        slurryoutj3 = 63
        slurryoutj4 = 64
        slurryoutdPm1 = 65
        slurryoutdPm2 = 66
        slurryoutdPm3 = 67
        slurryoutdPm4 = 68
        slurryoutV50h = 69
        slurryoutV50s = 70
        slurryoutVsmh = 71
        slurryoutVsms = 72
        slurryoutd50p = 73
        slurryoutd50h = 74
        slurryoutd50s = 75
        slurryoutds = 76
        slurryoutCCA = 77
        slurryoutCCA95 = 78
        slurryoutHomogeneousCv = 79
        slurryoutHeterogeneousCv = 80
        slurryoutHomogeneousDensity = 81
        slurryoutHomogeneousViscosity = 82
        slurryoutHomogeneousfriction = 83
        slurryoutHomogeneousi = 84
        slurryoutHeterogeneousi = 85
        slurryoutd95 = 86
        slurryouttau = 87
        slurryoutHe = 88
        slurryoutdHwfrictional = 89
        slurryoutdHmfrictional = 90
    End Enum

    Friend Enum SolutionStageEnum
        SolverInitialized = 0
        SolverRunning = 1
        ContinousSizing = 2
        DiscreteSizing = 3
        TransientInitialized = 4
        TransientSettlingAndSectioning = 5
        TransientRunning = 6
        TransientComplete = 7
        SolutionComplete = 8
        SolutionError = 9
        SolutionTerminated = 10
    End Enum

    Friend Enum SolverMethodEnum
        SolverMethodMachMarch = 2
        SolverMethodLengthMarch = 3
        SolverMethodMachMarchHybrid = 4
        SolverMethodLengthMarchHybrid = 5
        SolverMethodAdiabatic = 6
        SolverMethodIsothermal = 7
        SolverMethodMOC = 8
    End Enum

    Friend Enum SpecCondEnum
        SPECIAL_NOTUSED = -1
        SPECIAL_NONE = 0
        SPECIAL_CLOSED = 1
        SPECIAL_OPEN = 2
        SPECIAL_CLOSED1 = 3
        SPECIAL_CLOSED2 = 4
        SPECIAL_IGNORE = 5
        SPECIAL_OPEN_NEVER_CONTROL = 6
        SPECIAL_NO_INFLOW = 7
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        SPECIAL_BLOCKED = 8
    End Enum

    Friend Enum StagStaticTypeEnum
        StagnationType = 0
        StaticType = 1
    End Enum

    Friend Enum StateModelEnum
        StateModelZConstant = 2
        StateModelIdealGas = 3
        StateModelRedlichKwong = 5
        StateModelThreeParameter = 6
        StateModelTable = 7
        StateModelSteamTables = 8
        StateModelChempak = 9
        StateModelRefProp = 10
        StateModelSoaveRedlichKwong = 11
        StateModelPengRobinson = 12
    End Enum

    Friend Structure StoredWarningStruct
        Friend WarningLevel As Output_Mod.warninglevelEnum
        Friend LangGroup As LangGroupEnum
        Friend MsgString As String
        Friend ObjType As ComponentData.objtypesEnum
        Friend ObjIndex As Integer
        Friend NumVals As Integer
        Friend XReplace As String
        Friend YReplace As String
        Friend ZReplace As String
        Friend AReplace As String
    End Structure

    Friend Enum SubmergedPumpSurfaceTypeEnum
        Head = 0
        Pressure = 1
        SurfaceConditions = 2
    End Enum

    Friend Enum TVSimpleTypeEnum
        ModifiedSwamee_CB4_Method = 0
        ModifiedSwamee_Fast_Method = 1
        Haaland_Fast_Method = 2
        Swamee_Fast_Method = 3
        Haaland_Newton = 4
    End Enum

    Friend Enum TankKnownEnum
        TankKnownLiquidLevelAndPressure = 0
        TankKnownSurfacePressureOnly = 1
        TankKnownLiquidLevelOnly = 2
    End Enum

    Friend Enum TankTypeEnum
        TankTypeInfinite = 0
        TankTypeFiniteOpen = 1
        TankTypeFiniteClosed = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        tanktypeFiniteClosedPressurized = 3
        flowSourceTank = 4
    End Enum

    Friend Enum TemperatureTypeEnum
        TYPE_TEMPERATURE = 0
        TYPE_ENTHALPY = 1
        TemperatureTypeMax = 1
    End Enum

    Friend Enum TraceTypeEnum
        Flux = 0
        PowerAndNumberTurns = 1
    End Enum

    Friend Enum TransObjTypeEnum
        TransObjTypePipe = 0
        TransObjTypeJct = 1
        TransObjTypePump = 2
        TransObjTypeValve = 3
        TransObjTypeHex = 4
        TransObjTypeTank = 5
        TransObjTypeVariable = 6
        TransObjTypeGoal = 7
        TransObjTypeOptPipe = 8
        TransObjTypeOptPump = 9
        TransObjTypeOptCV = 10
        TransObjTypeOptGenJct = 11
        TransObjTypePipeCostReport = 12
        TransObjTypeJctCostReport = 13
        TransObjTypeAddLossCostReport = 14
        TransObjTypeChempakIR = 15
        TransObjTypeFluidPipeInfo = 16
        TransObjTypeFluidJctInfo = 17
        TransObjTypeSlurry = 18
        TransObjTypePipeHT = 19
    End Enum

    Friend Enum TransientTypeEnum
        TransientTypeAbsTime = 0
        TransientTypeSingleEvent = 1
        TransientTypeDualEventCyclic = 2
        TransientTypeDualEventSequential = 3
    End Enum

    Friend Enum TurbineTransientModelEnum
        TurbineTransientModelNone = 0
        TurbineTransientModelTrip = 1
        TurbineTransientModelStart = 2
        TurbineTransientModelNormal = 3
        TurbineTransientModelMax = 3
    End Enum

    Friend Enum WeirEquationEnum
        KindsvaterCarter = 0
        Francis = 1
    End Enum

    Friend Enum WeirTypeEnum
        RectangularSharp = 0
        VNotchSharp = 1
        Cipolletti = 2
        BroadCrested = 3
    End Enum

    Friend Enum aftHASPErrorEnum
        aftHASPErrorNone = 0
        aftHASPErrorCannotFindKey = 1
        aftHASPErrorLoginFailed = 2
        aftHASPErrorFeatureNotAvailable = 3
        aftHASPErrorWrongVersion = 4
        aftHASPErrorInvalidEncrypt = 5
        aftHASPErrorCannotGetKeyInfo = 6
        aftHASPErrorCannotParseXMLData = 7
        aftHASPErrorKeyIDMismatch = 8
        aftHASPErrorGeneralKeyReading = 9
        aftHASPErrorInactiveKey = 10
        aftHASPErrorAlreadyRunning = 11
        aftHASPErrorKeyIDInvalid = 12
        aftHASPErrorKeyWiped = 13
        aftHASPErrorNoUsers = 14
        aftHASPErrorInUse = 15
        aftHASPErrorNoInteropDLL = 16
    End Enum

    Friend Enum aftHASPKeyType
        aftHASPKeyTypeMax = 0
        aftHASPKeyTypeNet10 = 1
        aftHASPKeyTypeNet50 = 2
        aftHASPKeyTypeNet250 = 3
        aftHASPKeyTypeTime = 4
    End Enum

    Friend Enum alternateLossMethodEnum
        alternateLossMethodNone = 0
        alternateLossMethod3K = 1
        alternateLossMethodEquivLength_English = 2
        alternateLossMethodEquivLength_Metric = 3
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        alternateLossMethodEquivLength = 4
        alternateLossMethodEquivLengthAlt = 5
        alternateLossMethodBaldwin = 6
        alternateLossMethodIdelchik = 7
    End Enum

    Friend Enum analysisTypeEnum
        analysisTypeSteady = 1
        analysisTypeTransientXTS = 2
        analysisTypeTransientWH = 3
        analysisTypeSteadyMOC = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        analysisTimeSeries = 5
        analysisTransient = 6
        analysisTypeTransientSimple = 7
        SS_TRAN_ANALYSIS = 8
    End Enum

    Friend Enum annotateEnums
        annotateNone = 0
        annotateStart = 1
        annotateMouseDown = 2
        annotateSelected = 3
        annotateMove = 4
        annotateGroup = 5
        annotateResize = 6
        annotateRefresh = 7
    End Enum

    ''' <summary>
    ''' The values are not contiguous (1, 6 to 9, 11, 12, 16, 18, 20). An array indexed by them must
    ''' be sized to 20.
    ''' </summary>
    Friend Enum appNumbers
        appNumberCurrent = 0
        appNumberFathom = 1
        appNumberArrow = 6
        appNumberEUS = 7
        appNumberStmCalc = 8
        appNumberImpulse = 9
        appNumberMercury = 11
        appNumberCPViewer = 12
        appNumberTitan = 16
        appNumberPSIM = 18
        appNumberXStream = 20
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        appNumberXStean = 21
        appNumberResource = 22
        appNumberClassic = 23
        appNumberChamber = 24
        appNumberPropertyTableXlsx = 25
        appNumberMultiFlash = 26
    End Enum

    Friend Enum aps_ans_sizingmodeEnum
        aps_ans_sizingmodeUnavailable = 0
        aps_ans_sizingmodeNone = 1
        aps_ans_sizingmodePipeline = 2
        aps_ans_sizingmodeNetwork = 3
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        aps_ans_sizingmodeAlternative = 4
    End Enum

    Friend Enum backupEnum
        backupPipes = 0
        backupJunctions = 1
        backupPipesAndJunctions = 2
    End Enum

    Friend Enum btnStateEnum
        btnStateUp = 0
        btnStateDown = 1
    End Enum

    Friend Enum cavitationModelEnum
        cavitationModelNone = 0
        cavitationModelDVCM = 1
        cavitationModelDGCM = 2
        cavitationModelFillingDraining = 3
    End Enum

    Friend Enum checkvalveFluidMassType
        Calculated = 0
        User = 1
        None = 2
    End Enum

    Friend Enum checkvalvePerformanceDataType
        NonDimensional = 0
        Dimensional = 1
        UserDefined = 2
    End Enum

    Friend Enum checkvalvedynperfDataSource
        TMovingBall = 0
        TNozzleWeak = 1
        TNozzleStrong = 2
        TSplitDiscWeak = 3
        TSplitDiscStrong = 4
        TSwing = 5
        BSwing = 6
        BResilientHinge = 7
        BResilientHingeWithSpring = 8
        BSilent = 9
        BDualDisc = 10
        BTiltedDisc = 11
        BBall = 12
        UserDefined = 13
        MaxType = 13
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        TurbulenceCoeff = 14
        FailModeFullOpen = 15
    End Enum

    Public Enum chempakStatusEnum
        chempakUnavailable = 0
        chempakLoaded = 1
        chempakNotNeeded = 2
        ' The status a failed Chempak licence leaves (CheckChempakAvailability sets 0), which the
        ' load warning it names tests for (Scenario.LoadScenario.vb:109; SolveMod.StartSolver.vb:65 tests 0).
        ChempakStatusUnkown = 0
    End Enum

    Friend Enum copylevelCopyMeFromDataLevel
        copylevelAll = 0
        copylevelNoPipeUpdate = 1
        copylevelNoPipes = 2
        copylevelNoPipesOrNumber = 3
        copylevelMorph = 4
        copylevelDataOnly = 5
        copylevelCurveFitOnly = 6
        copylevelPumpCurveFitOnly = 7
        copylevelJctSpecificOnly = 8
        copylevelCostInfoOnly = 9
    End Enum

    Friend Enum copyproStateEnum
        copyproStateNotValid = 0
        copyproStateUnknown = 1
        copyproStateRequested = 2
        copyproStateNotAvailable = 3
        copyproStateNotCheckedOut = 4
        copyproStateCheckedOut = 5
    End Enum

    Friend Enum costcalcmodeEnum
        costcalcDoNotCalc = 0
        costcalcPumpEnergy = 1
        costcalcFullCost = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        costcalcmodeOff = 3
        costcalcSizeAndCalc = 4
        costcalcOnlyCalc = 5
    End Enum

    Friend Enum costreportOutputEnum
        costreportObjType = 1
        costreportObjName = 2
        costreportMaterial = 10
        costreportInstallation = 11
        costreportNonRecurSubTot = 12
        costreportMaintenance = 13
        costreportDowntime = 14
        costreportOperation = 15
        costreportRecurSubTot = 16
        costreportObjectTot = 17
        costreportFlowVolume = 20
        costreportInnerSurface = 21
        costreportPipeWeight = 22
        costreportPipeFluidWeight = 23
    End Enum

    Friend Enum curvefittypeEnums
        curvefittypeLog10Func = -7
        curvefittypeViscosityFunc = -6
        curvefittypeVaporPressFunc = -5
        curvefittypeSpecialValve = -4
        curvefittypePolynomialFluid = -3
        curvefittypeVariableK = -2
        curvefittypeNPSHVarSpeed = -1
        curvefittypeConstant = 0
        curvefittypePolynomial = 1
        curvefittypeXYInterpolation = 2
        ''' <summary>
        ''' One above the highest named fit type, XYInterpolation (2). The special fits take
        ''' negative values below curvefittypeConstant.
        ''' </summary>
        curvefittypeLast = 3
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        curvefittypePower = 4
        curvefit = 5
        curvefittypeRationalPolynomial = 6
        curvefittypeRawData = 7
        curvefittypePumpHead = 8
    End Enum

    Friend Enum customjctstatusEnum
        customjctstatusOK = 0
        customjctstatusDataChanged = 1
        customjctstatusNotInDatabase = 2
    End Enum

    Friend Enum cvFailSetting
        cvFailClosed = -1
        cvFailOpenAlways = 0
        cvFailOpenIfPositive = 1
        cvFailNever = 2
    End Enum

    Friend Enum cvStateEnum
        cvStateControlling = 0
        cvStateFailedOpen = 1
        cvStateFailedClosed = 2
        cvStateFailedNever = 3
        cvStateOpeningTowardsFailure = 4
        cvStateClosingTowardsFailure = 5
        cvStateOpeningTowardsControl = 6
        cvStateClosingTowardsControl = 7
        cvStateFailedOpenPermanent = 8
        cvStateFailedClosedPermanent = 9
        cvStateCvTrasnsientAfterControl = 10
        ''' <summary>
        ''' cvStateMax (10) is below cvStateOverrideControl (11), so a loop up to cvStateMax never
        ''' reaches the override state.
        ''' </summary>
        cvStateMax = 10
        cvStateOverrideControl = 11
    End Enum

    Friend Enum cvoverrideFunctionEnum
        cvoverrideFunctionNone = 0
        cvoverrideFunctionLowInletPressure = 1
        cvoverrideFunctionHighOutletPressure = 2
        cvoverrideFunctionHighFlow = 3
    End Enum

    Friend Enum cvoverrideStateEnum
        cvoverrideStateNormal = 0
        cvoverrideStateOverrideActive = 1
    End Enum

    Friend Enum darby3KLossTypeElbowEnum
        darby3KLossTypeElbow90ThreadedStandard = 0
        darby3KLossTypeElbow90ThreadedLongRadius = 1
        darby3KLossTypeElbow90FlangedWeldedRD1 = 2
        darby3KLossTypeElbow90FlangedWeldedRD2 = 3
        darby3KLossTypeElbow90FlangedWeldedRD4 = 4
        darby3KLossTypeElbow90FlangedWeldedRD6 = 5
        darby3KLossTypeElbow90Mitered1Weld = 6
        darby3KLossTypeElbow90Mitered2Welds = 7
        darby3KLossTypeElbow90Mitered3Welds = 8
        darby3KLossTypeElbow45ThreadedStandard = 9
        darby3KLossTypeElbow45LongRadius = 10
        darby3KLossTypeElbow45Mitered1Weld = 11
        darby3KLossTypeElbow45Mitered2Welds = 12
        darby3KLossTypeElbow180Threaded = 13
        darby3KLossTypeElbow180Flanged = 14
        darby3KLossTypeElbow180All = 15
        darby3KLossTypeElbowUser = 16
        darby3KLossTypeElbowMax = 16
    End Enum

    Friend Enum darby3KLossTypeValveEnum
        darby3KLossTypeValveAngle45Degrees = 0
        darby3KLossTypeValveAngle90Degrees = 1
        darby3KLossTypeValveGlobeStandard = 2
        darby3KLossTypeValvePlugBranch = 3
        darby3KLossTypeValvePlugStraight = 4
        darby3KLossTypeValvePlugThreeWay = 5
        darby3KLossTypeValveGate = 6
        darby3KLossTypeValveBall = 7
        darby3KLossTypeValveDiaphragm = 8
        darby3KLossTypeValveSwingCheck = 9
        darby3KLossTypeValveLiftCheck = 10
        darby3KLossTypeValveUser = 11
        darby3KLossTypeValveMax = 10
    End Enum

    Friend Enum datasourceEnum
        datasourceScenario = 1
        datasourceParent = 2
    End Enum

    Friend Enum diaChangeEnum
        diaInput = 0
        diaSolver = 1
        diaInputReduced = 2
        diaSolverReduced = 3
        diaANSSized = 4
        diaANSSizedReduced = 5
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        diaTrueDiameter = 6
    End Enum

    Friend Enum editEnum
        EditNone = 0
        EditCut = 1
        EditCopy = 2
        EditPasteCut = 3
        EditPasteCopy = 4
        EditDeleted = 5
        EditDuplicate = 6
        EditGO = 7
    End Enum

    Friend Enum elbowTypeEnum
        elbowTypeSmooth = 0
        elbowTypeStandard = 1
        elbowTypeMitre = 2
        elbowTypeUserSpecified = 3
        elbowType3K = 4
        elbowTypeEquivLength = 5
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        elbowMitered_Sharp = 6
    End Enum

    Friend Enum equivLengthFittingTypeEnum
        equivLengthFittingTypeElbow = 0
        equivLengthFittingTypeTee = 1
        equivLengthFittingTypeValve = 2
        equivLengthFittingTypeUserAdded = 3
    End Enum

    Friend Enum equivLengthLossTypeElbowEnum
        equivLengthLossTypeElbow45 = 0
        equivLengthLossTypeElbow90Standard = 1
        equivLengthLossTypeElbow90LR = 2
        equivLengthLossTypeElbowUser = 3
        equivLengthLossTypeElbowMax = 3
    End Enum

    Friend Enum equivLengthLossTypeTeeEnum
        equivLengthLossTypeTee90Branch = 0
        equivLengthLossTypeTeeMax = 0
    End Enum

    Friend Enum equivLengthLossTypeValveEnum
        equivLengthLossTypeValveButterfly = 0
        equivLengthLossTypeValveGate = 1
        equivLengthLossTypeValveSwingCheck = 2
        equivLengthLossTypeValveUser = 3
        equivLengthLossTypeValveMax = 2
        ' The user type: both branches that name these keep the user-entered lengths, as the
        ' code does for type 3 elsewhere (Valve.vb, Valve.CopyJctTypeDataFromGrid.vb).
        ELPUserValues = 3
        equivLengthLossTypeValveCalculateFromPipeData = 3
    End Enum

    Friend Enum eventEnum
        eventTime = 0
        eventStaticPressure = 1
        eventStagPressure = 2
        eventMassFlow = 3
        eventVolFlow = 4
        eventHGL = 5
        eventEGL = 6
        eventPumpSpeed = 7
        eventCheckValve = 8
        eventReliefValve = 9
        eventControlValve = 10
        eventJctDiffPress = 11
        eventJctDiffStagPress = 12
        eventJctDiffHGL = 13
        eventJctDiffEGL = 14
        eventPipeDiffPress = 15
        eventPipeDiffStagPress = 16
        eventPipeDiffHGL = 17
        eventPipeDiffEGL = 18
        eventSprayOutflow = 19
        eventReservoirGradeline = 20
        eventReservoirLiquidHeight = 21
        eventVelocity = 22
        eventTimeDiff = 23
        eventReservoirSurfacePressure = 24
        eventValvePercentOpen = 25
        eventSurgeTankGradeline = 26
        eventSurgeTankLiquidHeight = 27
        eventValveCv = 28
        eventValveKv = 29
        eventReservoirLiquidVolume = 30
        eventMultiCondition = 31
        eventGasAccumulatorLiquidHeight = 32
        eventReservoirTemperature = 33
        eventReservoirGasMass = 34
        eventEnumMax = 34
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        eventUnspecified = 35
        eventFluidFlow = 36
        eventUpstreamPressure = 37
        eventDownstreamPressure = 38
    End Enum

    Friend Enum eventStatusEnum
        eventStatusNotUsed = -1
        eventStatusInactive = 0
        eventStatusFirstEvent = 1
        eventStatusSecondEvent = 2
    End Enum

    Friend Enum fillingInterfaceTypeEnum
        fillingInterfaceTypePercentFull = 0
        fillingInterfaceTypeLength = 1
        fillingInterfaceTypeVolume = 2
    End Enum

    Friend Enum fluidPropertyTypeEnum
        fluidPropertyDensity = 0
        fluidPropertyViscosity = 1
        fluidPropertySpecificHeat = 2
        fluidPropertyConductivity = 3
        fluidPropertyVaporPressure = 4
        fluidPropertyBulkModulus = 5
        fluidPropertyRigidityCoef = 6
        fluidPropertyYieldStress = 7
        fluidPropertyEnthalpy = 8
        fluidPropertyDensityTable = 9
        fluidPropertyPowerLawK = 10
        fluidPropertyPowerLawN = 11
        fluidPropertyMax = 11
        ' SystemData.VariableProperties, read under this name in ComponentData.SystemPropertyParameters.vb:118: the codes of
        ' fluidVariablePropertiesEnum.
        ConstantProps = 0
        VariableProps = 1
        HeatXferSinglePhase = 2
        HeatXferMultiPhase = 3
        ' The enthalpy and density table columns (ColPropertyObjIndex = ePropID.EnthalpyTable,
        ' DensityTable, CurveFit_Form.FluidGridSetup.vb:241-262), read through CurveFitConstant.
        Pressure_EnthalpyProperty = fluidPropertyEnthalpy
        Pressure_DensityProperty = fluidPropertyDensityTable
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        fluidPropertyRank = 18
        fluidPropertyMagneticPolarization = 19
        fluidPropertyElectricPolarization = 20
    End Enum

    Friend Enum fluidVariablePropertiesEnum
        fluidVariablePropertiesConstant = 0
        fluidVariablePropertiesVariable = 1
        fluidVariablePropertiesHeatTransfer = 2
        fluidVariablePropertiesHeatTransferMultiFluid = 3
    End Enum

    Friend Enum forceAnalysisTypeEnum
        analysisTypeSpectrum = 1
        analysisTypeTimeHistory = 2
    End Enum

    Friend Enum forceExportFileTypeEnum
        forceExportFileTypeCAESARII = 0
        forceExportFileTypeTRIFLEX = 1
        forceExportFileTypeROHR2 = 2
        forceExportFileTypeAutoPIPE = 3
    End Enum

    Friend Enum fourquadratedconditionsOptions
        fourquadratedconditionsUseSteadyState = 0
        fourquadratedconditionsUseBEP = 1
        fourquadratedconditionsFourQuadInSteadyState = 2
    End Enum

    Friend Enum frictionModels
        frictionAbsolute = 0
        frictionRelative = 1
        frictionSmooth = 2
        frictionHW = 3
        frictionExplicit = 4
        frictionMIT = 5
        frictionMiller = 6
        Frictionless = 7
        frictionWeymouth = 8
        frictionPanhandle = 9
        frictionResistance = 10
    End Enum

    Friend Enum geEditGridComboBoxesEnum
        gePipeNoCombo = 0
        gePipeInitialFlowCombo = 1
        gePipeShowOnWorkspaceCombo = 2
        gePipeNotesCombo = 3
        gePipeDesignLimitsCombo = 4
        gePipeLossesCombo = 5
        gePipeConstraintsCombo = 6
        gePipeHTResistanceCombo = 7
        gePipeHTFluidInternalCombo = 8
        gePipeHTPipeWallCombo = 9
        gePipeHTExternalCombo = 10
        gePipeHTInsulation1Combo = 11
        gePipeHTInsulation2Combo = 12
        gePipeHTInsulation3Combo = 13
        gePipeCostDBCombo = 14
        gePipeHTExternalBuriedCombo = 15
        gePipeEditGridComboBoxesMax = 15
    End Enum

    Friend Enum geEditJctGridComboBoxesEnum
        geJctNoCombo = 0
        geJctShowOnWorkspaceCombo = 1
        geJctNotesCombo = 2
        geJctDesignLimitsCombo = 3
        geJctConstraintsCombo = 4
        geJctInitialPressureCombo = 5
        geJctCostDBCombo = 6
        geJctEnergyCostDBCombo = 7
        geJctInitialTemperatureCombo = 8
        geJctEditGridComboBoxesMax = 8
    End Enum

    Friend Enum geJctGridComboListEnum
        geJctGridComboReplace = 0
        geJctGridComboReplaceAll = 1
        geJctGridComboAdd = 2
        geJctGridComboUpdate = 3
        geJctGridComboRemove = 4
        geJctGridComboDivider = 5
        geJctMax = 5
    End Enum

    Friend Enum gePipeGridComboListEnum
        gePipeGridComboReplace = 0
        gePipeGridComboReplaceAll = 1
        gePipeGridComboAdd = 2
        gePipeGridComboUpdate = 3
        gePipeGridComboRemove = 4
        gePipeGridComboApply = 5
        gePipeGridComboApplyAll = 6
        gePipeGridComboUnapply = 7
        gePipeGridComboUnapplyAll = 8
        gePipeGridComboHTConvection = 9
        gePipeGridComboHTConductivity = 10
        gePipeGridComboHTThickness = 11
        gePipeGridComboHTAreaRatio = 12
        gePipeGridComboDivider = 13
        gePipeMax = 13
    End Enum

    Friend Enum gendebugEnum
        gendebugNone = 0
        gendebugSpecWinClose = 1
        gendebugFormUnload = 2
        gendebugSkipUnload = 3
        gendebugStatup = 4
        gendebugFileRedirect = 5
        gendebugHardKey = 6
        gendebugModelRun = 7
        gendebugSPPIDImport = 8
        gendebugJalbeliaProps = 9
        gendebugPipeSameAs = 10
        gendebugMatLib = 11
        gendebugTees = 12
        gendebugCPLoad = 13
        gendebugInterCancel = 14
        gendebugLanguage = 15
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        DebugJunctionSpecial1Flag = 16
    End Enum

    Friend Enum globalmultEnum
        globalmultPipeMaterial = 1
        globalmultPipeInstallation = 2
        globalmultPipeMaintenance = 3
        globalmultJctMaterial = 4
        globalmultJctInstallation = 5
        globalmultJctMaintenance = 6
        globalmultJctOperation_DEAD = 7
        globalmultAddLossMaterial = 8
        globalmultAddLossInstallation = 9
        globalmultAddLossMaintenance = 10
        globalmultMax = 10
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        globalmultPipeFrictionFact = 11
        ' Last multiplier of each grid row (pipe, junction, fittings/losses), the ends of the
        ' row loops in DBManager_Form and DBCreate_Cost_Form, whose grids have three cost columns.
        globalmultValveMaterial = 3
        globalmultJctShapeFlanged = 6
        globalmultAddLossTFG = 10
        globalmultPipeComp = 3
        globalmultJctComp = 6
        globalmultPipeComp_AddLoss = 10
    End Enum

    Friend Enum gridcellborderEnum
        gridcellborderTop = 0
        gridcellborderBottom = 1
        gridcellborderLeft = 2
        gridcellborderRight = 3
        gridcellborderOutline = 4
    End Enum

    Friend Enum gscAccessEnum
        gscAccessUnavailable = 0
        gscAccessUse = 1
        gscAccessIgnore = 2
    End Enum

    Friend Enum hexsumOutputEnum
        hexsumVolumeFlow = 1
        hexsumMassFlow = 2
        hexsumDP = 3
        hexsumDH = 4
        hexsumDToLoss = 5
        hexsumTOut = 6
        hexsumHeatRateIn = 7
        hexsumName = 8
        hexsumTubeVel = 9
        hexsumSecondFluidOutTemp = 10
        hexsumVolumeFlowAcc = 11
        hexsumMassFlowAcc = 12
        hexsumEnergyAcc = 13
        hexsumTIn = 14
        hexsumSecondFluidInTemp = 15
        hexsumThermalLink = 16
        hexsumLMTD = 17
        hexsumType = 18
        hexsumDPo = 19
        hexsumDTLoss = 20
        hexsumToOut = 21
        hexsumToIn = 22
        hexsumU = 23
        hexsumPrimaryConvectionCoefficient = 24
        hexsumSecondaryConvectionCoefficient = 25
    End Enum

    Friend Enum iconEnum
        iconSmall = 0
        iconnormal = 1
        iconLarge = 2
        iconBitmap64 = 3
    End Enum

    Friend Enum inertialEventStartupSpeedEnum
        startupSpeedShaft = 0
        startupSpeedRated = 1
        startupSpeedSynchronous = 2
    End Enum

    Friend Enum jctstatusEnum
        jctstatusOpen = 0
        jctstatusClosed = 1
        jctstatusInadequate = 2
        jctstatusOpening = 3
        jctstatusClosing = 4
        jctstatusMax = 4
    End Enum

    Friend Enum kSourceEnum
        kSourceUserSpecified = 0
        kSourceMSTDatabase = 1
        kSourceInsulationDatabase = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        ksExternalConvection = 3
    End Enum

    Friend Enum languageNames
        English = 0
        French = 1
        Spanish = 2
        German = 3
        Italian = 4
        Portuguese = 5
        Chinese = 6
        SpanishIberian = 7
        UserSpecified = 99
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        SpanishEuropean = 100
    End Enum

    Friend Enum logfileTypeEnum
        logfileApp = 0
        logfileChempak = 1
        logfileGSC = 2
        logfileXTS = 3
        logfileSSL = 4
        logfileAPS = 5
        logfileANS = 6
        logfilePFA = 7
    End Enum

    Public Enum lossModelEnum
        lossModelCraneSmthBend = -6
        lossModelKvsDdivfT = -5
        lossModelKvsD = -4
        lossModelKdivfT = -3
        lossModelFromTable = -2
        lossModelNone = -1
        lossModelSpecific = 0
        lossModelKConstant = 1
        lossModelKVariable = 2
        lossModelPolynomial = 3
        lossModelHexTubes = 4
        lossModelCvPolynomial = 5
        lossModelOpenPct_DEAD = 6
        lossModelKv_metric = 7
        lossModelKvPoly_metric = 8
        lossModelDarby3K = 9
        lossModelEquivLength = 10
        lossModelSwingCheckValveWithIntertia = 11
        lossModelCdA = 12
        lossModelReducedPort = 13
        lossModelCdInline = 14
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        lossModelCvArrowX = 15
        lossModelHL_Equation = 16
        lossModelResistance = 17
    End Enum

    Friend Enum magnitudeValueTypeEnum
        magnitudeGreaterThanOrEqualTo = 0
        magnitudeGreaterThan = 1
        magnitudeNoMinimum = 2
        ''' <summary>
        ''' The lower-bound and upper-bound names share 0, 1 and 2, so each number means "or equal",
        ''' "strict" or "no limit" on either side. ToString on such a value may show either name.
        ''' </summary>
        magnitudeEqualOrLessThan = 0
        magnitudeLessThan = 1
        magnitudeNoMaximum = 2
    End Enum

    ''' <summary>
    ''' Indexes into MaterialIcons as filled by SetMaterialIconImages.
    ''' </summary>
    Friend Enum materialimageEnum
        imageMaster = 0
        imageMaterialAFT = 1
        imageMaterialNetwork = 2
        imageMaterialUser = 3
        imageSizeAFT = 4
        imageSizeNetwork = 5
        imageSizeUser = 6
        imageTypeAFT = 7
        imageTypeNetwork = 8
        imageTypeUser = 9
    End Enum

    Friend Enum mtrxEnum
        mtrxGaussElim = 0
        mtrxGaussElimWithPivoting = 1
        mtrxLUDecomp = 2
    End Enum

    Friend Enum nonNewtConsts
        nonNewtPipeAddLoss = 1
        nonNewtJctK = 2
        nonNewtJctSpecial = 3
        nonNewtJctPolys = 4
    End Enum

    Friend Enum operatorEnum
        operatorGreaterThan = 0
        operatorGreaterThanEqual = 1
        operatorEqualTo = 2
        operatorLessThanEqual = 3
        operatorLessThan = 4
        ''' <summary>
        ''' operatorStateLast (4) ends the comparison operators; operatorStateEqual (5) lies outside
        ''' that range.
        ''' </summary>
        operatorStateLast = 4
        operatorStateEqual = 5
    End Enum

    Friend Enum optSummaryEnum
        optSummaryConstraints = 0
        optSummaryRangeSets = 1
        optSummaryLinking = 2
        optSummaryCostDatabases = 3
    End Enum

    Friend Enum optlevelEnum
        optlevelJctNA = -1
        optlevelNone = 0
        optlevelDependentDesignCase = 1
        optlevelCostReportOnly = 2
        optlevelCostInObjective = 3
        optlevelContinous = 4
        optlevelDiscrete = 5
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        optlevelAll = 5 ' a sized pipe: OptimizeFlag 5 (SizingCostAssignments_UC, ActionSet undo)
        optlevelSizingVariable = 7
        optlevelConstant = 8
        optlevelSizingLocked = 9
        optlevelDiameterMaterialInstallAndMaint = 5 ' a sized pipe, as optlevelAll
        optlevelDiameterMaterial = 11
        optLevelContinuousConstrained = 12
        optLevelContinuousUnconstrained = 13
        optlevelSize = 14
        optlevelSizeAndCost = 15
        optlevelUse = 16
        optlevelFullAnalysis = 17
    End Enum

    Friend Enum optobjCostTypeEnum
        optobjCostTypeMaterial = 1
        optobjCostTypeInstallation = 2
        optobjCostTypeMaintenance = 3
        optobjCostTypeDowntime = 4
        optobjCostTypeOperation = 9
        optobjCostTypeMaxMonetary = 3
        optobjCostTypeFlowVolume = 11
        optobjCostTypeInnerSurface = 12
        optobjCostTypePipeWeight = 13
        optobjCostTypePipeFluidWeight = 14
        optobjCostTypeMaxEngineering = 13
        optobjCostTypeLastValue = 14
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        optobjCostType_System_Removal_Rate = 15
        optobjCostTypeCapital = 16
        optobjCostTypeSalvage = 17
        optobjCostTypeOperating = 18
        objCostJnct = 19
        objCostAddLoss = 20
        objCostMinorLoss = 21
        optobjCoCapital = 22
        optobjCoConstruct = 23
        optobjCoOperateMaintain = 24
        optobjCostTypeSystem = 25
        optobjCostTypeManufacturing = 26
    End Enum

    Friend Enum outgroupEnum
        outgroupPressure = 1
        outgroupFlow = 2
        outgroupTemp = 3
        outgroupEnthalpy = 4
        outgroupDensity = 5
        outgroupEntropy = 6
        outgroupTransport = 7
        outgroupFluid = 8
        outgroupGeometry = 9
        outgroupThermal = 10
        outgroupOptimization = 11
        outgroupOther = 12
    End Enum

    Friend Enum outputControlTypeEnum
        outputControlTypeText = 0
        outputControlTypeList = 1
        outputControlTypeGrid = 2
    End Enum

    Friend Enum paramValEnum
        paramValMaxMin = 0
        paramValMax = 1
        paramValMin = 2
        paramValTime = 3
        paramValAnimateOutfile = 4
        paramValAnimateSolver = 5
        paramValSteadyState = 6
        paramValDesignAlertMax = 7
        paramValDesignAlertMin = 8
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        paramValAbsoluteMax = 9
        paramValAbsoluteMin = 10
        PARAM_Time = 11
        PARAM_ANIMATION = 12
        PARAM_ISOVAL = 13
        PARAM_PROFILE = 14
    End Enum

    Friend Enum paramValGradelineEnum
        None = 0
        Elevation = 1
        HGLMax = 2
        HGLMin = 3
        EGLMax = 4
        EGLMin = 5
        HGLAnimateOutfile = 6
        HGLAnimateSolver = 7
        EGLAnimateOutfile = 8
        EGLAnimateSolver = 9
        EGLSteadyState = 10
        HGLSteadyState = 11
        EGLDesignAlertMax = 12
        HGLDesignAlertMax = 13
        EGLDesignAlertMin = 14
        HGLDesignAlertMin = 15
    End Enum

    Friend Enum pdflowratetypeenum
        Steady = 0
        PeriodicSimple = 1
        PeriodicDetailed = 2
        ReciprocatingCompressor = 3
    End Enum

    Friend Enum pdpumpAccHeadErrors
        MultipleInflows = -3
        SubmergedPump = -2
        GeneralError = -1
        NoError = 0
    End Enum

    Friend Enum pdpumpAccHeadFluidType
        UserDefined = 0
        HotWater = 1
        HotOil = 2
        MaxValue = 2
    End Enum

    Friend Enum pdpumpAccHeadPumpType
        UserDefined = 0
        Simplex_Single = 1
        Simplex_Double = 2
        Duplex_Single = 3
        Duplex_Double = 4
        Triplex = 5
        Quintuplex = 6
        Septuplex = 7
        Nonuplex = 8
        MaxValue = 8
    End Enum

    Friend Enum pfaAccessEnum
        pfaAccessUnavailable = 0
        pfaAccessUse = 1
        pfaAccessIgnore = 2
    End Enum

    Friend Enum pipeExtConvFluidEnum
        Air = 0
        Water = 1
        Other = 2
    End Enum

    Friend Enum pipeExtConvectionEnum
        ForcedConvection = 0
        FreeConvectionHoriz = 1
        FreeConvectionVert = 2
        pipeExtConvectionLast = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        FreeConvection = 3
        UserSpecified = 4
    End Enum

    Friend Enum pipeInsulationPropertyEnum
        pipeInsulationPropertyDensity = 0
        pipeInsulationPropertyConductivity = 1
        pipeInsulationPropertySpecificHeat = 2
        pipeInsulationMax = 2
    End Enum

    Friend Enum pipeInsulationType
        pipeInsulationNone = 0
        pipeInsulationExternal = 1
        pipeInsulationInternal = 2
    End Enum

    Friend Enum pipeIntConvectionEnum
        pipeIntConvectionDittusBoelter = 0
        pipeIntConvectionGnielinski = 1
        pipeIntConvectionLast = 1
    End Enum

    Friend Enum pipeMaterialDensityEnum
        pipeMaterialTypeDensity = 0
        pipeMaterialTypeWeightPerLength = 1
    End Enum

    Friend Enum pipeMaterialPropertyEnum
        pipeMaterialPropertyDensity = 0
        pipeMaterialPropertyConductivity = 1
        pipeMaterialPropertySpecificHeat = 2
        pipeMaterialPropertyBulkModulus = 3
        pipeMaterialPropertyPoissonRatio = 4
        pipeMaterialMax = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        pipeMaterialPropertyViscosity = 5
        pipeMaterialPropertyVaporPressure = 6
        pipeMaterialPropertySurfaceTension = 7
        pipeMaterialPropertyF_Theta = 8
    End Enum

    Friend Enum pipeResistanceTypeEnum
        pipeResistanceRadial = 0
        pipeResistanceLinear = 1
    End Enum

    Friend Enum pipeRestraintEnum
        pipeRestraintUserSpecified = 0
        pipeRestraintThinAnchorUp = 1
        pipeRestraintThinAnchorThrough = 2
        pipeRestraintThinExpansions = 3
        pipeRestraintThickAnchorUp = 4
        pipeRestraintThickAnchorThrough = 5
        pipeRestraintThickExpansions = 6
        pipeRestraintTunnelUnlined = 7
        pipeRestraintTunnelLined = 8
        pipeRestraintBuriedPipe = 9
        pipeRestraintBuriedPipeEstimated = 10
        pipeRestraintMax = 10
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        pipeRestraintBuriedPipeDetailed = 11
    End Enum

    Friend Enum pipeTransOutFileEnum
        pipeTransOutFileAll = 0
        pipeTransOutFileInOut = 1
        pipeTransOutFileIn = 2
        pipeTransOutFileOut = 3
        pipeTransOutFileNone = 4
        pipeTransOutFileUser = 5
        pipeTransOutFileLast = 5
    End Enum

    Friend Enum pipefillingPhaseEnum
        pipefillingPhaseLiquid = 0
        pipefillingPhaseInterfaceLiquidGas = 1
        pipefillingPhaseInterfaceGasLiquid = 2
        pipefillingPhaseGas = 3
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        pipefillingPhaseEmpty = 4
        pipefillingPhaseWholePipeVapor = 5
    End Enum

    Friend Enum pipeorientationEnum
        pipeorientationHorizontal = 0
        pipeorientationVertical = 1
        pipeorientationAngled = 2
        pipeorientationMixed = 3
    End Enum

    Public Enum protectmodeEnum
        protectmodeNoProtection = 0
        protectmodeHardwareKey = 1
        protectmodeToken = 2
        protectmodeNetworkKey = 3
        protectmodeUSBKey = 4
        protectmodeCrypKey_DEAD = 5
        protectmodeSeminar = 6
        protectmodeELicense = 7
        protectmodeExempt = 8
    End Enum

    Friend Enum pulsationFreqAnalysisModeEnum
        None = 0
        NaturalFrequencyEvaluation = 1
        SteadyStatePulsation = 2
    End Enum

    Friend Enum pumpCategoryEnum
        Centifugal = 0
        PositiveDisplacement = 1
        MultistageWithTakeoff = 2
        Fan = 3
        PAT = 4
        CompressorMap = 5
        Cylindrical = 6
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        StandardModels = 7
        pcProducerGas = 8
        PumpCategoryCentrifugalCompressor = 9
        PumpCategoryElectricMotorDrivenWithVFD = 10
        JOESCompressor = 11
        VariableSpeed = 12
    End Enum

    Friend Enum pumpsumOutputEnum
        pumpsumVolumeFlow = 1
        pumpsumMassFlow = 2
        pumpsumDP = 3
        pumpsumDH = 4
        pumpsumOverallEff = 5
        pumpsumSpeed = 6
        pumpsumOverallPower = 7
        pumpsumBEP = 8
        pumpsumPctBEP = 9
        pumpsumNPSHA = 10
        pumpsumNPSHR = 11
        pumpsumCH = 12
        pumpsumCQ = 13
        pumpsumCE = 14
        pumpsumName = 15
        pumpsumIdealPower = 16
        pumpsumShaftPower = 17
        pumpsumMotorPower = 18
        pumpsumPumpEff = 19
        pumpsumMotorEff = 20
        pumpsumVFDEff = 21
        pumpsumVolumeFlowAcc = 22
        pumpsumMassFlowAcc = 23
        pumpsumOverallPowerAcc = 24
        pumpsumIdealPowerAcc = 25
        pumpsumShaftPowerAcc = 26
        pumpsumMotorPowerAcc = 27
        pumpsumNPSHMarginAbsolute = 28
        pumpsumNumPumps = 29
        pumpsumImpellerInfo = 30
        pumpsumModel = 31
        pumpsumDPo = 32
        pumpsumCompRatio = 33
        pumpsumBEPMass = 34
        pumpsumPoly = 35
        pumpsumEnergyCost = 36
        pumpsumNPSHMarginRatio = 37
        pumpsumRFr = 38
        pumpsumRFq = 39
        pumpsumRFd = 40
        pumpsumRFt = 41
        pumpsumPStaticIn = 42
        pumpsumPStaticOut = 43
        pumpsumPStagIn = 44
        pumpsumPStagOut = 45
        pumpsumSteadyCurveType = 46
        pumpsumPDAccHead = 47
        pumpsumAORLower = 48
        pumpsumAORUpper = 49
        pumpsumPORLower = 50
        pumpsumPORUpper = 51
        pumpsumRhoInlet = 52
        pumpsumSpeedRPM = 53
        pumpsumCorrectedSpeed = 54
        pumpsumCorrectedMassFlow = 55
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        psumoutputQFREE = 56
        psumoutputQACTUAL = 57
        psumoutputQFREEFRACTION = 58
    End Enum

    Friend Enum pumptakeoffConfig
        UpstreamOfTakeoff = 0
        DownStreamOfTakeoff = 1
    End Enum

    Friend Enum rategridcolsEnum
        rategridcolsFromPercent = 0
        rategridcolsToPercent = 1
        rategridcolsClosingRate = 2
        rategridcolsOpeningRate = 3
    End Enum

    Friend Enum refInletConditionsEnum
        ISO = 0
        UserSpecified = 1
    End Enum

    Friend Enum refdensityEnum
        NoCorrection = 0
        WaterAtSTP = 1
        UserSpecified = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        WaterAtStd = 3
        SpecifiedCondition = 4
        DensityOfWater = 5
    End Enum

    Friend Enum rtfFlagEnums
        rtfPFlagHGL = 0
        rtfPFlagPressure = 1
        rtfPFlagNPSH = 2
        rtfPFlagNPSP = 3
        rtfPFlagEff = 4
        rtfPFlagPower = 5
        rtfPFlagHeatRate = 6
        rtfPFlagOverallHeatTransferCoefficient = 7
        rtfPFlagCompressionRatio = 9
        rtfPFlagCompressorMap = 10
    End Enum

    Friend Enum rtfTemperatureFlagEnums
        rtfTFlagDensity = 0
        rtfTFlagViscosity = 1
        rtfTFlagSpecificHeat = 2
        rtfTFlagThermalConductivity = 3
        rtfTFlagVaporPressure = 4
    End Enum

    Friend Enum rvOpenCloseTypeEnum
        rvOpenCloseTypeInstant = 0
        rvOpenCloseTypeTime = 1
        rvOpenCloseTypePressure = 2
        rvOpenCloseTypeNever = 3
    End Enum

    Friend Enum rvVariableDataTypeEnum
        rvVariableDataTypeLinear = 0
        rvVariableDataTypeNonLinear = 1
    End Enum

    Friend Enum saverestoreEnum
        dataSave = 0
        dataRestore = 1
        dataClear = 2
    End Enum

    Friend Enum scaletableEnum
        scaletableSize = 1
        scaletableTime = 2
        scaletablePower = 3
        scaletableCv = 4
        scaletableMax = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        scaletableCDED = 5
        scaletableCDVLV = 6
    End Enum

    Friend Enum sepTypeEnum
        SepTypeComma = 0
        septypeBlank = 1
        sepTypeTab = 2
        septypeBackSlash = 3
        septypeDoubleSpace = 4
        septypeForwardSlash = 5
        septypeColon = 6
        septypeNone = 7
        septypeCRLF = 8
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        sepCurlyBrace = 9
        sepAsteriskOpt = 10
        sepTypePageMarker = 11
        sepItemSeparator = 12
    End Enum

    Friend Enum simEndTypeEnum
        simEndOnTime = 0
        simEndOnEvent = 1
        simEndOnDesignAlert = 2
    End Enum

    Friend Enum sizingColorsEnum
        sizingColorSized = 0
        sizingColorCostOnly = 1
        sizingColorNotSized = 2
        sizingColorCSG = 3
        sizingColorNotInGroup = 4
        sizingColorOutputColorCustom = 5
        ''' <summary>
        ''' Equals the last color, so loops up to it cover all six colors.
        ''' </summary>
        sizingColorMax = 5
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        scSized = 6
        scCostOnly = 7
        scNotSized = 8
        scinSizingCSG = 9
        scDefault = 10
        scOutput = 11
    End Enum

    Friend Enum slrSlurryTypeEnum
        slurrytypeNotSet = 0
        slurrytypeNonSettling = 1
        slurrytypeSimple = 2
        slurrytypeAdvanved = 3
    End Enum

    Friend Enum slurrycalcEnum
        slurrycalcMinimal = 0
        slurrycalcSimplified = 1
        slurrycalcDetailed = 2
    End Enum

    Friend Enum slurrymodeEnum
        slurrymodeNone = 0
        slurrymodeJalbelia = 1
        slurrymodeSettling = 2
        slurrymodeNonSettling = 3
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        slurrymodeAlcoa = 4
    End Enum

    Friend Enum slurrymodulesAccessEnum
        slurrymodulesUnavailable = 0
        slurrymodulesDisable = 1
        slurrymodulesSettling = 2
        slurrymodulesNonSettling = 3
    End Enum

    Friend Enum solidsPropertyEnum
        SolidsPropertyDensity = 0
        solidsPropertySpecificHeat = 1
        solidsPropertyConductivity = 2
        solidsPropertyD50 = 3
        solidsPropertyD85 = 4
        solidsPropertyVoVs = 5
        solidsPropertyMExponent = 6
        solidsPropertyBulkModulus = 7
        solidsPropertyD100 = 8
        solidsPropertyPSD = 9
        solidsPropertyMax = 9
    End Enum

    Friend Enum solidsourceEnum
        solidsourceNone = 0
        solidsourceUser = 1
        solidsourceDatabase = 2
    End Enum

    Friend Enum solverValueTypeEnum
        solverValueTypeAll = 0
        solverValueTypeXTS = 1
        solverValueTypeGSC = 2
        solverValueTypeOptimization = 3
    End Enum

    Friend Enum sortEnum
        sortAscending = 0
        sortDescending = 1
    End Enum

    Friend Enum sourceMSTEnum
        sourceMSTAll = -1
        sourceMSTMaterial = 0
        sourceMSTSize = 1
        sourceMSTType = 2
        sourceMSTNone = 3
    End Enum

    Friend Enum specwinUsageEnum
        specwinUsageNormal = 0
        specwinUsageGlobalEdit = 1
        specwinUsageCustomJctEdit = 2
        specwinUsageDataReview = 3
        specwinUsageCustomJctReview = 4
        specwinUsageNormalNoJump = 5
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        specwinUsageAllSizing = 6
    End Enum

    Friend Enum startpulsepakEnum
        startpulsepakDefault = 0
        startpulsepakFirst = 1
        startpulsepakAskIfBothFound = 2
    End Enum

    Friend Enum statusEnum
        statusUndefined = 0
        statusDefined = 1
        statusBoth = 2
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        StatusClosedCV = 3
        StatusOpen = 4
        StatusReliefValveOperating = 5
        Isolated = 6
        PartOfApprovedLoop = 7
        PartOfUnapprovedLoop = 8
        statusUsed = 9
    End Enum

    ''' <summary>
    ''' tabIconsNothing (-1) lies outside the image list; the other values are indexes into TabIcons
    ''' as filled by SetTabIconImages.
    ''' </summary>
    Friend Enum tabIconsEnum
        tabIconsNothing = -1
        tabIconsFittings = 0
        tabIconsTransient = 1
        tabIconsHeat = 2
        tabIconsDesignAlerts = 3
        tabIconsOptional = 4
        tabIconsCost = 5
        tabIconsCostConstraints = 6
        tabIconsNotes = 7
        tabIconsOptimize = 8
        tabIconsOptimizeConstraints = 9
        tabIconsConstraints = 10
        tabIconsVariableSpeed = 11
        tabIconsFillingDraining = 12
    End Enum

    Public Enum tankCapType
        unspecified = 0
        semiElliptical = 1
        spherical = 2
        ASME_F_and_D = 3
        ASME_80_10_F_and_D = 4
        ASME_80_6_F_and_D = 5
        Flat = 6
    End Enum

    Friend Enum tanksumOutputEnum
        TanksumName = 1
        TanksumType = 2
        TanksumLiqHeight = 3
        TanksumSurfaceElev = 4
        TanksumSurfacePressure = 5
        TanksumGasVolume = 6
        TanksumLiquidVolume = 7
        TanksumLiquidMass = 8
        TanksumNetVolumeFlow = 9
        TanksumNetMassFlow = 10
        TanksumVolumeFlowAcc = 11
        TanksumMassFlowAcc = 12
        tanksumTemperature = 13
        tanksumGasMass = 14
        tanksumVolume = 15
        tanksumThermalProcess = 16
    End Enum

    Friend Enum transFilePipeEnum
        transFilePipePressureStag = 1
        transFilePipePressureStatic = 2
        transFilePipeEGL = 3
        transFilePipeHGL = 4
        transFilePipeMassFlow = 5
        transFilePipeMassFlowUp = 6
        transFilePipeMassFlowDown = 7
        transFilePipeVolFlow = 8
        transFilePipeVolFlowUp = 9
        transFilePipeVolFlowDown = 10
        transFilePipeVelocity = 11
        transFilePipeVelocityUp = 12
        transFilePipeVelocityDown = 13
        transFilePipeVaporVolume = 14
        transFilePipeElevation = 15
        transFilePipeCumLength = 16
        transFilePipeMassFlowIntegrated = 17
        transFilePipeMassFlowUpIntegrated = 18
        transFilePipeMassFlowDownIntegrated = 19
        transFilePipeVolFlowIntegrated = 20
        transFilePipeVolFlowUpIntegrated = 21
        transFilePipeVolFlowDownIntegrated = 22
        transFilePipeLiquidHeight = 23
        transFilePipeLiquidElevation = 24
        transFilePctLiquidFull = 25
        transFileLiquidStation = 26
        transFilePipeName = 27
        transFilePipeVmVsm = 28
        transFilePipeIm = 29
        transFilePipeFFactor = 30
        transFilePipeReynoldsNum = 31
        transFilePipeReynoldsNumUp = 32
        transFilePipeReynoldsNumDown = 33
        transFilePipeEnthalpy = 34
        transFilePipeEnthalpyStag = 35
        transFilePipeTemperature = 36
        transFilePipeTemperatureStag = 37
        transFilePipeMachNumber = 38
        transFilePipeDensity = 39
        transFilePipeDensityStag = 40
        transFilePipeSonicVelocity = 41
        transFilePipeBeta = 42
        transFilePipeGamma = 43
        transFilePipeSpecHeat = 44
        transFilePipeDynamicViscosity = 45
        transFilePipeTemperatureSaturation = 46
        transFilePipeTemperatureSuperheat = 47
        transFilePipeTemperatureInnerSurface = 48
        transFilePipeTemperatureOuterSurface = 49
        transFilePipeTemperatureSelectLoc = 50
        transFilePipeMassFluidStation = 51
        transFilePipeMassFluidPipeTotal = 52
        transFilePipeVaporVolumePct = 53
        transFilePipeFillDrainGasPercentage = 54
        transFilePipeFillDrainGasVolume = 55
        transFilePipeFillDrainLiquidPercentage = 56
        transFilePipeFillDrainLiquidVolume = 57
        transFilePipeLast = 57
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        TransFilePipeSTPDensity = 58
        TransFilePipeNormalDensity = 59
    End Enum

    Friend Enum transJctOutEnum
        transJctOutGasAccumVolume = 1
        transJctOutGasAccumInMassFlow = 2
        transJctOutGasAccumInVolFlow = 3
        transJctOutGasAccumPressure = 4
        transJctOutPumpSpeed = 5
        transJctOutSprayOutMassFlow = 6
        transJctOutSprayOutVolFlow = 7
        transJctOutSprayOutMassFlowIntegrated = 8
        transJctOutSprayOutVolFlowIntegrated = 9
        transJctOutSurgeTankInMassFlow = 10
        transJctOutSurgeTankInVolFlow = 11
        transJctOutSurgeTankInMassFlowIntegrated = 12
        transJctOutSurgeTankInVolFlowIntegrated = 13
        transJctOutSurgeTankLiquidHeight = 14
        transJctOutSurgeTankSurfElev = 15
        transJctOutAirValveInMassFlow = 16
        transJctOutAirValveInVolFlow = 17
        transJctOutAirValveGasMassTotal = 18
        transJctOutAirValveGasVolumeTotal = 19
        transJctOutBranchOutMassFlow = 20
        transJctOutBranchOutVolFlow = 21
        transJctOutBranchOutMassFlowIntegrated = 22
        transJctOutBranchOutVolFlowIntegrated = 23
        transJctOutValveCv = 24
        transJctOutControlValveCv = 25
        transJctOutCheckValveCv = 26
        transJctOutReliefValveCv = 27
        transJctOutReliefValveOutMassFlow = 28
        transJctOutReliefValveOutVolFlow = 29
        transJctOutReliefValveOutMassFlowIntegrated = 30
        transJctOutReliefValveOutVolFlowIntegrated = 31
        transJctOutWeirMassFlow = 32
        transJctOutWeirVolFlow = 33
        transJctOutWeirMassFlowIntegrated = 34
        transJctOutWeirVolFlowIntegrated = 35
        transJctOutWeirUpLiquidHeight = 36
        transJctOutWeirDownLiquidHeight = 37
        transJctOutWeirUpGradeline = 38
        transJctOutWeirDownGradeline = 39
        transJctOutValveKv_Metric = 40
        transJctOutControlValveKv_Metric = 41
        transJctOutCheckValveKv_Metric = 42
        transJctOutReliefValveKv_Metric = 43
        transJctOutValveK = 44
        transJctOutControlValveK = 45
        transJctOutCheckValveK = 46
        transJctOutReliefValveK = 47
        transJctOutValvePctOpen = 48
        transJctOutControlValvePctOpen = 49
        transJctOutLiqAccumVolume = 50
        transJctOutTurbineSpeed = 51
        transJctOutTurbineGateOpenPct = 52
        transJctOutTankInMassFlow = 53
        transJctOutTankInVolFlow = 54
        transJctOutTankInMassFlowIntegrated = 55
        transJctOutTankInVolFlowIntegrated = 56
        transJctOutTankLiquidHeight = 57
        transJctOutTankSurfElev = 58
        transJctOutPumpDPTotal = 59
        transJctOutPumpDPFriction = 60
        transJctOutPumpDH = 61
        transJctOutAllDPTotal = 62
        transJctOutAllDPFriction = 63
        transJctOutAllDH = 64
        transJctOutAllMdotIn = 65
        transJctOutAllMdotOut = 66
        transJctOutAllVolFlowIn = 67
        transJctOutAllVolFlowOut = 68
        transJctOutAllPStaticIn = 69
        transJctOutAllPStaticOut = 70
        transJctOutAllPStagIn = 71
        transJctOutAllPStagOut = 72
        transJctOutAllHGLIn = 73
        transJctOutAllHGLOut = 74
        transJctOutAllEGLIn = 75
        transJctOutAllEGLOut = 76
        transJctOutAllVelocityIn = 77
        transJctOutAllVelocityOut = 78
        transJctOutPumpPower = 79
        transJctOutPumpTorqueMotor = 80
        transJctOutPumpTorqueHydraulic = 81
        transJctOutFiniteTankPressureStag = 82
        transJctOutFiniteTankTemperatureStag = 83
        transJctOutFiniteTankMass = 84
        transJctOutFiniteTankEnergy = 85
        transJctOutFiniteTankDensity = 86
        transJctOutFiniteTankEnthalpy = 87
        transJctOutAllTempStaticIn = 88
        transJctOutAllTempStaticOut = 89
        transJctOutAllDensityStaticIn = 90
        transJctOutAllDensityStaticOut = 91
        transJctOutControlValveXT = 92
        transJctOutPump4QAngle = 93
        transJctOutPumpBEP = 94
        transJctOutGasAccumLiqHeight = 95
        transJctOutGasAccumLiqVol = 96
        transJctOutGasAccumPctGasVolToTotalTank = 97
        transJctOutGasAccumPctGasVolToMaxVol = 98
        transJctOutGasAccumPctGasVolToMinVol = 99
        transJctOutFiniteTankTotalVolume = 100
        transJctOutPumpRPMSpeed = 101
        transJctOutValveXt = 102
        transJctOutLast = 102
    End Enum

    Friend Enum transientEventEnum
        transientEventFirst = 0
        transientEventSecond = 1
    End Enum

    Friend Enum transientFrictionModelEnum
        TV_Simple = -1
        FixedSteady = 0
        TV_Brunone = 1
    End Enum

    Public Enum transientSpecConEnums
        transientSpecConNotUsed = -1
        transientSpecConNone = 0
        transientSpecConIgnore = 1
        transientSpecConInfinitePipe = 2
    End Enum

    Friend Enum transientTransientEnum
        transientTransientFirst = 0
        transientTransientSecond = 1
    End Enum

    Friend Enum valveCvKvTableTypeEnum
        valveCvKvFixedValue = 0
        valveCvKvFromPctOpenTable = 1
    End Enum

    Friend Enum valveMaxRateEnum
        valveMaxRateClosing = 0
        valveMaxRateOpening = 1
    End Enum

    Friend Enum valveSourceEnum
        valveSourceHandbook = 0
        valveSourceUser = 1
        valveSourceDarby3K = 2
        valveSourceEquivLength = 3
        valveSourceCharacteristic = 4
    End Enum

    Friend Enum valvesumOutputEnum
        valvesumType = 1
        valvesumVolumeFlow = 2
        valvesumMassFlow = 3
        valvesumDP = 4
        valvesumDH = 5
        valvesumPInlet = 6
        valvesumCv = 7
        valvesumK = 8
        valvesumOpenPct = 9
        valvesumArea = 10
        valvesumState = 11
        valvesumName = 12
        valvesumOrificeArea = 13
        valvesumOrificeDiameter = 14
        valvesumVolumeFlowAcc = 15
        valvesumMassFlowAcc = 16
        valvesumPOutlet = 17
        valvesumDPStatic = 18
        valvesumFP = 19
        valvesumFR = 20
        valvesumRev = 21
        valvesumCvEst = 22
        valvesumKv = 23
        valvesumKvEst = 24
        valvesumXT = 25
        valvesumXTEst = 26
        valvesumY = 27
        valvesumXSizing = 28
        valvesumX = 29
        valvesumXChoked = 30
        valvesumXTP = 31
    End Enum

    Friend Enum viscModelConsts
        viscNewtonian = 0
        viscDuffy = 1
        viscBH = 2
        viscPowerLaw = 3
        viscBingham = 4
        viscWilsonAddieClift = 5
        viscNonNewtonianScaleup = 6
        viscSRC2Layer = 7
        viscHerschelBulkley = 8
        viscFourComponentModel = 9
        viscWASPMethod = 10
    End Enum

    Friend Enum visualReportModeEnum
        visualreportModeNone = 0
        visualreportModeGroupDrag = 1
        visualreportModeAnnotate = 2
        visualreportModeAnnotationMove = 3
        visualreportModePan = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        visualreportModeSizeAnnotation = 5
    End Enum

    Friend Enum wavespeedType
        wavespeedUserSpecified = 0
        wavespeedCalculated = 1
    End Enum

    Friend Enum workspaceModeEnum
        workspaceModeNone = 0
        workspaceModeDrawSinglePipe = 1
        workspaceModeDrawMultiplePipe = 2
        workspaceModeAnnotate = 3
        workspaceModeGraphAnnotate = 4
        workspaceModeRenumberWizard = 5
        workspaceModePan = 6
        workspaceModeZoom = 7
        workspaceModePrepaste = 8
        workspaceModeDrawMultipleJunctions = 9
    End Enum

    Friend Enum wsTBBtnStateEnum
        wsTBBtnStateUp = 0
        wsTBBtnStateDownFormat = 1
        wsTBBtnStateDownSpecial = 2
    End Enum
End Module
