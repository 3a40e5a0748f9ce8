' Compares this scenario's fluid and system properties with its parent's and builds key/value
' lines of the differences, then writes those lines and the scenario's other dictionaries and
' lists as sections of a text stream. The section writers share a pattern: they write nothing when
' their line count is zero, use a bare header for scenario 1 and a header tagged with the scenario
' number and name for any other scenario. The archive writers put a count line first and then the
' rows, indexed by archive set. Junction and pipe tags are kept in lists that run in step, by
' index, with their data lines. A data line that begins with "DELETED" marks a removed object. The
' constructor creates every collection before the default routine runs, because that routine
' clears them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Text.Json.Serialization
Imports System.Windows.Forms

Partial Friend Class Scenario

    ' APPENDING SYS PROP DATA (Used for printouts and the command line interface and doesn't require all the build steps)
    '==================================================================================================================
    Friend Sub UpdateCurrentScenarioSysProps(Optional ByRef ForceFullBuild As Boolean = False)

        Dim i As Integer
        Dim SetFullBuild As Boolean
        Dim FullBuildRequired As Boolean
        ' Reused below as the index of a mixture within a fluid, not as a scenario number.
        Dim ThisScenario As Integer

        ' With On Error Resume Next, a failing comparison or Add moves on to the next statement,
        ' so the dictionary can end up with only some of its entries.
        If EXE_Mode Then On Error Resume Next

        ' Cleared first so that each Add below uses a key that is new within this call;
        ' Dictionary.Add throws on a duplicate key.
        mvarSysPropData.Clear()

        ' Always do full build for the base scenario and whenever disconnected
        '=====================================================================
        FullBuildRequired = False   'Initialize

        'Change 05/08/2023 - To add a flag to force full build (used for SaveData command)
        If 1 = ComponentData.ScenarioMgr.GetScenarioIndex(FullPath) Then
            FullBuildRequired = True
        Else
            ' ForceFullBuild is passed ByRef but only read here, so the caller's value is never
            ' changed.
            If ForceFullBuild = True Then
                FullBuildRequired = True
            Else

                If DisconnectedFlag Then FullBuildRequired = True
            End If
        End If


        ' FLUID PROPERTY SECTION
        '=====================================================================
        ' Tests the case where only certain fluid properties have been changed or 
        ' the fluid definitions have not changed, but the amount of fluid has increased   
        With ScenarioSysProps

            ' Header parameters
            If .DatabaseSource <> mvarParentSysProps.DatabaseSource Or FullBuildRequired Then mvarSysPropData.Add("Fluid Database Source", ToSTR(.DatabaseSource))

            ' This flag covers only the fluid section. One differing fluid rewrites every fluid,
            ' not just the one that changed.
            SetFullBuild = False

            ' Fluid parameters
            If (.NumberOfProjectFluids <> mvarParentSysProps.NumberOfProjectFluids) Then
                SetFullBuild = True
            Else
                ' Runs only when the two fluid counts match, so the parent's ProjectFluid(i)
                ' exists for each 1-based index i.
                For i = 1 To ScenarioSysProps.NumberOfProjectFluids
                    If .ProjectFluid(i).FluidName <> mvarParentSysProps.ProjectFluid(i).FluidName Then
                        SetFullBuild = True
                    ElseIf (.ProjectFluid(i).FluidType <> mvarParentSysProps.ProjectFluid(i).FluidType) Then
                        SetFullBuild = True
                    ' Mixture fractions are compared only for CP and OSM fluids. A fluid of any
                    ' other type with the same name and type counts as unchanged.
                    ElseIf .ProjectFluid(i).FluidType = DBDataTypesEnum.FluidTypeCP OrElse .ProjectFluid(i).FluidType = DBDataTypesEnum.FluidTypeOSM Then
                        If (.ProjectFluid(i).CPNumFluidsInMixture <> mvarParentSysProps.ProjectFluid(i).CPNumFluidsInMixture) Then
                            SetFullBuild = True
                        Else
                            ' Exit For leaves only this mixture loop; the check at the end of the
                            ' fluid loop then ends the outer loop too.
                            For ThisScenario = 1 To .ProjectFluid(i).CPNumFluidsInMixture ' NumberOfMixtures
                                If (.ProjectFluid(i).CPMixture(ThisScenario).MixtureFraction <> mvarParentSysProps.ProjectFluid(i).CPMixture(ThisScenario).MixtureFraction) Then SetFullBuild = True : Exit For
                            Next
                        End If

                    End If
                    If SetFullBuild Then Exit For
                Next
            End If

            ' Example: the parent has 2 fluids and the scenario has 3, so the counts differ and
            ' "Number of Fluids"=3 is written, followed by "Fluid 1" to "Fluid 3".
            If SetFullBuild Or FullBuildRequired Then
                mvarSysPropData.Add("Number of Fluids", ToSTR(.NumberOfProjectFluids))
                For i = 1 To .NumberOfProjectFluids
                    mvarSysPropData.Add("Fluid " & ToSTR(i), .ProjectFluid(i).BuildData(False, False))
                Next
            End If

        End With

        ' SYSTEM PARAMETER SECTION
        '=====================================================================
        ' Tests the case where only certain system parameters have been changed
        With ScenarioSysProps

            'APS000372 - Fluid Properties Interpolation Type implemented
            If .InterpolationAccuracy <> mvarParentSysProps.InterpolationAccuracy Or FullBuildRequired Then mvarSysPropData.Add("Interpolation Type", ToSTR(.InterpolationAccuracy))

            ' Each property pair is written when the value, its units (where there are units) or
            ' the full-build flag differs. Values with units are written as number, comma, units.
            If .AmbientPressure <> mvarParentSysProps.AmbientPressure Or .AmbientPressureUnits <> mvarParentSysProps.AmbientPressureUnits Or FullBuildRequired Then mvarSysPropData.Add("Ambient Pressure", CDecimalWrite(ToSTR(.AmbientPressure)) & "," & .AmbientPressureUnits)
            If .AmbientPressureVariation <> mvarParentSysProps.AmbientPressureVariation Or FullBuildRequired Then mvarSysPropData.Add("Ambient Pressure Variation", CDecimalWrite(ToSTR(.AmbientPressureVariation)))
            'GODAVARI
            If .AmbientPressSubZeroDensity <> mvarParentSysProps.AmbientPressSubZeroDensity Or .AmbientPressSubZeroDensityUnits <> mvarParentSysProps.AmbientPressSubZeroDensityUnits Or FullBuildRequired Then mvarSysPropData.Add("Sub-zero Density", CDecimalWrite(ToSTR(.AmbientPressSubZeroDensity)) & "," & .AmbientPressSubZeroDensityUnits)
            ' The table is compared through its built text, so any difference in that text counts
            ' as a change. The text is built a third time when it is written.
            If .AmbientPressureTable.BuildDataSetData(True) <> mvarParentSysProps.AmbientPressureTable.BuildDataSetData(True) Or FullBuildRequired Then mvarSysPropData.Add("Ambient Pressure Table", .AmbientPressureTable.BuildDataSetData(True))
            'Change for GODAVARI for StateModel - code review item 14006-GODAVARI
            If .StateModel <> mvarParentSysProps.StateModel Or FullBuildRequired Then mvarSysPropData.Add("StateModel", ToSTR(.StateModel))
            If .EnthalpyModel <> mvarParentSysProps.EnthalpyModel Or FullBuildRequired Then mvarSysPropData.Add("EnthalpyModel", ToSTR(.EnthalpyModel))

            If .GammaAccuracy <> mvarParentSysProps.GammaAccuracy Or FullBuildRequired Then mvarSysPropData.Add("Gamma Accuracy", ToSTR(.GammaAccuracy))
            If .GammaSource <> mvarParentSysProps.GammaSource Or FullBuildRequired Then mvarSysPropData.Add("Gamma Source", ToSTR(.GammaSource))
            If .GammaUser <> mvarParentSysProps.GammaUser Or FullBuildRequired Then mvarSysPropData.Add("Gamma User", ToSTR(.GammaUser))
            If .CompressibilityFactorUser <> mvarParentSysProps.CompressibilityFactorUser Or FullBuildRequired Then mvarSysPropData.Add("Z User", ToSTR(.CompressibilityFactorUser))

            If .SonicSpeedAccuracy <> mvarParentSysProps.SonicSpeedAccuracy Or FullBuildRequired Then mvarSysPropData.Add("Sonic Accuracy", ToSTR(.SonicSpeedAccuracy))
            If .FractionUnitsType <> mvarParentSysProps.FractionUnitsType Or FullBuildRequired Then mvarSysPropData.Add("Fraction Units Type", ToSTR(.FractionUnitsType))

            If .AccelerationSource <> mvarParentSysProps.AccelerationSource Or FullBuildRequired Then mvarSysPropData.Add("Acceleration Source", ToSTR(.AccelerationSource))
            If .Gravity <> mvarParentSysProps.Gravity Or FullBuildRequired Then mvarSysPropData.Add("Gravity", CDecimalWrite(ToSTR(.Gravity)))

            ' Slurry entries are written only in slurry mode, even on a full build.
            If SlurryMode() Then
                If .SlurryType <> mvarParentSysProps.SlurryType Or FullBuildRequired Then mvarSysPropData.Add("Slurry Type", CDecimalWrite(ToSTR(.SlurryType)))
                If .SlurryCalcMethod <> mvarParentSysProps.SlurryCalcMethod Or FullBuildRequired Then mvarSysPropData.Add("Slurry Calc Method", CDecimalWrite(ToSTR(.SlurryCalcMethod)))
            End If

            If .ReTransLam <> mvarParentSysProps.ReTransLam Or FullBuildRequired Then mvarSysPropData.Add("ReTransLam", CDecimalWrite(ToSTR(.ReTransLam)))
            If .ReTransTurb <> mvarParentSysProps.ReTransTurb Or FullBuildRequired Then mvarSysPropData.Add("ReTransTurb", CDecimalWrite(ToSTR(.ReTransTurb)))

            If .STPPressure <> mvarParentSysProps.STPPressure Or .STPPressureUnits <> mvarParentSysProps.STPPressureUnits Or FullBuildRequired Then mvarSysPropData.Add("STP Pressure", CDecimalWrite(ToSTR(.STPPressure)) & "," & .STPPressureUnits)
            If .STPTemperature <> mvarParentSysProps.STPTemperature Or .STPTemperatureUnits <> mvarParentSysProps.STPTemperatureUnits Or FullBuildRequired Then mvarSysPropData.Add("STP Temperature", CDecimalWrite(ToSTR(.STPTemperature)) & "," & .STPTemperatureUnits)

        End With

    End Sub

    ''' <summary>
    ''' Writes the lines built by UpdateCurrentScenarioSysProps, so that sub must run first for the
    ''' section to be current.
    ''' </summary>
    Friend Sub WriteScenarioFluids(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioNum As Integer)

        Dim SectionHeader As String

        If EXE_Mode Then On Error Resume Next

        ' When NumSysPropLines is zero nothing is written, not even the blank separator line.
        If NumSysPropLines = 0 Then Exit Sub

        ' Example: ScenarioNum 3 with the name High Flow gives "[FLUID DATA -- SCENARIO #3 -- High
        ' Flow]".
        If ScenarioNum = 1 Then
            SectionHeader = "[FLUID DATA]"
        Else
            SectionHeader = "[FLUID DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        StreamWriter.WriteLine()
        StreamWriter.WriteLine(SectionHeader)

        For Each DataItem As KeyValuePair(Of String, String) In mvarSysPropData
            ' Lines are written as "Key= Value". The settings section uses "Key=Value" and the VR
            ' and database sections use "Key = Value", so a reader must accept all three forms.
            StreamWriter.WriteLine(DataItem.Key & "= " & DataItem.Value)
        Next

    End Sub

    ''' <summary>
    ''' Writes a count line, then one line per junction entry, including entries added by
    ''' AddDeletedObjText.
    ''' </summary>
    Friend Sub WriteScenarioJctData(ByRef StreamWriter As System.IO.StreamWriter)

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        StreamWriter.WriteLine("NumberOfJunctions= " & ToSTR(mvarScenarioJctDataList.Count))
        For i = 1 To mvarScenarioJctDataList.Count
            ' The List is zero-based, so the 1-based counter is shifted down by one.
            StreamWriter.WriteLine(mvarScenarioJctDataList(i - 1))
        Next

    End Sub

    ''' <summary>
    ''' Prints junction lines to the debug output only for the junction type; the function never
    ''' assigns a return value, so it returns Nothing.
    ''' </summary>
    Friend Function dbgWriteScenarioDataToImediateWindow(ByVal ObjType As ComponentData.objtypesEnum) As Object

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypeJct
                Debug.Print("NumScenarioJcts = " & NumScenarioJcts)
                ' Bounded by NumScenarioJcts rather than the list's Count.
                For i As Integer = 0 To NumScenarioJcts - 1
                    Debug.Print(mvarScenarioJctDataList(i))
                Next
        End Select

    End Function

    ''' <summary>
    ''' Only the messages of the last archive set, index mvarNumArchiveSets, are written, and only
    ''' under transient XTS analysis.
    ''' </summary>
    Friend Sub WriteScenarioArchiveTransientMessage(ByRef StreamWriter As System.IO.StreamWriter)

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        If mvarNumArchiveSets >= 1 And GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
            StreamWriter.WriteLine("NumberOfMessages= " & ToSTR(mvarTransientMessageArchiveNumber(mvarNumArchiveSets)))
            For i = 1 To mvarTransientMessageArchiveNumber(mvarNumArchiveSets)
                ' Each line is the junction tag, a comma, then the message text.
                StreamWriter.WriteLine(ToSTR(mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, i)) & "," & mvarTransientMessageArchive(mvarNumArchiveSets, i))
            Next
        Else
            ' A zero count is still written so the section always has its count line.
            StreamWriter.WriteLine("NumberOfMessages= 0")
        End If

    End Sub

    ''' <summary>
    ''' For each archive set the GeneralData and SpecialValve lines are always written. The
    ''' transient line depends on XTS analysis and the GenOptData line on automated sizing. Example:
    ''' 2 sets with neither condition give 4 lines after the count.
    ''' </summary>
    Friend Sub WriteScenarioArchiveInfo(ByRef StreamWriter As System.IO.StreamWriter)

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        StreamWriter.WriteLine("NumberOfArchiveSets= " & ToSTR(mvarNumArchiveSets))
        For i = 1 To mvarNumArchiveSets
            StreamWriter.WriteLine("GeneralData " & ToSTR(i) & "= " & mvarGeneralDataArchive(i))
            StreamWriter.WriteLine("SpecialValve " & ToSTR(i) & "= " & mvarSpecialValveChange(i))
            If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                StreamWriter.WriteLine("TransientJctExtrapolation " & ToSTR(i) & "= " & mvarTransientJctExtrapolation(i))
            End If
            If IsAutomatedSizingUsedAny() Then
                StreamWriter.WriteLine("GenOptData " & ToSTR(i) & "= " & mvarGenOptDataArchive(i))
            End If
        Next

    End Sub

    Friend Sub WriteScenarioArchiveMsgMgrLines(ByRef StreamWriter As System.IO.StreamWriter)

        If EXE_Mode Then On Error Resume Next

        StreamWriter.WriteLine("NumberOfArchiveMsgMgrLines= " & mvarMsgMgrArchiveLines.Count.ToString())
        For i As Integer = 0 To mvarMsgMgrArchiveLines.Count - 1
            StreamWriter.WriteLine(mvarMsgMgrArchiveLines(i))
        Next

    End Sub

    ''' <summary>
    ''' The count line gives pipes per set, but sets times pipes rows follow, grouped by set.
    ''' Example: 3 pipes and 2 sets give pipes 1 to 3 of set 1, then pipes 1 to 3 of set 2. A reader
    ''' needs the set count from WriteScenarioArchiveInfo to read this back.
    ''' </summary>
    Friend Sub WriteScenarioArchivePipeData(ByRef StreamWriter As System.IO.StreamWriter)

        Dim i As Integer
        Dim j As Integer

        If EXE_Mode Then On Error Resume Next

        StreamWriter.WriteLine("NumberOfArchivePipes= " & ToSTR(mvarNumArchivePipes))
        For i = 1 To mvarNumArchiveSets
            For j = 1 To mvarNumArchivePipes
                ' The archive array is indexed (pipe, set), so the inner loop walks the first
                ' dimension.
                StreamWriter.WriteLine(mvarPipeArchiveData(j, i))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same layout as the pipe archive: the count is per set and the rows are grouped by set,
    ''' indexed (junction, set).
    ''' </summary>
    Friend Sub WriteScenarioArchiveJctData(ByRef StreamWriter As System.IO.StreamWriter)

        Dim i As Integer
        Dim j As Integer

        If EXE_Mode Then On Error Resume Next

        StreamWriter.WriteLine("NumberOfArchiveJcts= " & ToSTR(mvarNumArchiveJcts))
        For i = 1 To mvarNumArchiveSets
            For j = 1 To mvarNumArchiveJcts
                StreamWriter.WriteLine(mvarJctArchiveData(j, i))
            Next
        Next

    End Sub

    Friend Sub WriteScenarioOutput(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioNum As Integer)

        Dim SectionHeader As String

        If EXE_Mode Then On Error Resume Next

        If NumOutputLines = 0 Then Exit Sub

        If ScenarioNum = 1 Then
            ' For scenario 1 the header comes from the first database object's section header 4,
            ' not from a literal.
            SectionHeader = ComponentData.DatabaseObj(1).GetDBSectionHeader(4, False)
        Else
            SectionHeader = "[OUTPUT -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        StreamWriter.WriteLine()
        StreamWriter.WriteLine(SectionHeader)

        For Each DataItem As KeyValuePair(Of String, String) In mvarOutputData
            StreamWriter.WriteLine(DataItem.Key & "= " & DataItem.Value)
        Next

    End Sub

    Friend Sub WriteScenarioVRControl(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioNum As Integer)

        Dim SectionHeader As String

        If EXE_Mode Then On Error Resume Next

        If NumVRLines = 0 Then Exit Sub

        If ScenarioNum = 1 Then
            SectionHeader = ComponentData.DatabaseObj(1).GetDBSectionHeader(10, False)
        Else
            ' For other scenarios the header fetched with the True flag gets the scenario number,
            ' the name and a closing bracket appended.
            SectionHeader = ComponentData.DatabaseObj(1).GetDBSectionHeader(10, True) & " -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        StreamWriter.WriteLine()
        StreamWriter.WriteLine(SectionHeader)

        For Each VRKey As String In mvarVRData.Keys
            ' Each value is read back through its key.
            StreamWriter.WriteLine(VRKey & " = " & mvarVRData(VRKey))
        Next

    End Sub

    Friend Sub WriteScenarioDBConnects(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioNum As Integer)

        Dim SectionHeader As String

        If EXE_Mode Then On Error Resume Next

        If NumDBConnectionLines = 0 Then Exit Sub

        If ScenarioNum = 1 Then
            SectionHeader = "[DATABASE CONNECTIONS]"
        Else
            SectionHeader = "[DATABASE CONNECTIONS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        StreamWriter.WriteLine()
        StreamWriter.WriteLine(SectionHeader)

        For Each ConnectionKey As String In mvarDBConnection.Keys
            StreamWriter.WriteLine(ConnectionKey & " = " & mvarDBConnection(ConnectionKey))
        Next

    End Sub

    Friend Sub WriteScenarioPipeData(ByRef StreamWriter As System.IO.StreamWriter)

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        ' Same layout as the junction data: a count, then the zero-based list shifted by one.
        StreamWriter.WriteLine("NumberOfPipes= " & ToSTR(mvarScenarioPipeDataList.Count))
        For i = 1 To mvarScenarioPipeDataList.Count
            StreamWriter.WriteLine(mvarScenarioPipeDataList(i - 1))
        Next

    End Sub

    Private Sub SetJctDeltaDefaults()

        If EXE_Mode Then On Error Resume Next

        NumParentJctDeltas = 0
        ' ReDim without Preserve drops any earlier deltas and leaves six empty slots, 0 to 5, with
        ' the counts at zero.
        ReDim ParentJctDeltas(5)
        NumScenarioJctDeltas = 0
        ReDim ScenarioJctDeltas(5)

    End Sub

    Private Sub SetOtherSettingDefaults()

        If EXE_Mode Then On Error Resume Next

        ' Sets all nine checklist slots, 0 to 8, that the constructor sizes. -1 is the Visual
        ' Basic value of True.
        ScenarioChecklist(0) = -1
        ScenarioChecklist(1) = -1
        ScenarioChecklist(2) = 0
        ScenarioChecklist(3) = 0
        ScenarioChecklist(8) = 0
        ScenarioChecklist(5) = 0
        ScenarioChecklist(4) = -1
        ScenarioChecklist(6) = -1
        ScenarioChecklist(7) = 0

        If XTSEnabled Then
            ' Each access level follows from the enabled flags. For sizing, ANS takes priority
            ' over APS: ANS gives 3, APS alone gives 2 and neither gives 1.
            ScenarioAnalysisType = 2
        Else
            ScenarioAnalysisType = 1
        End If

        If GSCEnabled Then
            ScenarioGscAccess = 2
        Else
            ScenarioGscAccess = 0
        End If

        If SSLEnabled Then
            ScenarioSSLModel = 2
        Else
            ScenarioSSLModel = 0
        End If

        If ANSEnabled Then
            ScenarioSizingAccess = 3
        Else
            If APSEnabled Then
                ScenarioSizingAccess = 2
            Else
                ScenarioSizingAccess = 1
            End If
        End If

        ' The cost calculation mode is reset only at sizing level 1. At other levels it keeps
        ' whatever value it already had.
        If ScenarioSizingAccess = 1 Then
            ScenarioCostCalcMode = 0
        End If

        mvarScenarioOutputFileName = ""
        ScenarioLastWorkspaceXValue = 0
        ScenarioLastWorkspaceYValue = 0
        ScenarioLastZoom = 1
        ScenarioBackgroundPicturePath = ""
        ' Scenario and parent background settings get the same reset values, so no background
        ' difference is seen between them afterwards.
        mvarParentBackgroundPicturePath = ""
        ScenarioBackgroundPictureHeight = -1
        ScenarioBackgroundPictureWidth = -1
        ScenarioBackgroundPictureKeepRatio = True
        mvarParentBackgroundPictureHeight = -1
        mvarParentBackgroundPictureWidth = -1
        mvarParentBackgroundPictureKeepRatio = True

    End Sub

    Friend Sub WriteScenarioSettings(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioNum As Integer)

        Dim SectionHeader As String

        If EXE_Mode Then On Error Resume Next

        ' Written without a space around the equals sign, unlike the fluid and output sections.
        If NumSettingsLines = 0 Then Exit Sub

        If ScenarioNum = 1 Then
            SectionHeader = "[SETTINGS]"
        Else
            SectionHeader = "[SETTINGS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        StreamWriter.WriteLine()
        StreamWriter.WriteLine(SectionHeader)

        For Each DataItem As KeyValuePair(Of String, String) In mvarSettingsData
            StreamWriter.WriteLine(DataItem.Key & "=" & DataItem.Value)
        Next

    End Sub

    ''' <summary>
    ''' Each scenario structure is loaded with its defaults and its matching dictionary of built
    ''' lines is cleared, so the structures and their lines start out in step. All the collections
    ''' must already exist, which the constructor ensures.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        If EXE_Mode Then On Error Resume Next

        DisconnectedFlag = False
        ReadOnlyScenarioFlag = 0
        ScenarioTypeFlag = 0
        OutputDisplayOrder = 0
        OutputDisplayColor = Color.White

        ComponentData.LoadSolutionCtrlPrefDefaults(mvarScenarioSolutionCtrl, False)
        SetOtherSettingDefaults()
        mvarSettingsData.Clear()

        ComponentData.LoadSysDataDefaults(ScenarioSysProps)
        mvarSysPropData.Clear()
        mvarParentFluidGroupApplied = New DynamicArray
        ScenarioFluidGroupApplied = New DynamicArray

        ComponentData.LoadOutputPrefDefaults(ScenarioOutputData, ComponentData.objtypesEnum.objtypeBoth, True)
        ' Resets both parent and scenario junction deltas to empty.
        SetJctDeltaDefaults()
        mvarOutputData.Clear()

        ComponentData.LoadTransientControlDefaults(ScenarioTransientControlData)
        mvarTransientControlData.Clear()

        Graphics.ResetVRSettings(ScenarioVRData)
        mvarVRData.Clear()

        ScenarioOptCtrl.Initialize()
        Optimization_Mod.LoadOptControlDefaults(ScenarioOptCtrl, False, False, False, True)
        mvarOptCtrlData.Clear()

        Optimization_Mod.LoadCostSettingsDefaults(ScenarioCostSettings)
        mvarCostSettingsData.Clear()

        ScenarioGSCCtrl.Initialize()
        Optimization_Mod.LoadOptControlDefaults(ScenarioGSCCtrl, True, False, True, True)
        mvarGSCCtrlData.Clear()
        mvarParentGSCGoals = New DynamicArray
        mvarParentGSCVariables = New DynamicArray
        ScenarioGSCGoals = New DynamicArray
        ScenarioGSCVariables = New DynamicArray

        ClearScenarioJctTagLists()
        ClearScenarioPipeTagLists()
        ClearScenarioJctTagTotals()
        ClearScenarioPipeTagTotals()

        Notes = ""
        mvarNumArchiveSets = 0
        mvarDBConnection.Clear()
        ' A freshly initialised scenario starts marked as saved.
        ScenarioDataSavedFlag = True
        IncludeInBatchFile = False
        ScenarioLayerPresetID = 0

    End Sub

    ''' <summary>
    ''' Creates every list and dictionary before the initialise routine runs, because that routine
    ''' clears several of them.
    ''' </summary>
    Friend Sub New()
        mvarScenarioJctTagsList = New List(Of Integer)
        mvarScenarioJctDataList = New List(Of String)
        mvarScenarioJctDataSaveList = New List(Of String)
        mvarScenarioPipeTagsList = New List(Of Integer)
        mvarScenarioPipeDataList = New List(Of String)
        mvarScenarioPipeDataSaveList = New List(Of String)
        mvarScenarioJctTagsTotal = New List(Of Integer)
        mvarScenarioJctNameTotal = New List(Of String)
        mvarScenarioJctTypeTotal = New List(Of Integer)
        mvarScenarioJctDataTotal = New List(Of String)
        mvarScenarioPipeTagsTotal = New List(Of Integer)
        mvarScenarioPipeNameTotal = New List(Of String)
        mvarScenarioPipeDataTotal = New List(Of String)
        mvarScenarioGroupDataLineTitle = New List(Of String)
        mvarScenarioGroupDataLine = New List(Of String)
        mvarScenarioGroupDataOperation = New List(Of String)
        mvarScenarioGroupDataGroupName = New List(Of String)
        mvarScenarioGroupDataGroupType = New List(Of Group_Cls.grouptypeEnum)
        mvarParentSysProps = New ComponentData.SystemProperties()
        ScenarioSysProps = New ComponentData.SystemProperties()
        mvarSysPropData = New Dictionary(Of String, String)
        mvarSettingsData = New Dictionary(Of String, String)
        mvarOutputData = New Dictionary(Of String, String)
        mvarTransientControlData = New Dictionary(Of String, String)
        mvarSectioningData = New Dictionary(Of String, String)
        mvarForceSetData = New Dictionary(Of String, String)
        mvarCostSettingsData = New Dictionary(Of String, String)
        mvarOptCtrlData = New Dictionary(Of String, String)
        mvarGSCCtrlData = New Dictionary(Of String, String)
        mvarExcelExportApplyData = New Dictionary(Of String, String)
        mvarVRData = New Dictionary(Of String, String)
        mvarDBConnection = New Dictionary(Of String, String)
        ' Sized to nine slots, 0 to 8, the indices that SetOtherSettingDefaults writes.
        ReDim ScenarioChecklist(8)
        mvarMsgMgrArchiveLines = New List(Of String)

        ' An exception during initialisation is swallowed. The object is still created, with the
        ' defaults set up to the point of failure.
        Try
            Class_Initialize_Renamed()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the tag in the tag list and reads the data line at the same index. It returns that
    ''' line only when it begins with "DELETED", and returns an empty string otherwise. For any type
    ''' other than junction or pipe the result is never assigned, so it is Nothing.
    ''' </summary>
    Friend Function ReturnDataIfObjIsDeleted(ByVal ObjType As ComponentData.objtypesEnum, ByVal ObjTag As Integer) As String

        If ObjType = ComponentData.objtypesEnum.objtypeJct Then
            Dim JctIndex As Integer = mvarScenarioJctTagsList.IndexOf(ObjTag)
            If JctIndex >= 0 AndAlso mvarScenarioJctDataList(JctIndex).StartsWith("DELETED") Then
                ReturnDataIfObjIsDeleted = mvarScenarioJctDataList(JctIndex)
            Else
                ReturnDataIfObjIsDeleted = ""
            End If
        ElseIf ObjType = ComponentData.objtypesEnum.objtypePipe Then
            Dim PipeIndex As Integer = mvarScenarioPipeTagsList.IndexOf(ObjTag)
            If PipeIndex >= 0 AndAlso mvarScenarioPipeDataList(PipeIndex).StartsWith("DELETED") Then
                ReturnDataIfObjIsDeleted = mvarScenarioPipeDataList(PipeIndex)
            Else
                ReturnDataIfObjIsDeleted = ""
            End If
        End If

    End Function

    ''' <summary>
    ''' Appends to the data list and the tag list together so the two stay in step by index. Any
    ''' other object type is ignored.
    ''' </summary>
    Friend Sub AddDeletedObjText(ByVal ObjType As ComponentData.objtypesEnum, ByVal DeleteText As String, ByVal NewTag As Integer)

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypeJct
                mvarScenarioJctDataList.Add(DeleteText)
                mvarScenarioJctTagsList.Add(NewTag)
            Case ComponentData.objtypesEnum.objtypePipe
                mvarScenarioPipeDataList.Add(DeleteText)
                mvarScenarioPipeTagsList.Add(NewTag)
        End Select

    End Sub

    ''' <summary>
    ''' ListType 0 searches the scenario tag lists and ListType 1 the total lists. ObjType 1 is a
    ''' junction and 2 is a pipe. Any other combination returns -1.
    ''' </summary>
    Friend Function FindObjIndexInScenarioList(ByVal ObjType As Integer, ByVal ObjTag As Integer, Optional ByVal ListType As Integer = 0, Optional ByVal IgnoreDeleted As Boolean = False) As Integer

        If EXE_Mode Then On Error Resume Next

        If ListType = 0 Then
            If ObjType = 1 Then
                ' IgnoreDeleted applies only to junctions in the scenario list; a pipe whose line
                ' begins with "DELETED" is still found.
                If IgnoreDeleted Then
                    Dim JctIndex As Integer = mvarScenarioJctTagsList.IndexOf(ObjTag)
                    ' Example: tag 12 sits at index 4 and its line begins with "DELETED", so the
                    ' result is -1 instead of 4.
                    If JctIndex >= 0 AndAlso mvarScenarioJctDataList(JctIndex).StartsWith("DELETED") Then
                        Return -1
                    End If
                    Return mvarScenarioJctTagsList.IndexOf(ObjTag)
                Else
                    Return mvarScenarioJctTagsList.IndexOf(ObjTag)
                End If
            Else
                If ObjType = 2 Then
                    Return mvarScenarioPipeTagsList.IndexOf(ObjTag)
                End If
            End If
        Else
            If ListType = 1 Then
                If ObjType = 1 Then
                    Return mvarScenarioJctTagsTotal.IndexOf(ObjTag)
                Else
                    If ObjType = 2 Then
                        Return mvarScenarioPipeTagsTotal.IndexOf(ObjTag)
                    End If
                End If
            End If
        End If

        Return -1

    End Function

End Class
