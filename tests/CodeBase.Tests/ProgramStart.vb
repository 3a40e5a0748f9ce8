''' <summary>
''' The program's start-up as Start_Form.StartForm_Load makes it, from behind the licence check:
''' the same routines in the same order, without the splash form's labels and without
''' CheckAppProtection, which stays in force in the program (no licence is granted here:
''' ProtectionMode stays "no protection"). Tests of the jobs begin from here.
''' </summary>
Friend Module ProgramStart

    Private mStarted As Boolean

    ''' <summary>Runs the start-up once per test run and leaves the main window shown.</summary>
    Friend Sub StartBehindLicenceCheck()
        If mStarted Then Exit Sub
        mStarted = True
        EXE_Mode = True
        ' Start_Form's own private steps are called on a splash form that is never shown.
        Dim Splash As New Start_Form
        ' Before the licence check.
        SetVersionInfo()
        SetRegionalSettings()
        SetupGlobalPaths()
        CallStartFormStep(Splash, "SetInitialFileNames")
        Read_INI_INIControls()
        LimitRuns = 0
        FormGlobalMesssage = New Cancel_Form
        SetupMillerElbowKFactors(MillerElbowKFactorStructs)
        SetupTankCapGeometries(TankCapGeometries)
        LoadModuleStartDefaults()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        ' After the licence check.
        AutoSaveObj = New AutoSave
        UndoRedoManager = New UndoRedoMgr
        Read_INI_GeneralPref(1)
        ComponentData.Initialize()
        SetUpUnitArray()
        SetUpOutputParamObjects()
        AllJctTypeObj = New JunctionCommon
        AllJctTypeObj.SetObjWithAllJctTypes()
        AllJctTypeObj.ThisIsATempObj = True
        GeneralPipeDataObj = New Pipe_Cls
        GeneralPipeDataObj.ThisIsATempObj = True
        ReDim PipeObj(0)
        PipeObj(0) = New Pipe_Cls
        ReDim JctObj(0)
        JctObj(0) = New JunctionCommon
        LanguageObj = New Language(languageNames.English, True)
        FORMMDI = New MDI_Form
        FORMMenus = FORMMDI
        CallStartFormStep(Splash, "InitialInfo")
        FORMMDI.Initiialize()
        FORMMDI.SetAppEnabled(False)
        InitializeCallTree()
        FORMMDI.ShowMainForms()
        PipeConstraints = New DesignRequirementMgr()
        PipeConstraints.InitializeConstraintTypes(-1)
        PumpConstraints = New DesignRequirementMgr()
        PumpConstraints.InitializeConstraintTypes(ComponentData.OptParametersEnum.pump_datum_el)
        CVConstraints = New DesignRequirementMgr()
        CVConstraints.InitializeConstraintTypes(ComponentData.CVOptParametersEnum.valvept_interval)
        JctConstraints = New DesignRequirementMgr()
        JctConstraints.InitializeConstraintTypes(0)
        TransOutFile = New CodeBase.TransientOutputFile
        ReadApplicationInitializationFile()
        InitializeProjectObjects()
        FORMMDI.WorkspaceLayers.LoadNodes()
        SetupNewProject()
        GraphParameters.ReadTransferUserDefaults()
        FORMMDI.Show()
        FORMMDI.ScenarioMgrControl1.initialize()
        FORMMDI.Visible = True
        FORMMDI.SetActiveForm(FORMWorkspace)
        FORMMDI.SetAppEnabled(True)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub CallStartFormStep(ByVal Splash As Start_Form, ByVal StepName As String)
        GetType(Start_Form).GetMethod(StepName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Splash, Nothing)
    End Sub
End Module
