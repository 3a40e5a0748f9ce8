''' <summary>
''' Builds side-by-side parameter snapshots of pipes, junctions and scenario-wide settings for
''' several saved scenarios, so a report or a comparison layer can show how those values differ.
''' ScenarioComparisonData walks the chosen scenarios and, for each object or settings group,
''' creates an ObjectComparisonData that parses the scenario's stored text and pulls the requested
''' parameter values. Any value that carries a RawDataSet is moved into one RawDataSets dictionary
''' shared by the whole comparison, and the value keeps only its text plus an integer key into that
''' dictionary. ScenarioComparisonLayerData fills the same structures for exactly two scenarios,
''' using every pipe and junction in the workspace. Its ProcessDataForScenarioComparisonLayer then
''' pairs the two values per parameter, resolves the RawDataSet keys back to text, and removes
''' parameters whose values match, leaving only the differences in a LayerScenarioComparisonSpec.
''' </summary>
Module ScenarioCompare
    ''' <summary>
    ''' Data Structures to hold the compiled and raw data for a Scenario Comparison Report.
    ''' </summary>
    ''' <remarks>Both the report and the Output/Display layer use this data to create the visible report</remarks>

#Region "Scenario Comparison Classes: ScenarioComparisonData, ObjectComparisonData, ScenarioComparisonLayerData from Workspace_Layers_Module"
    ''' <summary>
    ''' Holds the loaded comparison data. Nothing is computed lazily: the parameterized constructor
    ''' reads every requested value from every scenario up front, and consumers only read
    ''' ScenarioData and RawDataSets afterwards.
    ''' </summary>
    Friend Class ScenarioComparisonData

        ''' <summary>
        ''' Three levels, keyed by scenario full path, then by data group, then by object tag. For
        ''' the scenario-wide groups, such as Modules or FluidProperties, the innermost dictionary
        ''' holds a single entry under key 0.
        ''' </summary>
        Friend ScenarioData As New Dictionary(Of String, Dictionary(Of ScenarioDataGroup, Dictionary(Of Integer, ObjectComparisonData)))
        ''' <summary>
        ''' Shared by every ObjectComparisonData built for this instance. Keys are assigned as Count
        ''' + 1 at insertion and entries are only ever added, so the keys run 1, 2, 3 … without
        ''' gaps. An IndexedData value of type Tuple(Of String, Integer) points into this dictionary
        ''' through its Item2.
        ''' </summary>
        Friend RawDataSets As New Dictionary(Of Integer, RawDataSet)
        ''' <summary>
        ''' Leaves both dictionaries empty. ScenarioComparisonLayerData has no explicit MyBase call,
        ''' so it relies on this constructor and fills the dictionaries itself.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' PipesToShow and the keys of JctsToShow are object tags. The parameter lists hold
        ''' parameter IDs, and the same ID sets are used for every scenario, so every scenario's
        ''' entries line up key by key. A tag or ID that appears twice makes the matching
        ''' Dictionary.Add throw.
        ''' </summary>
        Friend Sub New(ByVal ScenariosToCompare As List(Of Tuple(Of String, String)), _
                       ByVal PipeParametersToShow As List(Of Integer), _
                       ByVal JctParametersToShow As Dictionary(Of JunctionTypeEnum, List(Of Integer)), _
                       ByVal GeneralParametersToShow As Dictionary(Of ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, List(Of Integer)), _
                       ByVal PipesToShow As List(Of Integer), _
                       ByVal JctsToShow As SortedList(Of Integer, Integer))

            For Each ScenarioChoice As Tuple(Of String, String) In ScenariosToCompare
                ' The lookup uses the full path (Item2), not the display name. A result of 0 skips
                ' the scenario silently, so it gets no ScenarioData entry at all.
                Dim ScenarioIndex As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ScenarioChoice.Item2)
                If (ScenarioIndex = 0) Then

                Else
                    FORMMDI.displayStatus("Loading Data for Scenario: " + ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath)



                    ' Called before any object lookup in this scenario, because
                    ' FindObjIndexInScenarioList and the list-data reads below depend on the
                    ' scenario's pipe and junction lists.
                    ComponentData.ScenarioMgr.Scenario(ScenarioIndex).UpdatePipeJctTotalLists()
                    ' Keyed by full path, so the same path listed twice in ScenariosToCompare
                    ' throws an ArgumentException here.
                    ScenarioData.Add(ScenarioChoice.Item2, New Dictionary(Of ScenarioDataGroup, Dictionary(Of Integer, ObjectComparisonData)))

                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.scnDataPipes, New Dictionary(Of Integer, ObjectComparisonData))
                    ' Every requested pipe tag gets an entry, even if the scenario no longer has
                    ' it. The ObjectComparisonData constructor marks such a pipe "DELETED" instead
                    ' of failing.
                    For Each pobjct As Integer In PipesToShow
                        ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.scnDataPipes).Add(pobjct, _
                                                                                               New ObjectComparisonData(pobjct, PipeParametersToShow, ScenarioIndex, RawDataSets))
                    Next

                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.scnDataJcts, New Dictionary(Of Integer, ObjectComparisonData))
                    ' Only the keys of the sorted list are used, so junctions are processed in
                    ' ascending tag order. The junction overload picks the ID list for each
                    ' junction's type out of JctParametersToShow.
                    For Each jobjct As Integer In JctsToShow.Keys
                        ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.scnDataJcts).Add(jobjct, _
                                                                                              New ObjectComparisonData(jobjct, JctParametersToShow, ScenarioIndex, RawDataSets))
                    Next

                    ' The scenario-wide groups below all share one pattern: a fresh group
                    ' dictionary with a single ObjectComparisonData under key 0, built from the
                    ' list that GeneralParametersToShow holds for the matching header. Each header
                    ' used must be a key in GeneralParametersToShow, or the constructor throws.
                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.Modules, New Dictionary(Of Integer, ObjectComparisonData))
                    ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.Modules).Add(0, _
                                                                                      New ObjectComparisonData(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Modules, _
                                                                                                               GeneralParametersToShow, _
                                                                                                               ScenarioIndex, _
                                                                                                               RawDataSets))
                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.FluidProperties, New Dictionary(Of Integer, ObjectComparisonData))
                    ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.FluidProperties).Add(0, _
                                                                                              New ObjectComparisonData(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.FluidProperties, _
                                                                                                                       GeneralParametersToShow, _
                                                                                                                       ScenarioIndex, _
                                                                                                                       RawDataSets))
                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.PipeSectioning, New Dictionary(Of Integer, ObjectComparisonData))
                    ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.PipeSectioning).Add(0, _
                                                                                             New ObjectComparisonData(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.PipeSectioning, _
                                                                                                                      GeneralParametersToShow, _
                                                                                                                      ScenarioIndex, _
                                                                                                                      RawDataSets))
                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.TransientControl, New Dictionary(Of Integer, ObjectComparisonData))
                    ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.TransientControl).Add(0, _
                                                                                               New ObjectComparisonData(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.TransientControl, _
                                                                                                                        GeneralParametersToShow, _
                                                                                                                        ScenarioIndex, _
                                                                                                                        RawDataSets))
                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.SteadySolutionControl, New Dictionary(Of Integer, ObjectComparisonData))
                    ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.SteadySolutionControl).Add(0, _
                                                                                                     New ObjectComparisonData(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.SteadySolutionControl, _
                                                                                                                              GeneralParametersToShow, _
                                                                                                                              ScenarioIndex, _
                                                                                                                              RawDataSets))
                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.EnvironmentalProperties, New Dictionary(Of Integer, ObjectComparisonData))
                    ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.EnvironmentalProperties).Add(0, _
                                                                                                     New ObjectComparisonData(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.EnvironmentalProperties, _
                                                                                                                              GeneralParametersToShow, _
                                                                                                                              ScenarioIndex, _
                                                                                                                              RawDataSets))
                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.Misc, New Dictionary(Of Integer, ObjectComparisonData))
                    ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.Misc).Add(0, _
                                                                                             New ObjectComparisonData(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Misc, _
                                                                                                                      GeneralParametersToShow, _
                                                                                                                      ScenarioIndex, _
                                                                                                                      RawDataSets))


                End If
            Next
        End Sub

        ''' <summary>
        ''' Snapshot of one pipe, one junction or one settings group within one scenario. The
        ''' overload is chosen by argument type: a List(Of Integer) selects pipes, a Dictionary
        ''' keyed by JunctionTypeEnum selects junctions, and a GeneralPropertyHeaderEnum selects
        ''' settings groups.
        ''' </summary>
        Friend Class ObjectComparisonData

            ''' <summary>
            ''' The raw stored text the values were parsed from. It is set to the literal "DELETED"
            ''' when the object is not found in the scenario, and to "N/A" for settings groups,
            ''' which are not parsed from text.
            ''' </summary>
            Friend FullDataString As String
            ''' <summary>
            ''' Maps parameter ID to value. Plain values are stored as returned. Values that carried
            ''' a RawDataSet are stored as Tuple(Of String, Integer), whose text is in Item1 and
            ''' whose key into the shared RawDataSets is in Item2. The dictionary is empty for an
            ''' object marked "DELETED".
            ''' </summary>
            Friend IndexedData As Dictionary(Of Integer, Object)
            ''' <summary>
            ''' Temporary parse targets that exist only so GetMDParameterValue can be called. They
            ''' are flagged ThisIsATempObj and are never added to the workspace lists.
            ''' </summary>
            Private Pipe As Pipe_Cls
            Private Jct As JunctionCommon

            ''' <summary>
            ''' Looks the pipe up by tag in the scenario's stored pipe list rather than in the live
            ''' workspace, so the values reflect that scenario even when it is not the open one.
            ''' </summary>
            Friend Sub New(ByVal PipeTag As Integer, _
                           ByVal PipeParametersToShow As List(Of Integer), _
                           ByVal iScenario As Integer, _
                           ByVal RawDataSets As Dictionary(Of Integer, RawDataSet))
                Dim PipeIndex As Integer = ComponentData.ScenarioMgr.Scenario(iScenario).FindObjIndexInScenarioList(2, PipeTag, 1, False)

                ' A negative index means the scenario has no pipe with this tag, which leads to
                ' the "DELETED" branch below.
                If (PipeIndex >= 0) Then


                    FullDataString = ComponentData.ScenarioMgr.Scenario(iScenario).ScenarioPipeListData(PipeIndex, True)

                    IndexedData = New Dictionary(Of Integer, Object)

                    ' The flag is set before ParseData so the parse works on a throwaway object.
                    Pipe = New Pipe_Cls
                    Pipe.ThisIsATempObj = True
                    Pipe.ParseData(FullDataString)
                    For Each pparam As Integer In PipeParametersToShow
                        Dim pdata As Object = Pipe.GetMDParameterValue(pparam)
                        ' A raw-data value is split in two. Suppose RawDataSets already has 3
                        ' entries: IndexedData gets (text, 4) and the data set is stored under key
                        ' 4. The tuple is created before the Add, so both lines see the same
                        ' Count. Swapping their order would give each value the key of the next
                        ' data set.
                        If (TypeOf pdata Is Tuple(Of String, RawDataSet)) Then
                            Dim RawData As Tuple(Of String, RawDataSet) = pdata
                            IndexedData.Add(pparam, Tuple.Create(RawData.Item1, RawDataSets.Count + 1))
                            RawDataSets.Add(RawDataSets.Count + 1, RawData.Item2)
                        Else
                            IndexedData.Add(pparam, pdata)
                        End If

                    Next
                Else
                    FullDataString = "DELETED"
                    IndexedData = New Dictionary(Of Integer, Object)
                End If

            End Sub
            ''' <summary>
            ''' Same flow as the pipe overload, but the parameter list depends on the junction type,
            ''' so the type must be known before the data is parsed.
            ''' </summary>
            Friend Sub New(ByVal JctTag As Integer, _
                           ByVal JctParametersToShow As Dictionary(Of JunctionTypeEnum, List(Of Integer)),
                           ByVal iScenario As Integer, _
                           ByVal RawDataSets As Dictionary(Of Integer, RawDataSet))
                Dim JctType As JunctionTypeEnum = -1

                Dim JctIndex As Integer = ComponentData.ScenarioMgr.Scenario(iScenario).FindObjIndexInScenarioList(1, JctTag, 1, False)
                ' The junction type comes from the live workspace object with this tag, not from
                ' the scenario's stored text. The temporary JunctionCommon is initialised with
                ' that type before parsing.
                Dim JunctionIndex As Integer = Workspace_Mod.JctIndexFromTag(JctTag)
                If (JctIndex >= 0) Then

                    FullDataString = ComponentData.ScenarioMgr.Scenario(iScenario).ScenarioJctListData(JctIndex, True)
                    IndexedData = New Dictionary(Of Integer, Object)
                    ' JunctionIndex is only used inside this branch, so a tag missing from the
                    ' scenario never reaches JctObj.
                    JctType = JctObj(JunctionIndex).JctType
                    Jct = New JunctionCommon()

                    Jct.InitializeJctType(JctType)
                    Jct.ThisIsATempObj = True
                    Jct.ParseData(FullDataString, False)

                    ' JctParametersToShow must contain an entry for this junction's type, or the
                    ' lookup throws KeyNotFoundException.
                    For Each jparam As Integer In JctParametersToShow(JctType)
                        Dim jdata As Object = Jct.GetMDParameterValue(jparam, JctType)
                        ' Same raw-data split as for pipes: the text and the next free key go into
                        ' IndexedData, and the data set goes into the shared dictionary under that
                        ' key.
                        If (TypeOf jdata Is Tuple(Of String, RawDataSet)) Then
                            Dim RawData As Tuple(Of String, RawDataSet) = jdata
                            IndexedData.Add(jparam, Tuple.Create(RawData.Item1, RawDataSets.Count + 1))
                            RawDataSets.Add(RawDataSets.Count + 1, RawData.Item2)

                        Else
                            IndexedData.Add(jparam, jdata)
                        End If

                    Next

                Else
                    FullDataString = "DELETED"
                    IndexedData = New Dictionary(Of Integer, Object)
                End If
            End Sub

            ''' <summary>
            ''' Reads scenario-wide settings directly from the Scenario object instead of parsing
            ''' text. GeneralParametersToShow must hold a list for GeneralPropertyGroup.
            ''' </summary>
            Friend Sub New(ByVal GeneralPropertyGroup As ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, _
                           ByVal GeneralParametersToShow As Dictionary(Of ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, List(Of Integer)), _
                           ByVal iScenario As Integer, _
                           ByVal RawDataSets As Dictionary(Of Integer, RawDataSet))
                IndexedData = New Dictionary(Of Integer, Object)
                For Each gparam As Integer In GeneralParametersToShow(GeneralPropertyGroup)
                    Dim gdata As Object
                    ' FluidProperties and EnvironmentalProperties both read through
                    ' GetSystemPropertyParameterValue, and SteadySolutionControl and Misc both
                    ' read through GetSolutionControlParameterValue. The group only decides which
                    ' ID lists are read. A header that matches no Case leaves gdata as Nothing,
                    ' which is stored as a Nothing value.
                    Select Case GeneralPropertyGroup
                        Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Modules
                            gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioModuleStateValue(gparam)
                        Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.FluidProperties
                            gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioSysProps.GetSystemPropertyParameterValue(CType(gparam, ComponentData.SystemProperties.SystemPropertyParameterID))
                        Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.PipeSectioning
                            gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioSectioningProps.GetSectioningParameterValue(CType(gparam, ComponentData.SectioningProperties.SectioningParameterID), iScenario)
                        Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.TransientControl
                            ' Transient-control ID 1 is answered by the scenario's analysis type
                            ' rather than by the transient-control object. Every other ID is cast
                            ' to TransientControlParameterID and read with a second argument of 0.
                            If (gparam = 2) Then
                                gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioTransientControl.GetTransientControlParameterValue(CType(gparam, ComponentData.TransientControlStyle.TransientControlParameterID), 0)
                            ElseIf (gparam = 1) Then
                                gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioAnalysisType()
                            Else
                                gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioTransientControl.GetTransientControlParameterValue(CType(gparam, ComponentData.TransientControlStyle.TransientControlParameterID), 0)
                            End If
                        Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.SteadySolutionControl
                            gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioSolutionControl.GetSolutionControlParameterValue(CType(gparam, ComponentData.SolutionInfo.SolutionControlParameterID), False)
                        Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.EnvironmentalProperties
                            gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioSysProps.GetSystemPropertyParameterValue(CType(gparam, ComponentData.SystemProperties.SystemPropertyParameterID))
                        Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Misc
                            gdata = ComponentData.ScenarioMgr.Scenario(iScenario).GetScenarioSolutionControl.GetSolutionControlParameterValue(CType(gparam, ComponentData.SolutionInfo.SolutionControlParameterID), False)


                    End Select
                    ' Same raw-data split as in the object overloads. Because RawDataSets is
                    ' shared, keys stay unique across pipes, junctions and settings of all
                    ' scenarios.
                    If TypeOf gdata Is Tuple(Of String, RawDataSet) Then
                        Dim RawData As Tuple(Of String, RawDataSet) = gdata
                        IndexedData.Add(gparam, Tuple.Create(RawData.Item1, RawDataSets.Count + 1))
                        RawDataSets.Add(RawDataSets.Count + 1, RawData.Item2)
                    Else
                        IndexedData.Add(gparam, gdata)
                    End If
                Next
                FullDataString = "N/A"
            End Sub


        End Class
        ''' <summary>
        ''' Second-level keys of ScenarioData. The constructors shown fill only scnDataPipes,
        ''' scnDataJcts and the six groups that match GeneralPropertyHeaderEnum cases.
        ''' </summary>
        Friend Enum ScenarioDataGroup
            scnDataPipes
            scnDataJcts
            Modules
            FluidProperties
            PipeSectioning
            TransientControl
            GoalSeekControl
            Pulsation
            Forces
            SteadySolutionControl
            EnvironmentalProperties
            Cost
            Misc
        End Enum
        
    End Class

    ''' <summary>
    ''' Compares exactly two scenarios across every pipe and junction in the workspace. The
    ''' constructor loads the data, and ProcessDataForScenarioComparisonLayer turns it into
    ''' per-object difference lists.
    ''' </summary>
    Friend Class ScenarioComparisonLayerData
        Inherits ScenarioComparisonData

        ''' <summary>
        ''' Key and value are both the junction tag. Only the key is used, and a sorted list keeps
        ''' junctions in tag order.
        ''' </summary>
        Friend JctsToShow As New SortedList(Of Integer, Integer)
        ''' <summary>
        ''' Junction type, then parameter ID, then display name. The IDs drive data loading, and the
        ''' names become the keys of the difference lists.
        ''' </summary>
        Friend JctParametersToShow As New Dictionary(Of JunctionTypeEnum, Dictionary(Of Integer, String))
        Friend PipesToShow As New List(Of Integer)
        ''' <summary>
        ''' Parameter ID to display name, taken from a fresh Pipe_Cls, so pipes are compared on
        ''' every parameter that class reports.
        ''' </summary>
        Friend PipeParametersToShow As Dictionary(Of Integer, String)
        Friend MissingPipeTags As New List(Of Integer)
        Friend MissingJctTags As New List(Of Integer)
        ''' <summary>
        ''' Always two entries in this order: the current scenario first, then the one chosen by the
        ''' constructor argument. The processing pass treats the first as the baseline (Item1) and
        ''' the second as the comparison value (Item2).
        ''' </summary>
        Private ScenariosToCompare As New List(Of Tuple(Of String, String))
        Friend Sub New(ByVal ComparedToScenarioIndex As Integer)
            ' Despite its name, ComparedToScen holds the scenario at ScenarioMgr.CurrentNumber.
            ' The argument's scenario is added second.
            Dim ComparedToScen As Scenario = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber)
            ScenariosToCompare.Add(Tuple.Create(ComparedToScen.Name, ComparedToScen.FullPath))
            ComparedToScen = Nothing
            Dim CurrentScen As Scenario = ComponentData.ScenarioMgr.Scenario(ComparedToScenarioIndex)
            ScenariosToCompare.Add(Tuple.Create(CurrentScen.Name, CurrentScen.FullPath))
            CurrentScen = Nothing
            ' Object lists are taken from the live workspace, JctObj and PipeObj from 1 to the Max
            ' index, so only objects present in the open model are compared. Two junctions with
            ' the same Number would make SortedList.Add throw.
            For index = 1 To MaxJctIndex
                JctsToShow.Add(JctObj(index).Number, JctObj(index).Number)
                ' Each junction type's parameter dictionary is taken once, from the first junction
                ' of that type met in the loop.
                If (Not JctParametersToShow.ContainsKey(JctObj(index).JctType)) Then
                    JctParametersToShow.Add(JctObj(index).JctType, JctObj(index).GetMDParamDictionary(JctObj(index).JctType, 0, 0))
                End If
            Next
            For pindex = 1 To MaxPipeIndex
                PipesToShow.Add(PipeObj(pindex).Number)
            Next
            PipeParametersToShow = (New Pipe_Cls).GetMDParamDictionary()
            ' Distinguishes the baseline scenario from the comparison scenario. It only changes
            ' once a scenario has actually been loaded.
            Dim firstrun As Boolean = True
            For Each ScenarioChoice As Tuple(Of String, String) In ScenariosToCompare
                Dim ScenarioIndex As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ScenarioChoice.Item2)
                If (ScenarioIndex = 0) Then

                Else
                    FORMMDI.displayStatus("Loading Data for Scenario: " + ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath)



                    ComponentData.ScenarioMgr.Scenario(ScenarioIndex).UpdatePipeJctTotalLists()
                    ScenarioData.Add(ScenarioChoice.Item2, New Dictionary(Of ScenarioDataGroup, Dictionary(Of Integer, ObjectComparisonData)))

                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.scnDataPipes, New Dictionary(Of Integer, ObjectComparisonData))
                    ' PipeParametersToShow.Keys.ToList passes the ID set from the name dictionary
                    ' to the base class's ObjectComparisonData.
                    For Each pobjct As Integer In PipesToShow
                        ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.scnDataPipes).Add(pobjct, _
                                                                                               New ObjectComparisonData(pobjct, PipeParametersToShow.Keys.ToList, ScenarioIndex, RawDataSets))
                    Next

                    ' Only for the second scenario, each tag in the register's dictionary is
                    ' tested against this scenario index, and the ones that
                    ' IsTagUsedInSceanrioIndex accepts are collected in MissingPipeTags.
                    If Not firstrun Then
                        With ComponentData.PipeTagRegister.GetTagDictionary(True, True)
                            For Each pobjct As Integer In .Keys
                                If (ComponentData.PipeTagRegister.IsTagUsedInSceanrioIndex(pobjct, ScenarioIndex)) Then
                                    MissingPipeTags.Add(pobjct)
                                End If
                            Next
                        End With
                    End If

                    ScenarioData(ScenarioChoice.Item2).Add(ScenarioDataGroup.scnDataJcts, New Dictionary(Of Integer, ObjectComparisonData))
                    ' Reduces the ID-to-name dictionaries to the ID lists the junction overload of
                    ' ObjectComparisonData expects. It is rebuilt per scenario with identical
                    ' contents.
                    Dim ParamsData As New Dictionary(Of JunctionTypeEnum, List(Of Integer))
                    For Each jtype As JunctionTypeEnum In JctParametersToShow.Keys
                        ParamsData.Add(jtype, JctParametersToShow(jtype).Keys.ToList)
                    Next

                    For Each jobjct As Integer In JctsToShow.Keys
                        ScenarioData(ScenarioChoice.Item2)(ScenarioDataGroup.scnDataJcts).Add(jobjct, _
                                                                                              New ObjectComparisonData(jobjct, ParamsData, ScenarioIndex, RawDataSets))
                    Next

                    If Not firstrun Then
                        With ComponentData.JctTagRegister.GetTagDictionary(True, True)
                            For Each jobjct As Integer In .Keys
                                If (ComponentData.JctTagRegister.IsTagUsedInSceanrioIndex(jobjct, ScenarioIndex)) Then
                                    MissingJctTags.Add(jobjct)
                                End If
                            Next
                        End With
                    End If

                    ' Set only inside the Else branch, so if the first scenario resolves to index
                    ' 0, the second one is handled as the baseline and no missing-tag scan runs.
                    firstrun = False
                End If
            Next
        End Sub

        ''' <summary>
        ''' Precondition: both entries of ScenariosToCompare have a ScenarioData entry, because each
        ''' is indexed without a check. It runs in two phases. First it builds, per object, a
        ''' SortedList from parameter display name to (baseline value, comparison value). Then it
        ''' converts raw-data references to their text and removes the parameters whose two values
        ''' match.
        ''' </summary>
        Friend Sub ProcessDataForScenarioComparisonLayer(ByRef ScenarioSpec As LayerScenarioComparisonSpec)
            With ScenarioSpec
                'get Pipe & Jct Diffs:
                Dim firstrun As Boolean = True
                ' The first pass, over the current scenario, creates the pairs with a placeholder
                ' Item2. The second pass fills Item2 and keeps Item1.
                For Each ScenarioComparison As Tuple(Of String, String) In ScenariosToCompare
                    For Each pobjct As Integer In PipesToShow
                        ' Every tag is flagged here and removed again once the second pass stores
                        ' a value for it. A tag whose later IndexedData is empty, an object marked
                        ' "DELETED", is never removed by this loop, so the pruning phase below
                        ' skips its entry.
                        .AddedPipeTags.Add(pobjct) 'keep track of Object tags that have been added or deleted, so they don't get included as differences
                        If firstrun Then
                            ' Entries from earlier calls are reused but cleared, so a repeat call
                            ' does not mix old pairs into the new ones.
                            If (Not .PipeDifferencesPerObject.ContainsKey(pobjct)) Then .PipeDifferencesPerObject.Add(pobjct, New SortedList(Of String, Tuple(Of Object, Object)))
                            .PipeDifferencesPerObject(pobjct).Clear()
                        End If
                        For Each ScenParamKey As Integer In ScenarioData(ScenarioComparison.Item2)(ScenarioDataGroup.scnDataPipes)(pobjct).IndexedData.Keys
                            If firstrun Then
                                ' Keyed by display name, not ID, so two IDs sharing one name would
                                ' make SortedList.Add throw. New Object is only a placeholder
                                ' until the second pass writes the real comparison value.
                                .PipeDifferencesPerObject(pobjct).Add(PipeParametersToShow(ScenParamKey), _
                                                                      Tuple.Create(ScenarioData(ScenarioComparison.Item2)(ScenarioDataGroup.scnDataPipes)(pobjct).IndexedData(ScenParamKey), New Object))
                            Else
                                ' Tuples are immutable, so the pair is rebuilt with the stored
                                ' baseline Item1 and this scenario's value as Item2.
                                .PipeDifferencesPerObject(pobjct)(PipeParametersToShow(ScenParamKey)) = Tuple.Create(.PipeDifferencesPerObject(pobjct)(PipeParametersToShow(ScenParamKey)).Item1, _
                                                                                                                     ScenarioData(ScenarioComparison.Item2)(ScenarioDataGroup.scnDataPipes)(pobjct).IndexedData(ScenParamKey))
                                .AddedPipeTags.Remove(pobjct)
                            End If
                        Next
                    Next
                    For Each jobjct As Integer In JctsToShow.Keys
                        .AddedJctTags.Add(jobjct)
                        If firstrun Then
                            If (Not .JctDifferencesPerObject.ContainsKey(jobjct)) Then .JctDifferencesPerObject.Add(jobjct, New SortedList(Of String, Tuple(Of Object, Object)))
                            .JctDifferencesPerObject(jobjct).Clear()
                        End If
                        For Each ScenParamKey As Integer In ScenarioData(ScenarioComparison.Item2)(ScenarioDataGroup.scnDataJcts)(jobjct).IndexedData.Keys
                            ' The type used to map IDs to names comes from the live junction with
                            ' this tag, which matches the type used when the data was loaded.
                            Dim jtype As JunctionTypeEnum = JctObj(JctIndexFromTag(jobjct)).JctType
                            If firstrun Then
                                .JctDifferencesPerObject(jobjct).Add(JctParametersToShow(jtype)(ScenParamKey), _
                                                                     Tuple.Create(ScenarioData(ScenarioComparison.Item2)(ScenarioDataGroup.scnDataJcts)(jobjct).IndexedData(ScenParamKey), New Object))
                            Else
                                .JctDifferencesPerObject(jobjct)(JctParametersToShow(jtype)(ScenParamKey)) = Tuple.Create(.JctDifferencesPerObject(jobjct)(JctParametersToShow(jtype)(ScenParamKey)).Item1, _
                                                                                                                          ScenarioData(ScenarioComparison.Item2)(ScenarioDataGroup.scnDataJcts)(jobjct).IndexedData(ScenParamKey))
                                .AddedJctTags.Remove(jobjct)
                            End If
                        Next
                    Next
                    firstrun = False
                Next
                'clear out the differences:
                Dim paramstoclear As New Dictionary(Of Integer, List(Of String))
                ' Updates are collected here and applied after the loop, because writing to or
                ' removing from a SortedList while enumerating its Keys invalidates the
                ' enumerator.
                Dim NewDifferencesList As New Dictionary(Of Tuple(Of Integer, String), Tuple(Of Object, Object))
                For Each pobject In .PipeDifferencesPerObject.Keys
                    ' Objects flagged as added or deleted stay in the list with all their
                    ' parameters and are not pruned.
                    If .AddedPipeTags.Contains(pobject) Then Continue For
                    paramstoclear.Add(pobject, New List(Of String))
                    For Each pparam In .PipeDifferencesPerObject(pobject).Keys
                        Dim PipeObjValues As New List(Of String)
                        Dim PipeRDSs As New List(Of RawDataSet)
                        ' A baseline raw-data reference is resolved: its RawDataSet is kept for
                        ' the equality test below, and the pair is queued to show the reference's
                        ' text in place of the tuple.
                        If (TypeOf .PipeDifferencesPerObject(pobject)(pparam).Item1 Is Tuple(Of String, Integer)) Then
                            Dim rdsObjckey As Tuple(Of String, Integer) = .PipeDifferencesPerObject(pobject)(pparam).Item1
                            PipeRDSs.Add(RawDataSets(rdsObjckey.Item2))
                            Dim withRDSItemVal As Object = rdsObjckey.Item1
                            NewDifferencesList.Add(Tuple.Create(pobject, pparam), Tuple.Create(withRDSItemVal, .PipeDifferencesPerObject(pobject)(pparam).Item2))
                        Else
                            ' Plain values go into a List(Of String), so the later match is on
                            ' string form. For example, 2.5 in both scenarios becomes "2.5" on
                            ' each side and the parameter is dropped.
                            PipeObjValues.Add(.PipeDifferencesPerObject(pobject)(pparam).Item1)
                        End If

                        ' The comparison value is itself a raw-data reference. It matches only if
                        ' the baseline was also one and RawDataSet.Equals reports the two data
                        ' sets equal. A raw value against a plain one always counts as a
                        ' difference.
                        If (TypeOf .PipeDifferencesPerObject(pobject)(pparam).Item2 Is Tuple(Of String, Integer)) Then
                            Dim rdsObjckey As Tuple(Of String, Integer) = .PipeDifferencesPerObject(pobject)(pparam).Item2
                            If PipeRDSs.Count > 0 Then
                                'mark values for removal
                                If (PipeRDSs(0).Equals(RawDataSets(rdsObjckey.Item2))) Then
                                    paramstoclear(pobject).Add(pparam)
                                End If
                            Else
                                'do nothing; values are different
                            End If

                            'update value
                            Dim withRDSItemVal As Object = rdsObjckey.Item1
                            ' If the baseline was already queued as text, that text is kept as
                            ' Item1 and only Item2 is replaced, so both sides end up as text.
                            If Not NewDifferencesList.ContainsKey(Tuple.Create(pobject, pparam)) Then
                                NewDifferencesList.Add(Tuple.Create(pobject, pparam), Tuple.Create(.PipeDifferencesPerObject(pobject)(pparam).Item1, withRDSItemVal))
                            Else
                                NewDifferencesList(Tuple.Create(pobject, pparam)) = Tuple.Create(NewDifferencesList(Tuple.Create(pobject, pparam)).Item1, withRDSItemVal)
                            End If

                        Else
                            ' The plain-value match. When the baseline was a raw-data reference,
                            ' PipeObjValues is empty and nothing is removed here.
                            If PipeObjValues.Contains(.PipeDifferencesPerObject(pobject)(pparam).Item2) Then
                                paramstoclear(pobject).Add(pparam)
                            End If
                        End If
                    Next
                Next
                'update any values with RDS references:
                For Each pobjkey In NewDifferencesList.Keys
                    ' Applies the queued text replacements only after all keys have been
                    ' enumerated.
                    .PipeDifferencesPerObject(pobjkey.Item1)(pobjkey.Item2) = NewDifferencesList(pobjkey)
                Next
                ' Removal is the last step, so a queued replacement for a parameter that is then
                ' removed leaves no trace.
                For Each pobjct In paramstoclear.Keys
                    For Each param In paramstoclear(pobjct)
                        .PipeDifferencesPerObject(pobjct).Remove(param)
                    Next
                Next
                ' Both work collections are emptied and reused for junctions with the same rules.
                paramstoclear.Clear()
                NewDifferencesList.Clear()
                ' Same pruning as for pipes, applied to the junction pairs.
                For Each jobject In .JctDifferencesPerObject.Keys
                    If .AddedJctTags.Contains(jobject) Then Continue For
                    paramstoclear.Add(jobject, New List(Of String))
                    For Each jparam In .JctDifferencesPerObject(jobject).Keys
                        Dim JctObjValues As New List(Of String)
                        Dim JctRDSs As New List(Of RawDataSet)
                        If (TypeOf .JctDifferencesPerObject(jobject)(jparam).Item1 Is Tuple(Of String, Integer)) Then
                            Dim rdsObjckey As Tuple(Of String, Integer) = .JctDifferencesPerObject(jobject)(jparam).Item1
                            JctRDSs.Add(RawDataSets(rdsObjckey.Item2))
                            Dim withRDSItemVal As Object = rdsObjckey.Item1
                            NewDifferencesList.Add(Tuple.Create(jobject, jparam), Tuple.Create(withRDSItemVal, .JctDifferencesPerObject(jobject)(jparam).Item2))
                        Else
                            JctObjValues.Add(.JctDifferencesPerObject(jobject)(jparam).Item1)
                        End If

                        If (TypeOf .JctDifferencesPerObject(jobject)(jparam).Item2 Is Tuple(Of String, Integer)) Then
                            Dim rdsObjckey As Tuple(Of String, Integer) = .JctDifferencesPerObject(jobject)(jparam).Item2
                            ' Same raw-data test as for pipes. The second data set is looked up by
                            ' recasting Item2, which gives the same key as rdsObjckey.
                            If JctRDSs.Count > 0 Then
                                'mark values for removal
                                If (JctRDSs(0).Equals(RawDataSets(DirectCast(.JctDifferencesPerObject(jobject)(jparam).Item2, Tuple(Of String, Integer)).Item2))) Then
                                    paramstoclear(jobject).Add(jparam)
                                End If
                            Else
                                'do nothing; values are different
                            End If

                            'update value
                            Dim withRDSItemVal As Object = rdsObjckey.Item1
                            If Not NewDifferencesList.ContainsKey(Tuple.Create(jobject, jparam)) Then
                                NewDifferencesList.Add(Tuple.Create(jobject, jparam), Tuple.Create(.JctDifferencesPerObject(jobject)(jparam).Item1, withRDSItemVal))
                            Else
                                NewDifferencesList(Tuple.Create(jobject, jparam)) = Tuple.Create(NewDifferencesList(Tuple.Create(jobject, jparam)).Item1, withRDSItemVal)
                            End If

                        Else
                            ' Unlike the pipe branch, a Nothing comparison value is never tested
                            ' against the baseline strings, so such parameters are kept as
                            ' differences.
                            If .JctDifferencesPerObject(jobject)(jparam).Item2 IsNot Nothing Then
                                If (JctObjValues.Contains(.JctDifferencesPerObject(jobject)(jparam).Item2)) Then
                                    paramstoclear(jobject).Add(jparam)
                                End If
                            End If


                        End If

                    Next
                Next
                'update any values with RDS references:
                For Each jobjkey In NewDifferencesList.Keys
                    .JctDifferencesPerObject(jobjkey.Item1)(jobjkey.Item2) = NewDifferencesList(jobjkey)
                Next
                For Each jobjct In paramstoclear.Keys
                    For Each param In paramstoclear(jobjct)
                        .JctDifferencesPerObject(jobjct).Remove(param)
                    Next
                Next

                ' The spec receives references to this object's lists, not copies, so later
                ' changes to either side show in both.
                ScenarioSpec.MissingPipeTags = MissingPipeTags
                ScenarioSpec.MissingJctTags = MissingJctTags
            End With
        End Sub
    End Class
#End Region

End Module
