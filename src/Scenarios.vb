Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Math
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports CodeBase.CSManagerForm
Imports CodeBase.FormSupport_Arrow
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.Repository
Imports CodeBase.Fluid_Mod

Partial Friend Class Scenario

    'Define class level variables and properties


    'Archive set output data

    Friend Sub ReadScenarioOptControl(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef OrigFileAppNum As appNumbers, _
            ByRef OrigFileVer As Single, ByRef ErrLocation As String)

        'This subroutine loads in sizing control data, if any for the scenario

        Dim Heading As String
        Dim NumOptCtrlLinesLoad As Integer
        Dim ObjCat_Found As Boolean
        Dim ThisLineIsObjCat As Boolean
        Dim FirstEntry As String

        Dim NumOLines As Integer

        ' In EXE mode a failing statement is skipped and the next one runs. ErrLocation names this
        ' section while it runs and is cleared at the end.
        If EXE_Mode Then On Error Resume Next

        'If we are using the VBA debugging screen then don't trap errors
        ErrLocation = "Scenario Sizing Control"

        NumOptCtrlLinesLoad = 0

        ' Scenario 1 first tries the heading without a scenario suffix. Only when that finds no
        ' lines does it fall back to the per-scenario heading used by every other scenario.
        If ScenarioNum = 1 Then 'In the stand alone information is saved in the base conduit file
            ' Mercury and Titan files name the section OPTIMIZATION CONTROL; all others use SIZING
            ' CONTROL.
            If OrigFileAppNum = appNumbers.appNumberMercury Or OrigFileAppNum = appNumbers.appNumberTitan Then
                Heading = "[OPTIMIZATION CONTROL]"
            Else
                Heading = "[SIZING CONTROL]"
            End If
            Call NEWLoadHeadingData(FileNum, Heading, NumOptCtrlLinesLoad, False, False, True)
            If NumOptCtrlLinesLoad = 0 Then 'This is an older file that was saved prior to scenarios
                'Old files stored original sizing control here and then each scenario contained its own

                If OrigFileAppNum = appNumbers.appNumberMercury Or OrigFileAppNum = appNumbers.appNumberTitan Then
                    ' The heading must match exactly, including the scenario number and the
                    ' current Name, or no lines are found.
                    Heading = "[OPTIMIZATION CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
                Else
                    Heading = "[SIZING CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
                End If
                Call NEWLoadHeadingData(FileNum, Heading, NumOptCtrlLinesLoad, False, False, True)
            End If
        Else 'Each of the other scenarios contain each heading once they are saved at least once
            If OrigFileAppNum = appNumbers.appNumberMercury Or OrigFileAppNum = appNumbers.appNumberTitan Then
                Heading = "[OPTIMIZATION CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
            Else
                Heading = "[SIZING CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
            End If
            Call NEWLoadHeadingData(FileNum, Heading, NumOptCtrlLinesLoad, False, False, True)
        End If
        ' When no lines are found, mvarOptCtrlData is left as it was, not cleared.
        If NumOptCtrlLinesLoad > 0 Then
            Call ReturnLinesStoredAsDictionary(mvarOptCtrlData)
        End If

        'If we are updating originally from Mercury 5.n format then assume all the costing date is
        '  parent design level and needs to be stored that way (since this data is since converted to always
        '  be local and it condensed down to only a single settings set).  Thus, we need to move this
        '  from the local to the mvarCostSettingsData data holder.
        If (OrigFileAppNum = appNumbers.appNumberMercury And OrigFileVer = 5.0#) Or (OrigFileAppNum = appNumbers.appNumberTitan And OrigFileVer = 3.0#) Then
            ' Cost settings are rebuilt only from this file's control lines, so any earlier
            ' contents are dropped first.
            mvarCostSettingsData.Clear()
            If NumOptCtrlLines > 0 Then

                'Before processing the data lines grab the optimization level info line and number of options set
                '  (if any) since the costing data is  dependent on this value (and the cost setup may be placed
                '  in the data lines before the opt level info line).
                NumOLines = 0
                For Each OptKey As String In New List(Of String)(mvarOptCtrlData.Keys)
                    ThisLineIsObjCat = False
                    ObjCat_Found = False
                    FirstEntry = ""
                    ' The four objective keys are stored under the cost names CostLevel,
                    ' CostDataType, NumberOfCostTypes and CostTypes.
                    Select Case ToUpperAFT(OptKey)
                        Case ToUpperAFT("OptimizationLevel")
                            ThisLineIsObjCat = True
                            ObjCat_Found = True
                            FirstEntry = OptKey
                            Heading = "CostLevel"
                        Case ToUpperAFT("ObjectiveCategory")
                            ThisLineIsObjCat = True
                            ObjCat_Found = True
                            FirstEntry = OptKey
                            Heading = "CostDataType"
                        Case ToUpperAFT("NumberOfObjectiveCostTypes")
                            ThisLineIsObjCat = True
                            ObjCat_Found = True
                            FirstEntry = OptKey
                            Heading = "NumberOfCostTypes"
                        Case ToUpperAFT("ObjectiveCostTypes")
                            ThisLineIsObjCat = True
                            ObjCat_Found = True
                            FirstEntry = OptKey
                            Heading = "CostTypes"
                        Case ToUpperAFT("SystemLife"), ToUpperAFT("WarnPipeSubCosts"), ToUpperAFT("InterestRate"), ToUpperAFT("InflationRate"), ToUpperAFT("MaxInitialCost")
                            ThisLineIsObjCat = True
                            ObjCat_Found = False
                            FirstEntry = OptKey
                            NumOLines = NumOLines + 1
                            Heading = OptKey
                    End Select
                    If FirstEntry <> "" Then
                        'Write this one to the cost setting data list
                        mvarCostSettingsData.Add(Heading, mvarOptCtrlData.Item(OptKey))
                    End If

                    If NumOLines > 0 And (FirstEntry = "" Or ObjCat_Found) Then
                        mvarOptCtrlData.Remove(FirstEntry)
                    End If

                Next OptKey

            End If
        End If

        ErrLocation = ""
    End Sub

    Friend Property ScenarioEnthalpyModel As String
        Get
            If EXE_Mode Then On Error Resume Next

            With ScenarioSysProps
                ' When there is no first project fluid, the property reports "None" instead of a
                ' model name.
                If .ProjectFluid(1) IsNot Nothing Then
                    ScenarioEnthalpyModel = Fluid_Mod.GetEnthalpyModelText(.EnthalpyModel)
                Else
                    ScenarioEnthalpyModel = "None"
                End If
            End With
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' CopyLevel 0 copies every group. Levels 1, 2, 3 and 9 copy one group each, and
    ''' DependentDesignCase is copied only at level 0. The same level is then passed on to the cost
    ''' settings.
    ''' </summary>
    Friend Sub SetOptControlSameAsParent(ByRef CopyLevel As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        With OptimizationData
            If CopyLevel = 1 Or CopyLevel = 0 Then
                .OptimizeLevel = mvarParentOptCtrl.OptimizeLevel
            End If

            If CopyLevel = 2 Or CopyLevel = 0 Then
                .GeneralStrategy = mvarParentOptCtrl.GeneralStrategy
                .Method = mvarParentOptCtrl.Method
                ' Only ParamVal is copied for each entry, up to the parent's count. The target
                ' arrays must already hold that many entries, since they are not resized here.
                .NumDOTCtrlData = mvarParentOptCtrl.NumDOTCtrlData
                For i = 1 To .NumDOTCtrlData
                    .DOTCtrlData(i).ParamVal = mvarParentOptCtrl.DOTCtrlData(i).ParamVal
                Next i
                .NumGACtrlData = mvarParentOptCtrl.NumGACtrlData
                For i = 1 To .NumGACtrlData
                    .GACtrlData(i).ParamVal = mvarParentOptCtrl.GACtrlData(i).ParamVal
                Next i
            End If

            If CopyLevel = 3 Or CopyLevel = 0 Then
                .ObjectiveCategory = mvarParentOptCtrl.ObjectiveCategory
                .MinMaxFlag = mvarParentOptCtrl.MinMaxFlag
                .NumObjectiveCostTypes = mvarParentOptCtrl.NumObjectiveCostTypes
                For i = 1 To .NumObjectiveCostTypes
                    .ObjectiveCostType(i) = mvarParentOptCtrl.ObjectiveCostType(i)
                Next i
                .InfoOnlyCostTypes.Clear()
                For i = 0 To mvarParentOptCtrl.InfoOnlyCostTypes.Count - 1
                    .InfoOnlyCostTypes.Add(mvarParentOptCtrl.InfoOnlyCostTypes(i))
                Next
                .MaterialOptLevel = mvarParentOptCtrl.MaterialOptLevel
                .InstallOptLevel = mvarParentOptCtrl.InstallOptLevel
                .EnergyOptLevel = mvarParentOptCtrl.EnergyOptLevel
                .MaintOptLevel = mvarParentOptCtrl.MaintOptLevel
                .CostSettingType = mvarParentOptCtrl.CostSettingType
            End If

            If CopyLevel = 0 Then
                .DependentDesignCase = mvarParentOptCtrl.DependentDesignCase
            End If

            If CopyLevel = 9 Or CopyLevel = 0 Then
                .CommonSizeGroupType = mvarParentOptCtrl.CommonSizeGroupType
                ' Links tied to custom size groups are reset after the group type changes.
                Call ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)
            End If
        End With

        Call SetCostSettingsSameAsParent(CopyLevel)

    End Sub

    ''' <summary>
    ''' CopyLevel 0 copies everything. Levels 1, 3, 4, 5, 6 and 8 copy one group each, and
    ''' WarnForNoPipeSubCosts is copied only at level 0.
    ''' </summary>
    Friend Sub SetCostSettingsSameAsParent(ByRef CopyLevel As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        With CostSettings
            If CopyLevel = 1 Or CopyLevel = 0 Then
                .CostLevel = mvarParentCostSettings.CostLevel
            End If

            If CopyLevel = 3 Or CopyLevel = 0 Then
                .CostDataType = mvarParentCostSettings.CostDataType
                .NumCostTypes = mvarParentCostSettings.NumCostTypes
                For i = 1 To .NumCostTypes
                    .CostType(i) = mvarParentCostSettings.CostType(i)
                Next i
            End If

            If CopyLevel = 4 Or CopyLevel = 0 Then
                .SystemLife = mvarParentCostSettings.SystemLife
                .SystemLifeUnits = mvarParentCostSettings.SystemLifeUnits
            End If

            If CopyLevel = 5 Or CopyLevel = 0 Then
                .InterestRate = mvarParentCostSettings.InterestRate
                .InflationRate = mvarParentCostSettings.InflationRate
                .RatePerPeriod = mvarParentCostSettings.RatePerPeriod
            End If

            If CopyLevel = 6 Or CopyLevel = 0 Then
                .MaxInitialCost = mvarParentCostSettings.MaxInitialCost
                .MaxInitialCostUnits = mvarParentCostSettings.MaxInitialCostUnits
            End If

            If CopyLevel = 8 Or CopyLevel = 0 Then
                .EnergyCostSource = mvarParentCostSettings.EnergyCostSource
                .EnergyCostValue = mvarParentCostSettings.EnergyCostValue
                .EnergyCostUnits = mvarParentCostSettings.EnergyCostUnits
                .EnergyCostPerUnits = mvarParentCostSettings.EnergyCostPerUnits
            End If

            If CopyLevel = 0 Then
                .WarnForNoPipeSubCosts = mvarParentCostSettings.WarnForNoPipeSubCosts
            End If
        End With
    End Sub

    ''' <summary>
    ''' CopyLevel 0 or 1 copies the fluid and property model settings; 0 or 3 copies the ambient,
    ''' gravity, transition and STP settings.
    ''' </summary>
    Friend Sub SetSysPropsSameAsParent_Arrow(CopyLevel As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        With SystemData
            If CopyLevel = 1 Or CopyLevel = 0 Then
                .DatabaseSource = mvarParentSysProps.DatabaseSource

                'free up the fluid objects before resizing the array
                For i = 1 To .NumberOfProjectFluids
                    .ProjectFluid(i) = Nothing
                Next i
                .NumberOfProjectFluids = mvarParentSysProps.NumberOfProjectFluids
                If .NumberOfProjectFluids > 0 Then
                    ReDim .ProjectFluid(.NumberOfProjectFluids)
                    For i = 1 To .NumberOfProjectFluids
                        ' Each scenario fluid is a new Fluid object filled from the parent's data,
                        ' never the parent's own reference.
                        .ProjectFluid(i) = New Fluid
                        .ProjectFluid(i).CopyMeFromFluidData(mvarParentSysProps.ProjectFluid(i), False, False, False)
                    Next i
                Else
                    ' When the parent has no fluids, a single blank fluid is still created, so
                    ' ProjectFluid(1) always exists after this copy.
                    ReDim .ProjectFluid(1)
                    .ProjectFluid(1) = New Fluid
                End If

                .FractionUnitsType = mvarParentSysProps.FractionUnitsType
                .InterpolationAccuracy = mvarParentSysProps.InterpolationAccuracy
                .StateModel = mvarParentSysProps.StateModel
                .EnthalpyModel = mvarParentSysProps.EnthalpyModel
                .GammaAccuracy = mvarParentSysProps.GammaAccuracy
                .SonicSpeedAccuracy = mvarParentSysProps.SonicSpeedAccuracy
                .HeatXferAvailable = mvarParentSysProps.HeatXferAvailable
                .GammaSource = mvarParentSysProps.GammaSource
                .GammaUser = mvarParentSysProps.GammaUser
                .CompressibilityFactorUser = mvarParentSysProps.CompressibilityFactorUser
            End If

            If CopyLevel = 3 Or CopyLevel = 0 Then
                .AmbientPressure = mvarParentSysProps.AmbientPressure
                .AmbientPressureUnits = mvarParentSysProps.AmbientPressureUnits
                .PAmbientPSIA = mvarParentSysProps.PAmbientPSIA
                .Gravity = mvarParentSysProps.Gravity
                .ReTransLam = mvarParentSysProps.ReTransLam
                .ReTransTurb = mvarParentSysProps.ReTransTurb
                .AccelerationSource = mvarParentSysProps.AccelerationSource
                .STPTemperature = mvarParentSysProps.STPTemperature
                .STPTemperatureUnits = mvarParentSysProps.STPTemperatureUnits
                .STPPressure = mvarParentSysProps.STPPressure
                .STPPressureUnits = mvarParentSysProps.STPPressureUnits
            End If

        End With

    End Sub

    Friend Sub ConvertJctsInScenario()

        'This subroutine is called any time the ConvertCalcs subroutine called in modFileIO is set to true
        '  That routine sets that function to true any time the Application number is less than current
        '  or the Application number is equal and the version is less than current version.

        If EXE_Mode Then On Error Resume Next

        Dim ThisParentJctNum As Integer
        Dim ParentJctTypeNum As Integer
        Dim ThisParentJctName As String
        Dim ThisJctDataStr As String
        Dim NeedsConversionFlag As Boolean

        Dim JctIndex As Integer
        Dim JctNum As Integer


        'Sets all these to uncompared to begin with (keep those that do not occur in the parent level list).
        Dim ScenarioJctNum As New List(Of Integer)
        ' Every scenario jct starts unmatched (0). Jcts matched to a parent jct are set to -1
        ' below, and only those still 0 are handled in the second loop.
        Call ResetDoneFlag(ScenarioJctNum, NumScenarioJcts)


        'First, run any van conversions necessary.
        For ThisParentJctNum = 1 To ScenarioMgr.NumParentJcts

            'Get this parent level jct data
            Call ScenarioMgr.GetParentJctInfo(ThisParentJctNum, ParentJctTypeNum, ThisParentJctName)

            'Start by seeing if the parent JctNum already exists in the scenario.
            'If NOT, just go on, but skip any op jcts that need to be deleted (they
            '  do not occur in this scenario so do NOT need to be deleted here).
            'If YES, then make sure the jct type agrees and make the change once the scenario
            '  list copy has been made (if not already).
            'Note: The parent pointers in the scenario list were just converted in the call of
            '  UpdateScenarioJctsWithJctTypeChange (called from UpdateScenarios).

            'Note: The PipeDataFlag is set to true if any reading of the pipe data has been done
            '      here (usually because of the jct type change or the old format of the op jct names.
            '      If tru, it means the pipe Dictioinary list needs to be updated for the conversion

            JctIndex = FindObjIndexInScenarioList(1, ParentJctTypeNum, 0, False)

            ' Parent jcts that do not exist in this scenario are skipped; no new scenario entries
            ' are ever created here.
            If JctIndex > -1 Then 'this scenario contains this junction
                ThisJctDataStr = mvarScenarioJctDataList.Item(JctIndex)

                ' Deleted lines only get the text conversion. They are never parsed into a
                ' junction object.
                If ThisJctDataStr.StartsWith("DELETED") Then 'DO NOT DO THIS

                    'Need to now check for any changes that are needed for this jct's data.
                    ScenarioMgr.ConvertJctDataLine(ThisParentJctName, ThisJctDataStr, NeedsConversionFlag)
                    If NeedsConversionFlag = True Then

                        'Enter the changed data into the scenario datalist
                        mvarScenarioJctDataList.Item(JctIndex) = ThisJctDataStr

                    End If

                Else 'this jct exists in this scenario in a data line format

                    'Need to now check for any changes that are needed for this jct's data.
                    ScenarioMgr.ConvertJctDataLine(ThisParentJctName, ThisJctDataStr, NeedsConversionFlag)
                    If NeedsConversionFlag Then

                        'Use the JunctionCommon class to load up the data for this component
                        JctObj(0).InitializeJctType(GetObjJctType(ThisJctDataStr))
                        JctObj(0).ParseData(ThisJctDataStr, False, appNumbers.appNumberCurrent, 0, -1)

                        ThisJctDataStr = JctObj(0).BuildData(False, False)

                        'Add this data to the scenario data collection.
                        mvarScenarioJctDataList.Item(JctIndex) = ScenarioMgr.BuildJctScenarioData(2, ThisParentJctName, ThisJctDataStr, "")
                    End If
                End If

                'Note: no need to update its PipeSysPointer here because each scenario
                '  has its OWN network level arrays.

                'Sets to "READ" flag to prevent this one from being checked for below
                ScenarioJctNum.Item(JctIndex) = -1

            Else
                'no-do not allow this as a new addition.  This is only for Op Juncts, not new ones!
            End If
        Next ThisParentJctNum

        'Then, check for (and remove) all jcts that do not occur in the parent design or remove from
        '  the design (if deleted).
        For JctNum = 0 To NumScenarioJcts - 1

            If ScenarioJctNum.Item(JctNum) = 0 Then
                'This jct in the scenario does NOT occur in the Parent list and thus
                '  is being removed from the parent but skipped from the archive list (so
                '  take no action--keeps from parent list.

                'This jct in the scenario does NOT occur in the Parent list and needs to be
                '  deleted in the scenario too!
                'We need to completely delete out the old summary collection and create a new
                '  deleted version in the (actual) summary collection (but only pipe lines
                '  get actually deleted in the scenario--it only sets a deleted flag).

                ThisParentJctName = ""
                ThisJctDataStr = mvarScenarioJctDataList.Item(JctNum)
                ScenarioMgr.ConvertJctDataLine(ThisParentJctName, ThisJctDataStr, NeedsConversionFlag)
                If NeedsConversionFlag Then

                    'Use the JunctionCommon class to load up the data for this component
                    JctObj(0).InitializeJctType(GetObjJctType(ThisJctDataStr))
                    JctObj(0).ParseData(ThisJctDataStr, False, appNumbers.appNumberCurrent, 0, -1)

                    ThisJctDataStr = JctObj(0).BuildData(False, False)

                    mvarScenarioJctDataList.Item(JctNum) = ThisJctDataStr

                End If

            End If
        Next JctNum

    End Sub


    Friend Sub WriteScenarioArchiveOptPipeData(ByRef StreamWriter As System.IO.StreamWriter)

        Dim SetNum As Integer
        Dim PipeNum As Integer

        If EXE_Mode Then On Error Resume Next

        'Write out the number of archived pipes
        StreamWriter.WriteLine("NumberOfArchiveOptPipes= " & ToSTR(mvarNumArchiveOptPipes))

        'Now write all the pipe data of the archive lists
        For SetNum = 1 To mvarNumArchiveSets
            For PipeNum = 1 To mvarNumArchiveOptPipes
                StreamWriter.WriteLine(mvarOptPipeArchiveData(PipeNum, SetNum))
            Next PipeNum
        Next SetNum
    End Sub

    ''' <summary>
    ''' Jct archives go to a file number through PrintLine, while pipe archives go through a
    ''' StreamWriter. The caller must have the matching output open for each.
    ''' </summary>
    Friend Sub WriteScenarioArchiveOptJctData(ByRef FileNum As Integer)

        Dim SetNum As Integer
        Dim JctNum As Integer

        If EXE_Mode Then On Error Resume Next

        'Write out the number of archived Jcts
        PrintLine(FileNum, "NumberOfArchiveOptJcts= " & ToSTR(mvarNumArchiveOptJcts))

        'Now write all the Jct data of the archive lists
        For SetNum = 1 To mvarNumArchiveSets
            For JctNum = 1 To mvarNumArchiveOptJcts
                PrintLine(FileNum, mvarOptJctArchiveData(JctNum, SetNum))
            Next JctNum
        Next SetNum
    End Sub

    Friend Sub UpdateCurrentScenarioOptCtrl(Optional ByRef ForceFullBuild As Boolean = False)
        'This subroutine updates only those values that are different from the already inputed
        '  parent control string.  We do not need to save extra data lines that are the same.

        Dim TempStr As String
        Dim LoadAllDOTFlag As Boolean
        Dim LoadAllGAFlag As Boolean
        Dim Index As Integer
        Dim LoadAll As Boolean

        If EXE_Mode Then On Error Resume Next

        mvarOptCtrlData.Clear()

        LoadAll = False
        ' mvarOptCtrlData was cleared just above, so when no automated sizing is used the scenario
        ' keeps no sizing control lines at all.
        If Not IsAutomatedSizingUsedAny() Then Exit Sub

        'If this is the Parent then do a "full build" (everything true or loaded/sent to the file)
        If ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then
            LoadAll = True
        Else
            If ForceFullBuild Then
                LoadAll = True
            Else
                If DisconnectedFlag Then
                    LoadAll = True
                End If
            End If
        End If

        With ScenarioOptCtrl
            ' A changed optimization level sets LoadAll, so every control line after this one is
            ' written in full, not just the lines that differ from the parent.
            If .OptimizeLevel <> mvarParentOptCtrl.OptimizeLevel Or LoadAll Then mvarOptCtrlData.Add("OptimizationLevel", ToSTR(.OptimizeLevel)) : LoadAll = True
            If IsAutomatedSizingUsedAny() Then
                If .GeneralStrategy <> mvarParentOptCtrl.GeneralStrategy Or LoadAll Then mvarOptCtrlData.Add("GeneralStrategy", ToSTR(.GeneralStrategy))
                If .Method <> mvarParentOptCtrl.Method Or LoadAll Then mvarOptCtrlData.Add("Method", ToSTR(.Method))
                If .MinMaxFlag <> mvarParentOptCtrl.MinMaxFlag Or LoadAll Then mvarOptCtrlData.Add("MinMaxFlag", ToSTR(.MinMaxFlag))
                If .ObjectiveCategory <> mvarParentOptCtrl.ObjectiveCategory Or LoadAll Then mvarOptCtrlData.Add("ObjectiveCategory", ToSTR(.ObjectiveCategory))
                ' The whole ObjectiveCostTypes list is written when the count differs or when any
                ' one entry differs, never a partial list. For example, three types 1, 3, 4 are
                ' stored as "1, 3, 4".
                If .NumObjectiveCostTypes <> mvarParentOptCtrl.NumObjectiveCostTypes Or LoadAll Then
                    mvarOptCtrlData.Add("NumberOfObjectiveCostTypes", ToSTR(.NumObjectiveCostTypes))
                    LoadAllDOTFlag = True
                Else
                    LoadAllDOTFlag = False
                End If
                ' Entries are compared by index up to this scenario's count only. Parent entries
                ' past that count are never looked at.
                If LoadAllDOTFlag = False Then
                    For Index = 1 To .NumObjectiveCostTypes
                        If .ObjectiveCostType(Index) <> mvarParentOptCtrl.ObjectiveCostType(Index) Then
                            LoadAllDOTFlag = True
                            Exit For
                        End If
                    Next Index
                End If
                If LoadAllDOTFlag Then
                    TempStr = ""
                    For Index = 1 To .NumObjectiveCostTypes
                        If Index > 1 Then TempStr = TempStr & ", "
                        TempStr = TempStr & CStr(.ObjectiveCostType(Index))
                    Next Index
                    mvarOptCtrlData.Add("ObjectiveCostTypes", TempStr)
                End If

                ' The four monetary opt levels are refreshed here, before they are compared with
                ' the parent's.
                Call UpdateMonetaryOptLevelVariables()

                If .MaterialOptLevel <> mvarParentOptCtrl.MaterialOptLevel Or LoadAll Then mvarOptCtrlData.Add("MaterialOptLevel", ToSTR(.MaterialOptLevel))
                If .InstallOptLevel <> mvarParentOptCtrl.InstallOptLevel Or LoadAll Then mvarOptCtrlData.Add("InstallOptLevel", ToSTR(.InstallOptLevel))
                If .EnergyOptLevel <> mvarParentOptCtrl.EnergyOptLevel Or LoadAll Then mvarOptCtrlData.Add("EnergyOptLevel", ToSTR(.EnergyOptLevel))
                If .MaintOptLevel <> mvarParentOptCtrl.MaintOptLevel Or LoadAll Then mvarOptCtrlData.Add("MaintOptLevel", ToSTR(.MaintOptLevel))
                If .CostSettingType <> mvarParentOptCtrl.CostSettingType Or LoadAll Then mvarOptCtrlData.Add("CostSettingType", ToSTR(.CostSettingType))
                ' The key is "DependentDesign", not the property name; the reader must use this
                ' same key.
                If .DependentDesignCase <> mvarParentOptCtrl.DependentDesignCase Or LoadAll Then mvarOptCtrlData.Add("DependentDesign", ToSTR(.DependentDesignCase))
                ' LoadAllDOTFlag is reused here for the gradient values; the objective cost type
                ' result above has already been acted on.
                If .NumDOTCtrlData <> mvarParentOptCtrl.NumDOTCtrlData Or LoadAll Then
                    mvarOptCtrlData.Add("NumGradientInfo", ToSTR(.NumDOTCtrlData))
                    LoadAllDOTFlag = True
                Else
                    LoadAllDOTFlag = False
                End If
                If LoadAllDOTFlag = False Then
                    For Index = 1 To .NumDOTCtrlData
                        If .DOTCtrlData(Index).ParamVal <> mvarParentOptCtrl.DOTCtrlData(Index).ParamVal Then
                            LoadAllDOTFlag = True
                            Exit For
                        End If
                    Next Index
                End If
                If LoadAllDOTFlag Then
                    TempStr = ""
                    For Index = 1 To .NumDOTCtrlData
                        If Index > 1 Then TempStr = TempStr & ", "
                        TempStr = TempStr & CDecimalWrite(ToSTR(.DOTCtrlData(Index).ParamVal))
                    Next Index
                    mvarOptCtrlData.Add("GradientInfo", TempStr)
                End If
                If .NumGACtrlData <> mvarParentOptCtrl.NumGACtrlData Or LoadAll Then
                    mvarOptCtrlData.Add("NumGeneticInfo", ToSTR(.NumGACtrlData))
                    LoadAllGAFlag = True
                Else
                    LoadAllGAFlag = False
                End If
                If LoadAllGAFlag = False Then
                    For Index = 1 To .NumGACtrlData
                        If .GACtrlData(Index).ParamVal <> mvarParentOptCtrl.GACtrlData(Index).ParamVal Then
                            LoadAllGAFlag = True
                            Exit For
                        End If
                    Next Index
                End If
                If LoadAllGAFlag Then
                    TempStr = ""
                    For Index = 1 To .NumGACtrlData
                        If Index > 1 Then TempStr = TempStr & ", "
                        TempStr = TempStr & CDecimalWrite(ToSTR(.GACtrlData(Index).ParamVal))
                    Next Index
                    mvarOptCtrlData.Add("GeneticInfo", TempStr)
                End If
                If .CommonSizeGroupType <> mvarParentOptCtrl.CommonSizeGroupType Or LoadAll Then mvarOptCtrlData.Add("CommonSizeGroupType", ToSTR(.CommonSizeGroupType))
                ' LockAfterRun, PanelLockStatus, OptLevelIsDiscrete and
                ' ShowOnlyCommonSizingMethods are always written, whether or not they match the
                ' parent.
                mvarOptCtrlData.Add("LockAfterRun", ToSTR(.LockAfterRun))
                TempStr = ""
                ' Seven lock flags, indices 0 to 6, are joined into one comma separated line.
                For Index = 0 To 6
                    If Index > 0 Then TempStr = TempStr & ", "
                    TempStr = TempStr & CBooleanWrite(.PanelLockStatus(Index))
                Next
                mvarOptCtrlData.Add("PanelLockStatus", TempStr)
                mvarOptCtrlData.Add("OptLevelIsDiscrete", ToSTR(.OptLevelIsDiscrete))
                mvarOptCtrlData.Add("ShowOnlyCommonSizingMethods", ToSTR(.ShowOnlyCommonSizingMethods))
            End If

        End With
    End Sub


End Class
