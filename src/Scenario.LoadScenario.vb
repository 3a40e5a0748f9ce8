' Loads a stored scenario into the live model by copying its saved settings into global state:
' form flags, solution, transient, fluid, output, sizing, cost, goal-seek-and-control and export
' data. When DoObjcts is set, it also rebuilds the junction and pipe objects by merging parent
' records with this scenario's own records, then runs library checks that can stop the load. The
' return value also tracks progress: it is set to the current stage's label before each step and
' cleared to an empty string only when the load finishes, so an early jump to ErrHandler leaves
' the label of the stage that stopped it. SetDBConnectsSameAsParent copies the parent's database
' connections into this scenario, and the two LoadScenarioIntoList overloads list this scenario
' and then, recursively, every scenario whose Parent is this FullPath.
Imports System.IO
Imports EGIS.ShapeFileLib
Imports Northwoods.Go
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices.Marshal
Imports DevExpress.XtraBars.Docking2010.Views
Imports System.Xml.Serialization
Partial Friend Class Scenario

#Region "Loading Scenario"

    ''' <summary>
    ''' With DoObjcts False, the junction, pipe, tank and icon rebuild and the material, custom
    ''' junction, fitting and library fluid checks are skipped, but every settings copy and the
    ''' final workspace steps still run. Callers detect a stopped load by a non-empty return string.
    ''' </summary>
    Friend Function LoadScenario(Optional ByRef DoObjcts As Boolean = True) As String

        Dim i As Integer
        Dim CurFluid As Integer
        Dim ScenarioIndex As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(FullPath)

        FORMMDI.SlurryModulesAccess = ScenarioSSLModel
        FORMMDI.APS_ANS_SizingMode = ScenarioSizingAccess

        FORMMDI.displayStatus("Loading Scenario -- Setting Up Parent Information")

        'get parent info
        BuildScenarioUDTs(True)

        'setup parent databases connections
        FORMMDI.displayStatus("Loading Scenario -- Setting Up Library Connections")
        SetUpDBConnections(False)

        'solution controls 
        FORMMDI.displayStatus("Loading Scenario -- Setting Solution Control")

        LoadScenario = "Setting Solution Control"

        FORMMDI.AnalysisType = ScenarioAnalysisType

        FORMMDI.gscAccess = ScenarioGscAccess

        FORMMDI.costcalcMode = ScenarioCostCalcMode

        'we initialize scenario checklist with parent object and set mask in "usechildvalue" procedure
        For i = 0 To NumValidationTabs - 1
            ' Each validation checklist flag is True only when its stored entry is nonzero, for
            ' example ScenarioChecklist(2) = 0 gives FORMMDI(2) = False. Entry 2 may be
            ' overwritten by the project fluid loop below.
            FORMMDI(i) = (ScenarioChecklist(i) <> 0)
        Next i

        ' A stored height or width of zero or less leaves the picture's current size unchanged. An
        ' empty path clears the background instead.
        If Not EmptyString(ScenarioBackgroundPicturePath) Then
            'set background picture
            FORMWorkspace.BackgroundPicturePath = ScenarioBackgroundPicturePath
            If ScenarioBackgroundPictureHeight > 0 Then
                FORMWorkspace.BackgroundPicture.Height = ScenarioBackgroundPictureHeight
            End If
            If ScenarioBackgroundPictureWidth > 0 Then
                FORMWorkspace.BackgroundPicture.Width = ScenarioBackgroundPictureWidth
            End If
            FORMWorkspace.BackgroundPicture.ImageKeepAspectRatio = ScenarioBackgroundPictureKeepRatio
        Else
            FORMWorkspace.BackgroundPicturePath = ""
        End If

        SolutionData = mvarScenarioSolutionCtrl

        OutputFileName = mvarScenarioOutputFileName


        'Trans control
        FORMMDI.displayStatus("Loading Scenario -- Setting Transient Control Data")

        LoadScenario = "Setting Transient Control Data"

        TransientControl = ScenarioTransientControlData

        'fluid
        FORMMDI.displayStatus("Loading Scenario -- Setting Fluid Data")

        LoadScenario = "Setting Transient Control Data"

        SystemData.CopyMeFrom(ScenarioSysProps, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)

        Dim LoadWarning As String
        ' When the viscosity data's chb flag is False and the non-Newtonian K correction is set to
        ' pipe friction, the method is switched to ATKF and PutBit is called with value 1 for
        ' positions 1 through 4 of KCorrectForNonnewtonian.
        If SystemData.ViscosityData.chb = False And SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectPipeFriction Then
            SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectATKF
            CommonNumbers.PutBit(1, 1, SystemData.KCorrectForNonnewtonian)
            CommonNumbers.PutBit(1, 2, SystemData.KCorrectForNonnewtonian)
            CommonNumbers.PutBit(1, 3, SystemData.KCorrectForNonnewtonian)
            CommonNumbers.PutBit(1, 4, SystemData.KCorrectForNonnewtonian)

        End If

        ' Codes set below: 1 means the Chempak license status is unknown, and 2 means a Bayer
        ' Liquor fluid is present while those features are off. The value is later passed to
        ' CreateJctObject, and the load stops at the first junction if it is nonzero after that
        ' call. With DoObjcts False, these warnings do not stop the load.
        Dim UserCancelled As Integer = 0

        If IsAChempakFluidUsed(SystemData) Then
            CheckChempakAvailability()
            If ChempakStatus = ChempakStatusEnum.ChempakStatusUnkown Then
                LoadWarning = "The scenario you are loading uses the Chempak fluid library."
                LoadWarning &= " However, there was a problem obtaining a license for Chempak."
                LoadWarning &= vbNewLine & vbNewLine
                LoadWarning &= "You will not be able to access the Chempak fluid library or run the model until a valid license is found."
                ShowMessage(LoadWarning, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                UserCancelled = 1
            End If
        ElseIf IsABayerLiquorFluidUsed(SystemData) Then
            If EnableJalbeliaFeatures = False Then
                LoadWarning = "The scenario you are loading contains a Bayer Liquor fluid."
                LoadWarning &= " However, the specialized features to use Bayer Liquor fluids is currently disabled."
                LoadWarning &= vbNewLine & vbNewLine
                LoadWarning &= "Enable the features to load this scenario with the defined Bayer Liquor fluid."
                ShowMessage(LoadWarning, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                UserCancelled = 2
            End If
        End If

        ' A project fluid whose library reference is missing sets FORMMDI(2) to False and ends the loop.
        ' With no project fluids, the checklist value set earlier stays.
        For CurFluid = 1 To SystemData.NumberOfProjectFluids
            ' Each fluid overwrites FORMMDI(2), so the last fluid checked sets the result unless a
            ' missing library reference ends the loop first.
            Select Case SystemData.ProjectFluid(CurFluid).FluidType
                Case fltLibraryCP_Multi, fltLibraryCP_Fixed
                    If FluidIRsNotFound.Contains(SystemData.ProjectFluid(CurFluid).CPFluid_IR) Then
                        FORMMDI(2) = False
                        Exit For
                    Else
                        FORMMDI(2) = IsFluidAllDefined()
                    End If
                Case Else
                    FORMMDI(2) = IsFluidAllDefined()
            End Select
        Next CurFluid

        'set applied group for fluid groups
        SetGroupApplyForFluidGroups()

        'output
        FORMMDI.displayStatus("Loading Scenario -- Setting Output Control")

        LoadScenario = "Setting Output Control"

        OutputData.CopyMeFrom(ScenarioOutputData)
        ' The child output check is always requested after copying, so output parameters are
        ' revalidated for this scenario before the ANS and pipe internal outputs are adjusted.
        OutputData.NeedToCheckChildOutput = True
        UpdateOutputParamsForANS()
        SetPipeInternalOutputs()

        'set jct deltas
        NumJctDeltas = NumScenarioJctDeltas
        ' Index 0 is left unused and deltas are copied into 1 through NumJctDeltas. For example, 3
        ' deltas gives ReDim JctDeltas(3) with elements 1 to 3 filled. With none, a six-slot array
        ' is made and nothing is copied.
        If NumJctDeltas > 0 Then
            ReDim JctDeltas(NumJctDeltas)
        Else
            ReDim JctDeltas(5)
        End If
        For i = 1 To NumJctDeltas
            JctDeltas(i) = ScenarioJctDeltas(i)
        Next i

        'visual report
        FORMMDI.displayStatus("Loading Scenario -- Setting Visual Report Control")

        LoadScenario = "Setting Output Control"

        VisualOutput.CopyMeFrom(ScenarioVRData)


        'Sizing control/energy cost
        If IsAutomatedSizingUsedAny() Then
            FORMMDI.displayStatus("Loading Scenario -- Setting Sizing Control")

            LoadScenario = "Setting Sizing Control"

        Else
            'clarification--> energy cost is reset when a new scenario or project is created or loaded.
            FORMMDI.displayStatus("Loading Scenario -- Setting Cost Settings")

            LoadScenario = "Setting Cost Settings"

        End If

        OptimizationData.CopyMeFrom(ScenarioOptCtrl)
        CostSettings.CopyMeFrom(ScenarioCostSettings, False)
        ResetEnergyCostInfo()
        SetOptControlStatus()


        'gsc
        FORMMDI.displayStatus("Loading Scenario -- Setting GSC Control")

        LoadScenario = "Setting GSC Control"

        Dim ci As Integer
        Dim cj As Integer
        Dim tmpGSCMgr As GSCMgr

        GSCData.CopyMeFrom(ScenarioGSCCtrl)

        'set variable/goal flags and initialize to false
        tmpGSCMgr = GSCManager
        ' Every variable and goal Apply flag is cleared first, so afterwards only the IDs listed
        ' in this scenario's GSC lists are applied.
        With tmpGSCMgr
            For i = 1 To .NumVariables
                .VariableObj(i).Apply = False
            Next i

            'initialize to false
            For i = 1 To .NumGoals
                .GoalObj(i).Apply = False
            Next i
        End With
        tmpGSCMgr = Nothing


        'get variables
        With ScenarioGSCVariables
            For i = 1 To .NumElements
                ci = .Element(i)
                cj = GSCManager.GetVariableIndexFromID(ci)
                ' An ID with no matching variable, where the index is 0 or less, is skipped
                ' without notice. Goals below follow the same rule.
                If cj > 0 Then
                    GSCManager.VariableObj(cj).Apply = True
                End If
            Next
        End With

        'get goals
        With ScenarioGSCGoals
            For i = 1 To .NumElements
                ci = .Element(i)
                cj = GSCManager.GetGoalIndexFromID(ci)
                If cj > 0 Then
                    GSCManager.GoalObj(cj).Apply = True
                End If
            Next
        End With


        'apply flag for excel export
        FORMMDI.displayStatus("Loading Scenario -- Setting Excel Export Apply")

        LoadScenario = "Setting Excel Export Apply"

        ExcelExportMgr.SetAppliedItemIDsFromList(mvarScenarioExcelExportApply)

        If DoObjcts Then
            FORMMDI.displayStatus("Loading Scenario -- Setting Scenario Junctions")

            LoadScenario = "Setting Scenario Junctions"

            'Reading each of the junctions --
            'First check the parent scenario.
            Dim JctDoneList As List(Of Integer) = New List(Of Integer)
            ' The done list has one entry per scenario junction record, indexed from 0 to match
            ' mvarScenarioJctDataList. Entries set to True mark records already consumed while
            ' merging parent junctions, so the second pass does not create them twice.
            ResetDoneFlag(JctDoneList, NumScenarioJcts)


            Dim NJct As Integer
            Dim jctID As Integer
            Dim ScenarioID As Integer
            Dim JctString As String
            ' NJct is used only for the progress percentage. For example, with 40 parent and 60
            ' scenario junctions, MaxJctIndex 50 shows 50%.
            NJct = ComponentData.ScenarioMgr.NumParentJcts + NumScenarioJcts
            MaxJctIndex = 0

            'get parent data
            For i = 1 To ComponentData.ScenarioMgr.NumParentJcts

                Dim dummy_ID As Integer
                Dim dummy_Name As String
                ComponentData.ScenarioMgr.GetParentJctInfo(i, dummy_ID, dummy_Name)
                ' A result above -1 means this scenario holds its own record for the parent
                ' junction. That record is either marked deleted or merged with the parent data
                ' through BuildJctScenarioData. Otherwise the second value returned by
                ' GetParentJctInfo is parsed as it is.
                ScenarioID = FindObjIndexInScenarioList(1, dummy_ID, 0, False)
                If ScenarioID > -1 Then
                    JctString = mvarScenarioJctDataList(ScenarioID)
                    If JctString.StartsWith("DELETED") Then
                        JctString = ""
                    Else
                        JctString = ComponentData.ScenarioMgr.BuildJctScenarioData(1, dummy_Name, JctString, "")
                    End If
                    JctDoneList(ScenarioID) = True
                Else
                    JctString = dummy_Name
                End If
                ' Deleted junctions leave an empty string, so no object is made and MaxJctIndex
                ' does not advance. This keeps JctObj indices contiguous from 1.
                If Not String.IsNullOrEmpty(JctString) Then
                    MaxJctIndex = MaxJctIndex + 1
                    ' The status bar is updated only on every 50th object to limit redraw cost on
                    ' large models.
                    If MaxJctIndex Mod 50 = 0 Then
                        FORMMDI.displayStatus("Reading Junction Data (" & FormatNumber(MaxJctIndex / NJct * 100, 0) & "%)")
                    End If
                    LoadScenario = "Reading Junction Data --"

                    CreateJctObject(JctString, MaxJctIndex, jctID, False, UserCancelled)
                    If UserCancelled <> 0 Then
                        GoTo ErrHandler
                    End If
                    JctObj(MaxJctIndex).ParseData(JctString, False, appNumbers.appNumberCurrent, 0, -1)
                End If
            Next

            'Scenario Data
            'Load in any changes.
            For i = 1 To NumScenarioJcts
                ' The second pass adds junctions that exist only in this scenario, in record order
                ' and numbered after all parent junctions.
                If JctDoneList(i - 1) = False Then
                    '''NOTE - same code appears in CoreDatabase (BuildScenarioFromExplorer procedure)

                    MaxJctIndex = MaxJctIndex + 1
                    If MaxJctIndex Mod 50 = 0 Then
                        FORMMDI.displayStatus("Reading Junction Data (" & FormatNumber(MaxJctIndex / NJct * 100, 0) & "%)")
                    End If
                    LoadScenario = "Reading Junction Data --"
                    JctString = mvarScenarioJctDataList(i - 1)
                    CreateJctObject(JctString, MaxJctIndex, jctID, False, UserCancelled)
                    If UserCancelled <> 0 Then
                        GoTo ErrHandler
                    End If
                    JctObj(MaxJctIndex).ParseData(JctString, False, appNumbers.appNumberCurrent, 0, -1)

                End If
            Next i

            FORMMDI.displayStatus("Loading Scenario -- Setting Scenario Pipes")

            LoadScenario = "Setting Scenario Pipes"

            'PIPE DATA
            'Reading each of the pipes --

            'First check the parent scenario.
            Dim PipeDoneList As List(Of Integer) = New List(Of Integer)
            ResetDoneFlag(PipeDoneList, NumScenarioPipes)


            Dim NPipe As Integer
            Dim PipeString As String
            ' Pipes follow the same two-pass merge as junctions: first parent pipes, with scenario
            ' overrides or deletions applied, then scenario-only pipes.
            NPipe = ComponentData.ScenarioMgr.NumParentPipes + NumScenarioPipes
            MaxPipeIndex = 0

            'get parent data
            For i = 1 To ComponentData.ScenarioMgr.NumParentPipes
                Dim dummy_ID As Integer
                Dim dummy_Name As String
                ComponentData.ScenarioMgr.GetParentPipeInfo(i, dummy_ID, dummy_Name)
                ScenarioID = FindObjIndexInScenarioList(2, dummy_ID, 0, False)
                If ScenarioID > -1 Then    'parent loaded into scenario, use it!
                    PipeString = mvarScenarioPipeDataList(ScenarioID)
                    If PipeString.StartsWith("DELETED") Then
                        PipeString = ""
                    Else
                        PipeString = ComponentData.ScenarioMgr.BuildPipeScenarioData(1, dummy_Name, PipeString, "", False, appNumbers.appNumberCurrent, 0)
                    End If
                    PipeDoneList(ScenarioID) = True
                Else
                    PipeString = dummy_Name
                End If
                If Not String.IsNullOrEmpty(PipeString) Then
                    MaxPipeIndex = MaxPipeIndex + 1
                    If MaxPipeIndex Mod 50 = 0 Then
                        FORMMDI.displayStatus("Reading Pipe Data (" & FormatNumber(MaxPipeIndex / NPipe * 100, 0) & "%)")
                    End If
                    LoadScenario = "Reading Pipe Data --"

                    ' PipeObj grows by one slot per created pipe, which keeps the array bound
                    ' equal to MaxPipeIndex.
                    ReDim Preserve PipeObj(MaxPipeIndex)
                    Dim NewPipe As Pipe_Cls
                    PipeObj(MaxPipeIndex) = New Pipe_Cls
                    NewPipe = PipeObj(MaxPipeIndex)
                    NewPipe.PipeIndex = MaxPipeIndex
                    NewPipe.ScenarioName = ComponentData.ScenarioMgr.CurrentPathName
                    NewPipe.ParseData(PipeString, appNumbers.appNumberCurrent, 0)
                    ' The graphic link is added to the diagram document before it is snapped to
                    ' the grid and its properties are set, since those calls work against the
                    ' workspace view. The back-reference from GoPipe to its Pipe_Cls is set after
                    ' snapping.
                    FORMWorkspace.DiagramWS.Document.Add(NewPipe.GoPipe)
                    NewPipe.Selected = False   'reduce unnecessary drawing
                    FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, NewPipe.GoPipe)
                    NewPipe.GoPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
                    NewPipe.GoPipe.AFTPipe = PipeObj(MaxPipeIndex)
                    NewPipe.GoPipe.SetPipeProperties(FORMWorkspace.DiagramWS)
                    NewPipe = Nothing
                End If
            Next


            For i = 1 To NumScenarioPipes
                ' Scenario-only pipes parse their raw record directly, unlike parent pipes, which
                ' are first merged through BuildPipeScenarioData.
                If PipeDoneList(i - 1) = False Then
                    MaxPipeIndex = MaxPipeIndex + 1
                    If MaxPipeIndex Mod 50 = 0 Then
                        FORMMDI.displayStatus("Reading Pipe Data (" & FormatNumber(MaxPipeIndex / NPipe * 100, 0) & "%)")
                    End If
                    LoadScenario = "Reading Pipe Data --"

                    '''NOTE - same code appears in CoreDatabase (BuildScenarioFromExplorer procedure)

                    ReDim Preserve PipeObj(MaxPipeIndex)
                    Dim NewPipe As Pipe_Cls
                    PipeObj(MaxPipeIndex) = New Pipe_Cls
                    NewPipe = PipeObj(MaxPipeIndex)
                    NewPipe.PipeIndex = MaxPipeIndex
                    NewPipe.ScenarioName = ComponentData.ScenarioMgr.CurrentPathName

                    NewPipe.ParseData(mvarScenarioPipeDataList(i - 1), appNumbers.appNumberCurrent, 0)

                    FORMWorkspace.DiagramWS.Document.Add(NewPipe.GoPipe)
                    NewPipe.Selected = False   'reduce unnecessary drawing
                    FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, NewPipe.GoPipe)
                    NewPipe.GoPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
                    NewPipe.GoPipe.AFTPipe = PipeObj(MaxPipeIndex)
                    NewPipe.GoPipe.SetPipeProperties(FORMWorkspace.DiagramWS)
                    NewPipe = Nothing
                End If
            Next i

            'tank stuff.
            For i = 1 To MaxJctIndex
                With JctObj(i)
                    Select Case .JctType
                        Case Groundtk
                            ' When XTS is not enabled, any ground tank of another type is forced
                            ' to a simple tank, and its initially known parameters are set to not
                            ' used.
                            If Not XTSEnabled And .JTank.TankType <> Tank_Cls.TankTypeEnum.xtsSimpleTank Then
                                .JTank.TankType = Tank_Cls.TankTypeEnum.xtsSimpleTank
                                .JTank.KnownParametersInitially = Tank_Cls.KnownParametersInitiallyEnum.xtspNotUsed
                            End If
                    End Select
                End With
            Next i

            'convert due to change in units
            For i = 1 To MaxJctIndex
                ' The base area conversion runs on every loaded junction before the icons are set
                ' up, so the icons are built from converted values.
                JctObj(i).ConvertReduceBaseArea()
            Next i

            For i = 1 To MaxJctIndex
                LoadAndSetupJctIcon(i, FORMWorkspace.DiagramWS, False, 0, 0, True)
            Next i

            'NOTE - This code is mirrored in Core_Database.BuildScenarioFromExplorer
            'check material table numbers for consistency
            FORMMDI.displayStatus("Loading Scenario -- Checking Pipe Material")

            LoadScenario = "Checking Pipe Material"
            ' For the material check, only -1 stops the load. The custom junction and fitting
            ' checks below stop on any nonzero result.
            UserCancelled = CheckForUserPipeMaterials()
            If UserCancelled = -1 Then
                FORMMDI.displayStatus("User cancelled scenario loading.")

                LoadScenario = "User cancelled scenario loading."

                GoTo ErrHandler
            End If

            'check for existing libraray jct tables
            FORMMDI.displayStatus("Loading Scenario -- Checking Custom Junctions")

            LoadScenario = "Checking Custom Junctions"

            UserCancelled = CheckCustomJctDBData()
            If UserCancelled <> 0 Then
                FORMMDI.displayStatus("User cancelled scenario loading.")

                LoadScenario = "User cancelled scenario loading."

                GoTo ErrHandler
            End If

            'check for existing fitting and losses
            FORMMDI.displayStatus("Loading Scenario -- Checking Custom Fittings & Losses")

            LoadScenario = "Checking Custom Fittings & Losses"

            UserCancelled = CheckCustomFittingsLosses()
            If UserCancelled <> 0 Then
                FORMMDI.displayStatus("User cancelled scenario loading.")

                LoadScenario = "User cancelled scenario loading."

                GoTo ErrHandler
            End If

            'code added to look for fluids for this component in the .cti file
            'if fluid is not in scenario, alert the user
            FORMMDI.displayStatus("Loading Scenario -- Checking Library Fluids")

            LoadScenario = "Checking Library Fluids"

            ' For the library fluid check, -1 stops the load. A result of 2 sets ModelLoadError to
            ' FluidUpdateInBaseScenario and also exits without finishing. Any other value lets the
            ' load continue.
            UserCancelled = CheckProjectFluids()
            If UserCancelled = -1 Then
                FORMMDI.displayStatus("User cancelled scenario loading.")

                LoadScenario = "User cancelled scenario loading."

                GoTo ErrHandler
            ElseIf UserCancelled = 2 Then
                FORMMDI.displayStatus("Changing to Base Scenario.")

                LoadScenario = "Update Base Scenario Fluid"

                ModelLoadError = ModelLoadErrorEnum.FluidUpdateInBaseScenario

                GoTo ErrHandler

            End If
        End If

        ' This runs whether or not objects were rebuilt. For Chempak library fluids, the name
        ' "Water" becomes "Steam": on each mixture component when there is a mixture, otherwise on
        ' the fluid name itself. An alias is changed only if it also reads "Water".
        For CurFluid = 1 To SystemData.NumberOfProjectFluids
            With SystemData.ProjectFluid(CurFluid)

                If .FluidType = fltLibraryCP_Multi Or .FluidType = fltLibraryCP_Fixed Then
                    If .CPNumFluidsInMixture > 0 Then
                        'replace Water with Steam for CP multimixtures
                        For i = 1 To .CPNumFluidsInMixture
                            If .CPMixture(i).Fluidname = "Water" Then
                                .CPMixture(i).Fluidname = "Steam"
                                'when Chempak library update was not working we corrected he CP names
                                'but forgot / too lazy to correct the aliases.
                                If .CPMixture(i).FluidNameAlias = "Water" Then
                                    .CPMixture(i).FluidNameAlias = "Steam"
                                End If
                            End If
                        Next
                    Else
                        'Chempak was 100% pure water at the start so we do not change it
                        ''replace Water with Steam for CP water
                        If .FluidName = "Water" Then
                            .FluidName = "Steam"
                            'when Chempak library update was not working we corrected he CP names
                            'but forgot / too lazy to correct the aliases.
                            If .FluidNameAlias = "Water" Then
                                .FluidNameAlias = "Steam"
                            End If
                        End If
                    End If
                End If

            End With
        Next CurFluid

        CompareAllVRParamsToOutput()
        ClearAllSavedSelectedItems()
        ConvertMultiParamConstraints()

        ' The sizing panel is reset only when objects were rebuilt. Without automated sizing, a
        ' workspace showing the Sizing tab is switched back to the main workspace.
        If IsAutomatedSizingUsedAny() Then
            If DoObjcts Then
                FORMSizingPanel.ResetSizingPanelOnLoad()
            End If
        Else
            If FORMMDI.DockLayer.TabbedView1.ActiveDocument IsNot Nothing AndAlso FORMMDI.DockLayer.TabbedView1.ActiveDocument.Caption = "Sizing" Then
                FORMMDI.SetActiveForm(FORMWorkspace)
            End If
        End If

        'set gsc objects once all objects have been loaded
        GSCManager.SetObjectIndices()
        ' The GSC status is set after the object indices are resolved, since it depends on the
        ' objects loaded above.
        GSCManager.SetGSCStatus()

        'Initialize new model
        ResetGroupManagerToScenario(ComponentData.WkspGroups, True)
        'set group indices
        ComponentData.WkspGroups.SetObjectIndices()

        'set view to where left off and then set the zoom.
        FORMWorkspace.SetLastWorkspaceViewParameters(ScenarioLastWorkspaceXValue, ScenarioLastWorkspaceYValue, ScenarioLastZoom)

        For i = 1 To ComponentData.AnnotationMgr.NumAnnotations
            ' Only annotations that report a match for this scenario's FullPath are added. Each
            ' annotation's line is added before the annotation itself, and their stacking order is
            ' fixed afterwards by SetZorders.
            If ComponentData.AnnotationMgr(i)(1, FullPath) = True Then
                FORMWorkspace.DiagramWS.Document.Add(ComponentData.AnnotationMgr(i).GoAnnotation.Line)
                FORMWorkspace.DiagramWS.Document.Add(ComponentData.AnnotationMgr(i).GoAnnotation)
            End If
        Next i

        ComponentData.AnnotationMgr.SetZorders()

        ' A saved output time step beyond the loaded transient's total steps is reset to 0 so the
        ' output form does not point past the available data.
        If FORMOutput.CurrentStep > TransientControl.TotalTimeSteps Then
            FORMOutput.CurrentStep = 0
        End If

        LoadScenario = ""

        ' The diagram is redrawn once here, after all pipes, icons and annotations are in the
        ' document.
        FORMWorkspace.DiagramWS.EndUpdate()
        FORMWorkspace.DiagramWS.Invalidate()
        UpdateWorkspaceLabels(0)

        ' During batch file conversion, ModelLoadError keeps whatever value was set earlier
        ' instead of being cleared.
        If Not BatchFlagConvertFiles Then
            ModelLoadError = ModelLoadErrorEnum.NoErrors
        End If
        Exit Function

' Objects created before the stop are left in place, and the return value still holds the label of
' the stage that stopped the load.
ErrHandler:
        Exit Function

    End Function

    ''' <summary>
    ''' Only CopyLevel 0 or 1 changes anything. Each parent connection is written out with
    ''' BuildDBString and parsed into a new DatabaseObject, so the scenario ends up with its own
    ''' instances at indices 1 to N, followed by SetUpDBConnections. In EXE mode, unless
    ''' debuggingScenario is defined, run-time errors are skipped through Resume Next.
    ''' </summary>
    Friend Sub SetDBConnectsSameAsParent(ByRef CopyLevel As Integer)

#If Not debuggingScenario Then
        If EXE_Mode Then
            On Error Resume Next
        End If
#End If

        Dim tmpstring As String
        Dim i As Integer

        If CopyLevel = 1 Or CopyLevel = 0 Then
            'set num scenario  connects to # parent connects -1. (copy 0 through copy level -1)
            mvarNumScenarioDBConnects = mvarNumParentDBConnects

            'redim classes
            ReDim ScenarioDBObjs(mvarNumScenarioDBConnects)

            'add new dbobjects for each connect
            For i = 1 To mvarNumScenarioDBConnects


                tmpstring = mvarParentDBObjs(i).BuildDBString
                ScenarioDBObjs(i) = New DatabaseObject
                ScenarioDBObjs(i).ParseDBInfo(tmpstring, "", False)

            Next i
            SetUpDBConnections(False)
        End If

    End Sub

    ''' <summary>
    ''' FillStyle 0 shows the full path and any other value shows the name. The item data is always
    ''' the scenario index. The method recurses into each child scenario, so the list is filled
    ''' depth-first with each parent placed directly before its descendants.
    ''' </summary>
    Friend Sub LoadScenarioIntoList(ByRef LocalList As RENVEVIAListBox, ByRef FillStyle As Integer)

