' Holds the program-wide model state as module fields and provides helpers that read or reset it.
' Output parameter groups are the main shared key: one set of functions maps an
' OutputParamGroupEnum value to its parameter array, its display order in OutputData, its display
' name, or whether the current app and enabled modules allow it. CreateLayerFromConvertedParams
' uses those groups to split converted visual report parameters between the global pipe and
' junction selections, then builds a non-editable layer from every scenario's pipe and junction
' rows. The Load...Defaults routines write default values into GeneralPref, GuideSettings or a
' caller's TransientControlStyle. Option Compare Text makes the = operator on strings
' case-insensitive, and Option Strict Off lets functions without a declared return type return
' Object.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module ComponentData

    Friend ConvertedAlertIDs As Dictionary(Of Integer, List(Of Integer))
    Friend SystemData As SystemProperties
    Friend SolutionData As SolutionInfo
    Friend OutputData As OutputStyle
    Friend ParameterData As ParameterSpecs
    Friend WorkspacePref As WorkspaceInfo
    Friend GeneralPref As GeneralPrefDef
    Friend SectioningData As SectioningProperties
    Friend PFAParameters As PFAParamsStruct
    Friend ATKFMethodUndefined As Boolean
    Friend NumCustomJcts As Integer
    ''' <summary>
    ''' Declared without bounds, so this array is Nothing until it is assigned or ReDim'd; the same
    ''' holds for every other array field here that has no initializer.
    ''' </summary>
    Friend CustomJctObj() As CustomJct
    Friend NumCustomFluids As Integer
    Friend CustomFluidObj() As Fluid
    Friend NumCustomInsulations As Integer
    Friend CustomInsulationObj() As Insulation
    Friend PipeMaterialList() As PipeMaterial
    Friend NumberOfPipeMaterials As Integer
    Friend ScenarioMgr As ScenarioManager
    Friend PipeTagRegister As TagRegistry
    Friend JctTagRegister As TagRegistry
    Friend Bookmarks As Bookmark
    Friend WkspGroups As GroupManager
    Friend GroupMasterRegistry As GroupManager
    Friend NumberOfComponentTypes() As Integer
    ''' <summary>
    ''' GetOutputParamGroupFromGroupNumber returns these arrays themselves rather than copies, so a
    ''' caller that changes an element through the returned array changes the module field.
    ''' </summary>
    Friend PipeOutputParams() As OutputParameter
    Friend JctOutputParams() As OutputParameter
    Friend PipeTransOutputParams() As OutputParameter
    Friend JctTransOutputParams() As OutputParameter
    Friend PumpSumOutputParams() As OutputParameter
    Friend HexSumOutputParams() As OutputParameter
    Friend HexTransSumOutputParams() As OutputParameter
    Friend ValveSumOutputParams() As OutputParameter
    Friend JctTransGraphOutputParams() As OutputParameter
    Friend PumpTransSumOutputParams() As OutputParameter
    Friend ValveTransSumOutputParams() As OutputParameter
    Friend TankSumOutputParams() As OutputParameter
    Friend TankTransSumOutputParams() As OutputParameter
    Friend PipeOptOutputParams() As OutputParameter
    Friend CostReportOutputParams() As OutputParameter
    Friend PipeHTOutputParams() As OutputParameter
    Friend SlurryOutputParams() As OutputParameter
    Friend SlurryTransOutputParams() As OutputParameter
    Friend PipeInternalParams() As OutputParameter
    Friend ForceSumOutputParams() As OutputParameter
    Friend PipeSpecialParams() As OutputParameter
    Friend JctSpecialParams() As OutputParameter
    Friend JctConnectNumberUndoArray() As Integer
    Friend JctDefineUndoArray() As Integer
    Friend PipeDefineUndoArray() As Integer
    Friend JctDeltas() As JctDeltaType
    Friend NumJctDeltas As Integer
    Friend AddLossMgr As CAddLossMgr
    Friend NumPipeLossProgramData As Integer
    Friend AddLossDefs As AddLossType
    Friend NumDatabases As Integer
    Friend NumStaticDatabases As Integer
    Friend DatabaseObj() As DatabaseObject
    Friend PipeCostDatabase As CostMgr
    Friend JctCostDatabase As CostMgr
    Friend AddLossCostDatabase As CostMgr
    Friend EnergyCostDatabase As CostMgr
    Friend CostScaleDatabase As CostMgr
    Friend UniquePipeSet As UniquePipeManager
    Friend RawDataManager As RawDataSetMgr

    ''' <summary>
    ''' Set to True only at the end of CreateLayerFromConvertedParams, after the layer and its tag
    ''' lists have been filled.
    ''' </summary>
    Public ConvertedVRParamLayerCreated As Boolean = False
    Friend VRParamsConvertedForLayers As New List(Of ParameterCombination)

    ''' <summary>
    ''' Creates one non-editable layer and moves the given parameters into
    ''' CurrentPipeSelectedParameters and CurrentJctSelectedParameters. It then collects every pipe
    ''' and junction number, from all scenarios, whose ShowOnVR bit 4 is set, and hands both the
    ''' selections and the tag dictionaries to LayerUpdateSelectedTextParameters in a single final
    ''' sync.
    ''' </summary>
    Sub CreateLayerFromConvertedParams(ByVal ListToConvert As List(Of ParameterCombination),
                                       Optional ByVal FromAssistantImport As Boolean = False, Optional ByVal scenariopath As String = "",
                                       Optional MakeLayerVisible As Boolean = False)

        Dim LayerText As String = "[Imported Visual Report Parameters]"
        ' A scenario-specific label is used only when both conditions hold; for example,
        ' scenariopath "Base" with FromAssistantImport gives "[Imported 'Base' Visual Report
        ' Parameters]". An empty path keeps the generic label even for assistant imports.
        If FromAssistantImport And Not scenariopath = "" Then
            LayerText = "[Imported '" & scenariopath & "' Visual Report Parameters]"
        End If
        Dim NewLayer As Workspace_Layers_DS.LayerRow = LayerInsert(LayerText, LayerCategoryEnum.Standard, False, False)

        ' The new layer goes to sort position 0, its visibility comes from the caller, and users
        ' cannot edit it.
        NewLayer.LayerSort = 0
        NewLayer.LayerVisible = MakeLayerVisible
        NewLayer.LayerEditable = False
        ' Turning this off and clearing both applied tag collections gives the layer its own empty
        ' per-object lists, which the scenario loops below then fill.
        DisplayTextSpecByLayer(NewLayer.LayerID).AppliedObjectsSameAsLayerObjects = False
        DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Clear()
        DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Clear()

        ' These lists record which numbers are already applied, so a pipe or junction found in
        ' several scenarios is added to the layer's tags only once.
        Dim PipeTagsAdded As New List(Of Integer)
        Dim JctTagsAdded As New List(Of Integer)
        ' One temporary pipe and one temporary junction are reused to parse every row, rather than
        ' creating a new object per row.
        Dim tempPipe As New Pipe_Cls
        Dim tempJct As New JunctionCommon

        ' Clearing first means the converted list replaces any earlier selection instead of adding
        ' to it.
        CurrentPipeSelectedParameters.Clear()
        CurrentJctSelectedParameters.Clear()

        Dim TempString As String

        For Each paramobj In ListToConvert
            ' The enum name decides the branch. For example, paramGroupPipeTransient.ToString
            ' gives "paramGroupPipeTransient", whose upper-case form contains "PIPE", so it goes
            ' to the pipe list. paramGroupPipeSizing, paramGroupForces and
            ' paramGroupSlurryTransient match here as well.
            If paramobj.Group.ToString.ToUpper.Contains("PIPE") Or paramobj.Group.ToString.ToUpper.Contains("FORCES") Or paramobj.Group.ToString.ToUpper.Contains("SLURRY") Then
                Dim tempparam As ParameterCombination
                ' Any name parameter is replaced by the pipe-common parameter with ID 1, keeping
                ' its original units, so the different name variants all end up as that one entry.
                If IsNameParam(paramobj.Group, paramobj.ID) Then
                    tempparam = New ParameterCombination(OutputParamGroupEnum.paramGroupPipeSpecial, 1, paramobj.Units)
                Else
                    tempparam = paramobj
                End If

                ' List.Contains decides duplicates, so a parameter already in the selection is not
                ' appended a second time.
                If Not CurrentPipeSelectedParameters.Contains(tempparam) Then
                    CurrentPipeSelectedParameters.Add(tempparam)
                End If

            ElseIf paramobj.Group = OutputParamGroupEnum.paramGroupJctSpecial Or paramobj.Group = OutputParamGroupEnum.paramGroupJct Or paramobj.Group = OutputParamGroupEnum.paramGroupHexSmry Or
                paramobj.Group = OutputParamGroupEnum.paramGroupHexTransient Or paramobj.Group = OutputParamGroupEnum.paramGroupValveSmry Or paramobj.Group = OutputParamGroupEnum.paramGroupValveTransient Or
            paramobj.Group = OutputParamGroupEnum.paramGroupPmpSmry Or paramobj.Group = OutputParamGroupEnum.paramGroupPmpTransient Then

                ' Only the junction groups listed in the ElseIf reach this branch. A parameter in
                ' any other group, such as paramGroupJctTransient or either tank group, matches
                ' neither branch and is dropped.
                Dim tempparam As ParameterCombination
                If IsNameParam(paramobj.Group, paramobj.ID) Then
                    tempparam = New ParameterCombination(OutputParamGroupEnum.paramGroupJctSpecial, 1, paramobj.Units)
                Else
                    tempparam = paramobj
                End If
                If Not CurrentJctSelectedParameters.Contains(tempparam) Then
                    CurrentJctSelectedParameters.Add(tempparam)
                End If


            End If
        Next

        ' Scenarios are indexed from 1 to NumScenarios, while each scenario's pipe and junction
        ' row lists are indexed from 0.
        For i = 1 To ScenarioMgr.NumScenarios
            For j = 0 To ScenarioMgr.Scenario(i).NumScenarioPipes - 1
                TempString = ScenarioMgr.Scenario(i).ScenarioPipeListData(j)


                ' Rows with a run of empty fields, an empty first or last field, or a DELETED
                ' prefix are skipped before parsing. For example, ",12,..." is skipped because it
                ' starts with a comma.
                If TempString.Contains(",,,") Or TempString.StartsWith(",") Or TempString.EndsWith(",") Or TempString.StartsWith("DELETED") Then
                    Continue For

                End If

                ' The temp flag is set again before every parse of the reused object.
                tempPipe.ThisIsATempObj = True

                tempPipe.ParseData(TempString)
                ' A pipe is added only if it is not already recorded and bit 4 of its ShowOnVR
                ' value is 1. VB's And evaluates both sides even when the first one is False.
                If Not PipeTagsAdded.Contains(tempPipe.Number) And CommonNumbers.GetBit(4, tempPipe.ShowOnVR) = 1 Then
                    PipeTagsAdded.Add(tempPipe.Number)
                    ' The pipe number is both the dictionary key and the number stored in the
                    ' ObjectDisplayText.
                    DisplayTextSpecByLayer(NewLayer.LayerID).AppliedPipeTags.Add(tempPipe.Number, New ObjectDisplayText(True, tempPipe.Number))
                End If

            Next
            For k = 0 To ScenarioMgr.Scenario(i).NumScenarioJcts - 1
                TempString = ScenarioMgr.Scenario(i).ScenarioJctListData(k)


                ' Junction rows go through the same skip filter as pipe rows above.
                If TempString.Contains(",,,") Or TempString.StartsWith(",") Or TempString.EndsWith(",") Or TempString.StartsWith("DELETED") Then
                    Continue For

                End If

                tempJct.ThisIsATempObj = True

                tempJct.ParseData(TempString)
                ' The same bit 4 test and duplicate check as for pipes, here applied to junction
                ' numbers.
                If Not JctTagsAdded.Contains(tempJct.Number) And CommonNumbers.GetBit(4, tempJct.ShowOnVR) = 1 Then
                    JctTagsAdded.Add(tempJct.Number)
                    DisplayTextSpecByLayer(NewLayer.LayerID).AppliedJctTags.Add(tempJct.Number, New ObjectDisplayText(True, tempJct.Number))

                End If

            Next
        Next


        ' This runs after both selection lists and both tag collections are complete, so the layer
        ' is synced once with the full set.
        LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentAppliedObjects, NewLayer.LayerID, False)
        ConvertedVRParamLayerCreated = True
    End Sub

    ''' <summary>
    ''' Returns False when the group depends on a module that is off for this app, and True
    ''' otherwise, including for groups it does not check. For example, with app number Arrow and
    ''' XTSEnabled False, paramGroupPipeTransient gives False. The heat transfer check applies to
    ''' every app: paramGroupPipeHT gives False whenever IsHeatTransferModeled is False.
    ''' </summary>
    Function CheckModulesForUserDefaultParamGroup(ByVal ParamGroup As OutputParamGroupEnum, ByVal CurrentAppNum As appNumbers) As Boolean
        If (CurrentAppNum = appNumbers.appNumberFathom Or CurrentAppNum = appNumbers.appNumberArrow) And Not XTSEnabled Then
            If ParamGroup = OutputParamGroupEnum.paramGroupPipeTransient Or ParamGroup = OutputParamGroupEnum.paramGroupJctTransient Or
ParamGroup = OutputParamGroupEnum.paramGroupPmpTransient Or ParamGroup = OutputParamGroupEnum.paramGroupTankTransient Or ParamGroup = OutputParamGroupEnum.paramGroupValveTransient Or
ParamGroup = OutputParamGroupEnum.paramGroupHexTransient Then
                Return False 'separate modules now
            End If
        End If

        If (CurrentAppNum = appNumbers.appNumberFathom Or CurrentAppNum = appNumbers.appNumberArrow) And Not ANSEnabled Then
            If ParamGroup = OutputParamGroupEnum.paramGroupPipeSizing Then Return False 'ANS module
        End If

        If (CurrentAppNum = appNumbers.appNumberFathom Or CurrentAppNum = appNumbers.appNumberImpulse) And Not SSLEnabled Then
            If ParamGroup = OutputParamGroupEnum.paramGroupSlurry Or ParamGroup = OutputParamGroupEnum.paramGroupSlurryTransient Then Return False 'separate modules now
        End If
        If Not IsHeatTransferModeled() Then
            If ParamGroup = OutputParamGroupEnum.paramGroupPipeHT Then Return False
        End If

        Return True

    End Function

    Friend MDPref As ModelDataPref = New ModelDataPref()
    Friend WorkspaceLabelsPref As New WorkspaceLabelDefaults



    Friend GraphParameters As New GraphParamSelection(False)
    Friend AnnotationMgr As New AnnotationMgr_Cls
    Friend DesignAlertMgr As New DesignAlertMgr_Cls
    Friend SolutionUtilitiesData As New AnalysisSetup.SolutionUtilitiesData
    ''' <summary>
    ''' An upper bound of 29 allocates 30 elements, indexed 0 through 29.
    ''' </summary>
    Friend ToolboxData(29) As ToolboxInfo
    Friend TransientControl As TransientControlStyle
    Friend GuideSettings As GuideSettingsStruct
    Friend Lock As LockPreferences
    Public IsImportInProgress As Boolean = False
    Friend SizingPrefs As sizingPreferences

    ' Method for text specific to CheckpointDiagFreq enumeration
    ' values, where "Text" is meant as a key/prompt, not as a value.
    Public Function Text(ByVal CheckpointDiagFreq As CheckpointDiagFreq)
        ' Because no return type is declared, the function returns Object under Option Strict Off.
        ' A value that matches none of the three cases reaches End Function and returns Nothing.
        Select Case CheckpointDiagFreq
            Case CodeBase.CheckpointDiagFreq.Always
                Return "Always"
            Case CodeBase.CheckpointDiagFreq.OnError
                Return "On Simulation-Ending Error"
            Case CodeBase.CheckpointDiagFreq.Never
                Return "Never"
        End Select
    End Function

