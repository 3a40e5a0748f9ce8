''' <summary>
''' The program's start-up as Start_Form.StartForm_Load makes it, from behind the licence check:
''' the same routines in the same order, without the splash form's labels and without
''' CheckAppProtection, which stays in force in the program (no licence is granted here:
''' ProtectionMode stays "no protection"). Also left out: the module check-out and the copy
''' protection token states (licence machinery), the modal start-up window and the test-battery
''' branch. Tests of the jobs begin from here.
''' </summary>
Friend Module ProgramStart

    Private mStarted As Boolean

    ''' <summary>Runs the start-up once per test run and leaves the main window shown.</summary>
    Friend Sub StartBehindLicenceCheck()
        If mStartFault IsNot Nothing Then Throw New InvalidOperationException("The start-up failed in an earlier test.", mStartFault)
        If mStarted Then Exit Sub
        mStarted = True
        Try
            RunStart()
        Catch ex As Exception
            mStartFault = ex
            Throw
        End Try
    End Sub

    Private mStartFault As Exception

    Private Sub RunStart()
        ' ParseCommandLineArgs is left out: the command line here is the test runner's, not the program's.
        Dim AFTSkin As DevExpress.Skins.Skin = DevExpress.Skins.SkinManager.Default.GetSkin(
            CType(3, DevExpress.Skins.SkinProductId), "Office 2019 Colorful")
        AFTSkin.Properties(DevExpress.Skins.TabSkinProperties.RowIndentNear) = 25
        DevExpress.Utils.AppearanceObject.DefaultFont = New Drawing.Font("Microsoft Sans Serif", 8.25)
        EXE_Mode = True
        ' Start_Form's own private steps are called on a splash form that is never shown.
        Dim Splash As New Start_Form
        ' Before the licence check.
        SetVersionInfo()
        Environment.CurrentDirectory = GetExampleFilesPath()
        AFTtoDevExprThemeNames = New SortedDictionary(Of String, String)
        For Each s As DevExpress.Skins.SkinContainer In DevExpress.Skins.SkinManager.Default.Skins
            Select Case s.SkinName
                Case "AFT" : AFTtoDevExprThemeNames.Add("Default", s.SkinName)
                Case "The Bezier" : AFTtoDevExprThemeNames.Add("Gray", s.SkinName)
                Case "Office 2013" : AFTtoDevExprThemeNames.Add("White", s.SkinName)
                Case "Office 2010 Blue", "Office 2010 Black", "Office 2010 Silver"
                    AFTtoDevExprThemeNames.Add(s.SkinName.Replace("Office 2010 ", ""), s.SkinName)
            End Select
        Next
        SetRegionalSettings()
        SetupGlobalPaths()
        CallStartFormStep(Splash, "SetInitialFileNames")
        Read_INI_INIControls()
        CallStartFormStep(Splash, "CheckNetworkInstallation")
        LimitRuns = 0
        MeansCostDataAvailable = False
        KBaseEnabled = False
        FormGlobalMesssage = New Cancel_Form
        SetupMillerElbowKFactors(MillerElbowKFactorStructs)
        SetupTankCapGeometries(TankCapGeometries)
        GSCEnabled = False
        XTSEnabled = False
        APSEnabled = False
        ANSEnabled = False
        SSLEnabled = False
        LoadModuleStartDefaults()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        ' After the licence check.
        AutoSaveObj = New AutoSave
        UndoRedoManager = New UndoRedoMgr
        Read_INI_GeneralPref(1)
        ' The modules asked for are read; their check-out from the rights server (CheckOutRequestedModules)
        ' is part of the copy protection and is not run here.
        Read_INI_ActivateModules()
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
        FORMMDI.Icon = CodeBase.My.Resources.AFT_Arrow_64x64_ico
        InitializeCallTree()
        If EXE_Mode Then FORMMenus.tb_File_SmartPlant.Visible = False
        FORMMenus.tb_Analysis_OptimizationControl.Visible = False
        FORMMenus.tb_Analysis_CostSettings.Visible = True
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
        With AllJctTypeObj
            SetDemoColors()
            AllJctTypeObj.InitialPressure = .CheckAndSetIconColors(CShort(PhysicalPropertiesEnum.paramGroupPressure))
            AllJctTypeObj.InitialTemperature = .CheckAndSetIconColors(CShort(PhysicalPropertiesEnum.paramGroupTemperature))
            AllJctTypeObj.InitialCost = .CheckAndSetIconColors(CShort(PhysicalPropertiesEnum.paramGroupCost))
        End With
        ReadApplicationInitializationFile()
        InitializeProjectObjects()
        FORMMDI.WorkspaceLayers.LoadNodes()
        SetupNewProject()
        GraphParameters.ReadTransferUserDefaults()
        FORMMDI.Show()
        FORMMDI.ScenarioMgrControl1.initialize()
        FORMMDI.Visible = True
        FORMMDI.SetActiveForm(FORMWorkspace)
        System.Windows.Forms.Application.DoEvents()
        HelpSource.HelpLinks = New HelpSource.HelpLinksClass()
        SolutionUtilitiesData.ParametricStudyManager = New CodeBase.Parametric.Manager
        ' The modal start-up window (StartupControl_Form) and what follows its closing are not run:
        ' the start goes on as when that window is turned off in the preferences (ShowStartUpWindow).
        Read_INI_Layout()
        If Not LayoutRead Then FORMWorkspace.Show()
        SetupDemo()
        Splash.Close()
        If GeneralPref.ShowNewVersionWelcomeAtStartup And ComplexityLevel < 100 And DemoType = 0 And ViewerVersion = False Then
            Dim NewFeatures As New NewVersionWelcome
            NewFeatures.Owner = FORMMDI
            If NewFeatures.FeaturesLoaded Then NewFeatures.Show()
        End If
        System.Windows.Forms.Application.DoEvents()
        FORMMDI.SetAppEnabled(True)
    End Sub

    Private Sub CallStartFormStep(ByVal Splash As Start_Form, ByVal StepName As String)
        GetType(Start_Form).GetMethod(StepName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Splash, Nothing)
    End Sub
End Module