#If Not debuggingScenario Then
        If EXE_Mode Then
            On Error Resume Next
        End If
#End If

        Dim i As Integer

        With LocalList
            If FillStyle = 0 Then
                .RENVEVIAListAdd(FullPath, ComponentData.ScenarioMgr.GetScenarioIndex(FullPath))
            Else
                .RENVEVIAListAdd(Name, ComponentData.ScenarioMgr.GetScenarioIndex(FullPath))
            End If
        End With

        For i = 1 To ComponentData.ScenarioMgr.NumScenarios
            If ComponentData.ScenarioMgr.Scenario(i).Parent = FullPath Then
                ComponentData.ScenarioMgr.Scenario(i).LoadScenarioIntoList(LocalList, FillStyle)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Same listing and recursion as the plain list box overload, applied to the checked list box.
    ''' </summary>
    Friend Sub LoadScenarioIntoList(ByRef LocalList As RENVEVIACheckedListBox, ByRef FillStyle As Integer)

#If Not debuggingScenario Then
        If EXE_Mode Then
            On Error Resume Next
        End If
#End If

        Dim i As Integer

        With LocalList
            If FillStyle = 0 Then
                .RENVEVIAListAdd(FullPath, ComponentData.ScenarioMgr.GetScenarioIndex(FullPath))
            Else
                .RENVEVIAListAdd(Name, ComponentData.ScenarioMgr.GetScenarioIndex(FullPath))
            End If
        End With

        For i = 1 To ComponentData.ScenarioMgr.NumScenarios
            If ComponentData.ScenarioMgr.Scenario(i).Parent = FullPath Then
                ComponentData.ScenarioMgr.Scenario(i).LoadScenarioIntoList(LocalList, FillStyle)
            End If
        Next i

    End Sub

#End Region


End Class