#Region "Output Parameter Group Numbers and Names"

    ''' <summary>
    ''' Each case returns the matching module array. An unmatched group, including
    ''' CostReportOutputParams and PipeInternalParams, which have no case here, gets a new
    ''' zero-length array. A matched field that was never assigned is still returned as Nothing.
    ''' </summary>
    Friend Function GetOutputParamGroupFromGroupNumber(ByVal OutputParamGroup As OutputParamGroupEnum) As OutputParameter()
        Select Case OutputParamGroup
            Case OutputParamGroupEnum.paramGroupPipe
                Return PipeOutputParams
            Case OutputParamGroupEnum.paramGroupPipeTransient
                Return PipeTransOutputParams
            Case OutputParamGroupEnum.paramGroupPipeHT
                Return PipeHTOutputParams
            Case OutputParamGroupEnum.paramGroupPipeSizing
                Return PipeOptOutputParams
            Case OutputParamGroupEnum.paramGroupSlurry
                Return SlurryOutputParams
            Case OutputParamGroupEnum.paramGroupSlurryTransient
                Return SlurryTransOutputParams
            Case OutputParamGroupEnum.paramGroupForces
                Return ForceSumOutputParams
            Case OutputParamGroupEnum.paramGroupJct
                Return JctOutputParams
            Case OutputParamGroupEnum.paramGroupJctTransient
                Return JctTransOutputParams
            Case OutputParamGroupEnum.paramGroupPmpSmry
                Return PumpSumOutputParams
            Case OutputParamGroupEnum.paramGroupPmpTransient
                Return PumpTransSumOutputParams
            Case OutputParamGroupEnum.paramGroupValveSmry
                Return ValveSumOutputParams
            Case OutputParamGroupEnum.paramGroupValveTransient
                Return ValveTransSumOutputParams
            Case OutputParamGroupEnum.paramGroupHexSmry
                Return HexSumOutputParams
            Case OutputParamGroupEnum.paramGroupHexTransient
                Return HexTransSumOutputParams
            Case OutputParamGroupEnum.paramGroupTankSmry
                Return TankSumOutputParams
            Case OutputParamGroupEnum.paramGroupTankTransient
                Return TankTransSumOutputParams
            Case OutputParamGroupEnum.paramGroupPipeSpecial
                Return PipeSpecialParams
            Case OutputParamGroupEnum.paramGroupJctSpecial
                Return JctSpecialParams
            Case Else
                Return New OutputParameter() {}
        End Select
    End Function

    ''' <summary>
    ''' Reads the display order arrays from OutputData. The two common groups, paramGroupPipeSpecial
    ''' and paramGroupJctSpecial, have no case here, so they fall to the empty array just like
    ''' unknown groups.
    ''' </summary>
    Private Function GetOutputDisplayOrderGroupFromGroupNumber(ByVal OutputParamGroup As OutputParamGroupEnum) As OutputDisplayStruct()
        With OutputData
            Select Case OutputParamGroup
                Case OutputParamGroupEnum.paramGroupPipe
                    Return .DisplayOrderPipe
                Case OutputParamGroupEnum.paramGroupPipeTransient
                    Return .DisplayOrderPipeTrans
                Case OutputParamGroupEnum.paramGroupPipeHT
                    Return .DisplayOrderPipeHT
                Case OutputParamGroupEnum.paramGroupPipeSizing
                    Return .DisplayOrderPipeOpt
                Case OutputParamGroupEnum.paramGroupSlurry
                    Return .DisplayOrderSlurry
                Case OutputParamGroupEnum.paramGroupSlurryTransient
                    Return .DisplayOrderSlurryTrans
                Case OutputParamGroupEnum.paramGroupForces
                    Return .DisplayOrderForceSum
                Case OutputParamGroupEnum.paramGroupJct
                    Return .DisplayOrderJct
                Case OutputParamGroupEnum.paramGroupJctTransient
                    Return .DisplayOrderJctTrans
                Case OutputParamGroupEnum.paramGroupPmpSmry
                    Return .DisplayOrderPumpSum
                Case OutputParamGroupEnum.paramGroupPmpTransient
                    Return .DisplayOrderPumpTrans
                Case OutputParamGroupEnum.paramGroupValveSmry
                    Return .DisplayOrderValveSum
                Case OutputParamGroupEnum.paramGroupValveTransient
                    Return .DisplayOrderValveTrans
                Case OutputParamGroupEnum.paramGroupHexSmry
                    Return .DisplayOrderHexSum
                Case OutputParamGroupEnum.paramGroupHexTransient
                    Return .DisplayOrderHexTrans
                Case OutputParamGroupEnum.paramGroupTankSmry
                    Return .DisplayOrderTankSum
                Case OutputParamGroupEnum.paramGroupTankTransient
                    Return .DisplayOrderTankTrans
                Case Else
                    Return New OutputDisplayStruct() {}
            End Select
        End With
    End Function

    ''' <summary>
    ''' Returns the label shown for a group, or an empty string for an unmatched group. The pump and
    ''' tank labels depend on the app number.
    ''' </summary>
    Friend Function GetOutputGroupNameFromGroupNumber(ByVal OutputParamGroup As OutputParamGroupEnum) As String
        Select Case OutputParamGroup
            Case OutputParamGroupEnum.paramGroupPipe
                Return "Pipe"
            Case OutputParamGroupEnum.paramGroupPipeTransient
                Return "Pipe Transient"
            Case OutputParamGroupEnum.paramGroupPipeHT
                Return "Pipe Heat Transfer"
            Case OutputParamGroupEnum.paramGroupPipeSizing
                Return "Pipe Sizing"
            Case OutputParamGroupEnum.paramGroupSlurry
                Return "Pipe Slurry"
            Case OutputParamGroupEnum.paramGroupSlurryTransient
                Return "Pipe Slurry Transient"
            Case OutputParamGroupEnum.paramGroupForces
                Return "Pipe Forces"
            Case OutputParamGroupEnum.paramGroupJct
                Return "Junction"
            Case OutputParamGroupEnum.paramGroupJctTransient
                Return "Junction Transient"
            Case OutputParamGroupEnum.paramGroupPmpSmry
                ' When GetAppNumber("") returns 6 or 20, pump groups are labelled "Compressor/Fan"
                ' and tank groups "Tank"; any other app gets "Pump" and "Reservoir". The function
                ' is called once for each side of the Or.
                If GetAppNumber("") = 6 Or GetAppNumber("") = 20 Then Return "Compressor/Fan"
                Return "Pump"
            Case OutputParamGroupEnum.paramGroupPmpTransient
                If GetAppNumber("") = 6 Or GetAppNumber("") = 20 Then Return "Compressor/Fan Transient"
                Return "Pump Transient"
            Case OutputParamGroupEnum.paramGroupValveSmry
                Return "Valve"
            Case OutputParamGroupEnum.paramGroupValveTransient
                Return "Valve Transient"
            Case OutputParamGroupEnum.paramGroupHexSmry
                Return "Heat Exchanger"
            Case OutputParamGroupEnum.paramGroupHexTransient
                Return "Heat Exchanger Transient"
            Case OutputParamGroupEnum.paramGroupTankSmry
                If GetAppNumber("") = 6 Or GetAppNumber("") = 20 Then Return "Tank"
                Return "Reservoir"
            Case OutputParamGroupEnum.paramGroupTankTransient
                If GetAppNumber("") = 6 Or GetAppNumber("") = 20 Then Return "Tank Transient"
                Return "Reservoir Transient"
            Case OutputParamGroupEnum.paramGroupPipeSpecial
                Return "Pipe Common"
            Case OutputParamGroupEnum.paramGroupJctSpecial
                Return "Junction Common"
            Case Else
                Return ""
        End Select
    End Function

    Public Function GetJctTypeFromOtherApp(ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single, ByRef OtherAppJctType As Integer) As Object


        Dim OriginalNumber As Integer = OtherAppJctType


        ' A junction type that Version.IsJctTypeValidForApp accepts is passed through unchanged,
        ' boxed as Object. The app number and version arguments are not consulted.
        If Version.IsJctTypeValidForApp(OtherAppJctType) Then Return OtherAppJctType

        ' Any type the current app does not accept becomes BRANCH. For example, an invalid type 57
        ' comes back as JunctionTypeEnum.BRANCH.
        Return JunctionTypeEnum.BRANCH

    End Function

    ''' <summary>
    ''' Overwrites every field of the caller's structure in place through ByRef, so any earlier
    ''' values are lost.
    ''' </summary>
    Friend Sub LoadTransientControlDefaults(ByRef LocalUDT As TransientControlStyle)
        With LocalUDT
            .StartTime = 0
            .StopTime = -1 'ISA-4.6.3 - OK
            .TimeStep = 1 'ISA-4.6.3 - OK
            .TimeUnits = ParameterData.PreferredUnits(24) 'Pref changes from Project to Program are made in SetDefaultUnits()
            ' The time step shares the time unit, so StartTime, StopTime and TimeStep are all read
            ' in the same preferred unit.
            .TimeStepUnits = .TimeUnits
            .StartTimeSeconds = 0
            .StopTimeSeconds = 0
            .Frequency = 1 'time steps per reported output data point; 1 reports after every time step
            .DifferenceMethod = 0 'central difference method is default
            .RelativeTolerance = 0.00001 'related to percent of error in simulation (eqivalent to 5e-05 in initial dev version) 'ISA-4.6.3 - OK
            .AbsoluteTolerance = 0.0001   'related to amount of error in simulation, in feet (equivalent to 0.0005 ft in initial development version) 'ISA-4.6.3 - OK
            .AbsoluteToleranceUnits = "feet"
            .MaxIterations = 10000
            .Relaxation = 1.0 'no relaxation is default 'ISA-4.6.3 - OK
            ' -1 here, like StopTime above, is a marker value, distinct from any real step count.
            .TotalTimeSteps = -1
        End With

    End Sub

    Friend Sub LoadPFAParameterDefaults(ByRef LocalUDT As PFAParamsStruct)
    End Sub

#End Region
    ''' <summary>
    ''' Returns the junction type stored as the first field of a saved junction row, skipping a
    ''' DELETED prefix if there is one.
    ''' </summary>
    Friend Function GetObjJctType(ByRef DataString As String) As Integer

        ' Only in EXE_Mode, a failure in any later line is skipped and execution continues with
        ' the next statement, so the function can return whatever JctType holds at that point
        ' instead of raising the error.
        If EXE_Mode Then
            On Error Resume Next
        End If


        Dim JctTypeStr As String = ""
        Dim SubStart As Integer = 0
        Dim SubLen As Integer
        Dim JctType As Integer

        SubStart = 1
        If DataString.StartsWith("DELETED") Then
            ' "DELETED," is 8 characters long, so with 1-based positions the first real field
            ' starts at character 9.
            SubStart = 9 'start after "DELETED,"
        Else
            SubStart = 1
        End If

        ' GetStringData places the text it extracts from position SubStart into JctTypeStr; SubLen
        ' receives a length that this function does not use further.
        Call GetStringData(DataString, SubStart, 0, JctTypeStr, SubLen)

        JctType = CInteger(JctTypeStr)

        Return JctType

    End Function
    ''' <summary>
    ''' Resets every GeneralPref field to its default. When called outside startup, it also stops
    ''' the running auto-save through AutoSaveObj.
    ''' </summary>
    Friend Sub LoadGeneralPrefDefaults(Optional ByRef FromStartup As Boolean = False)
        With GeneralPref
            .AutoSave = False
            .AutoSaveMinutes = 10
            .RecoveryFileEnabled = True
            .RecoveryFileMinutes = 5
            ' At startup, StopAutoSave is not called.
            If Not FromStartup Then
                AutoSaveObj.StopAutoSave()
            End If
            .NumBackups = 3
            .BackupLocation = "None"
            .DefaultFolder = "None"
            .NumDefaultFolders = 0
            ' Each count is zeroed along with its array, so the number fields stay consistent with
            ' the Nothing arrays.
            .DefaultFolders = Nothing
            ' A ComplexityLevel below 100 gets both options forced on; 100 or higher gets both
            ' off.
            If ComplexityLevel < 100 Then
                .SaveLastScenario = True 'forced on for novice users
                .PromptWhenOpening = True 'forced on for novice users
            Else
                .SaveLastScenario = False
                .PromptWhenOpening = False
            End If

            .NumDatabaseLocations = 0
            .DatabaseLocations = Nothing
            .NumConfigFileLocations = 0
            .ConfigFileLocations = Nothing
            .FilesInUnicode = False
            .ShowNewVersionWelcomeAtStartup = True
            .ShowVisualReportWindow = False
            .ShowStartUpWindow = True
            .MaxDataPointsInTables = 100
            .ConfirmClearOutput = True
            .HighlightRequired = True
            .HighlightColor = Color.LightCyan
            ' GraphMaxTotalPoints is a separate global, not a GeneralPref field, but it is reset
            ' here as well.
            GraphMaxTotalPoints = 500000
            .ExtrapolateData = 0
            .NumFlashes = 20
            .EnterToCloseForm = False 'was true in Pro 9 ANS 3 Beta branch - starting with Pro 9 ANS 4, and all TFS branches after self-merge, is false
            .ShowActivateModulesStartup = True 'or product 13.1 beta. false is new default when user upgrades to 13.1 final or higher.
            .ShowOrthoTips = True
            .ShowASFluidAccuracy = False
            .ShowForceSetSummaryMessage = True
            .GraphAnimationFilePreference = "MP4" 'should be the last defined format

            .NFPAAccessMode = NFPAmodeEnum.NFPAmodeUnavailable 'NFPA Defaults
            .NFPAHWValue = 120 'Default for C_Value = 120.
            .NFPAAmbientPressure = 1
            .NFPAAmbientPressureUnits = "atm"
            .LockAfterRun = False

            .ScenCompareShowAllObjs = True
            .ScenCompareShowAllParams = False
            .ScenCompareColorDifferences = False
        End With
    End Sub

    ''' <summary>
    ''' Sets the graph guide to show automatically and then applies the color defaults; the
    ''' FromStartup argument does not change what is set.
    ''' </summary>
    Friend Sub LoadGuideSettingsDefaults(Optional ByRef FromStartup As Boolean = False)
        With GuideSettings 'LOAD GUIDE SETTINGS DATA

            .AutoShowGraphGuide = True

            ' The module field itself is passed to SetGuideColorDefaults, after AutoShowGraphGuide
            ' has been set.
            SetGuideColorDefaults(GuideSettings)

        End With
    End Sub

End Module
