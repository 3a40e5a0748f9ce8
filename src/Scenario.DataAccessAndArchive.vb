' Exposes scenario fluid properties, scenario group data lines and junction and pipe list entries
' as strings, keeps sorted tag and name lists, and stores and restores snapshots of solver output
' called archive sets. ArchiveData sizes two-dimensional arrays indexed by item and set, then
' fills the newest set's column from JctObj, PipeObj, GSCManager, the solver legs and the event
' message lists. The archive getters read those arrays back with 1-based bounds, and UnarchiveData
' pushes one chosen set back into the same objects. State shared across these members is
' mvarNumArchiveSets plus one count per category (junctions, pipes, optimization, cost, GSC
' variables and goals, legs), and each count is rewritten by every ArchiveData call. ArchiveData
' has to run before any archive getter or UnarchiveData can return data; until then the counts are
' zero and the getters return defaults.
Option Strict Off
Option Explicit On

Imports EPDotNet.ExceptionManagement
Imports System.Text
Imports ParametricDataDotNetStandard.ParamGroup
Imports ParametricDataDotNetStandard.ParamScenarioGroupData
Imports SysOpsOptCEKnt

Partial Friend Class Scenario

#Region "               Fluid / Properties Access"
	
	''' <summary>
	''' The setter discards its value, so the name always comes from the first project fluid in
	''' ScenarioSysProps.
	''' </summary>
	Friend Property ScenarioFluidName As String
		Get
			' Errors are trapped only in EXE_Mode, where they are written to Outputlog together
			' with whatever value was assigned so far; in any other mode they propagate to the
			' caller. After a trapped error the property returns the value assigned before the
			' failure, or Nothing if none was. The getters below that start this way follow the
			' same pattern.
			If EXE_Mode Then On Error GoTo DefaultHandler
            With ScenarioSysProps.ProjectFluid(1)
                ' A non-empty alias takes priority over the stored fluid name, so a fluid that has
                ' an alias is always shown under it.
                If Not EmptyString(.FluidNameAlias) Then
                    ScenarioFluidName = .FluidNameAlias
                Else
                    ScenarioFluidName = .FluidName
                End If
            End With
			Exit Property
DefaultHandler:
            Outputlog(ScenarioFluidName & " (clsScenario:get_ScenarioFluidName Property Procedure) " & ErrorToString())
        End Get
        Set(ByVal Value As String)
            'Does nothing right now
        End Set
	End Property
	Friend ReadOnly Property ScenarioFluidTempAndUnits As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
            With ScenarioSysProps
                ' Value and units are joined by one space. For example, a temperature that ToSTR
                ' renders as "20" with units "C" gives "20 C"; no unit conversion is done.
                ScenarioFluidTempAndUnits = ToSTR(.Temperature) & " " & .TemperatureUnits
            End With
			Exit Property
DefaultHandler:
            Outputlog(ScenarioFluidTempAndUnits & " (clsScenario:get_ScenarioFluidTempAndUnits Property Procedure) " & ErrorToString())
        End Get
        
	End Property
	Friend ReadOnly Property ScenarioFluidDensityAndUnits As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
            With ScenarioSysProps
                ' Same format as the temperature string: the number through ToSTR, one space, then
                ' the units exactly as stored.
                ScenarioFluidDensityAndUnits = ToSTR(.Density) & " " & .DensityUnits
            End With
			Exit Property
DefaultHandler:
            Outputlog(ScenarioFluidDensityAndUnits & " (clsScenario:get_ScenarioFluidDensityAndUnits Property Procedure) " & ErrorToString())
        End Get
        
	End Property
	Friend ReadOnly Property ScenarioFluidChempakPhase As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
            With ScenarioSysProps
                ' Unlike its neighbours this string carries no units; the phase value only passes
                ' through ToSTR.
                ScenarioFluidChempakPhase = ToSTR(.ChempakPhase)
            End With
			Exit Property
DefaultHandler:
            Outputlog(ScenarioFluidChempakPhase & " (clsScenario:get_ScenarioFluidChempakPhase Property Procedure) " & ErrorToString())
        End Get
        
	End Property
	Friend ReadOnly Property ScenarioFluidViscAndUnits As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
            With ScenarioSysProps
                ScenarioFluidViscAndUnits = ToSTR(.Viscosity) & " " & .ViscosityUnits
            End With
			Exit Property
DefaultHandler:
            Outputlog(ScenarioFluidViscAndUnits & " (clsScenario:get_ScenarioFluidViscAndUnits Property Procedure) " & ErrorToString())
        End Get
       
	End Property
	Friend ReadOnly Property ScenarioPropVariation As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			ScenarioPropVariation = ToSTR(ScenarioSysProps.VariableProperties)
			Exit Property
DefaultHandler:
            Outputlog(ScenarioPropVariation & " (clsScenario:get_ScenarioPropVariation Property Procedure) " & ErrorToString())
        End Get
        
	End Property

#End Region

#Region "               Scenario Group Data Access"

	Friend ReadOnly Property ScenarioJctListData(ByVal ListIndex As Integer, Optional ByVal GetFullDataString As Boolean = False) As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			' VB's And evaluates all three tests, which is harmless here because none of them
			' indexes an array. A full-data request outside the total range falls back to the
			' filtered list. For example, with GetFullDataString True, ListIndex 5,
			' NumScenarioJctsTotal 3 and NumScenarioJcts 8, the first test fails and
			' mvarScenarioJctDataList(5) is returned.
			If GetFullDataString And ListIndex > -1 And ListIndex < NumScenarioJctsTotal Then
				ScenarioJctListData = mvarScenarioJctDataTotal(ListIndex)
			Else
				If ListIndex > -1 And ListIndex < NumScenarioJcts Then
					ScenarioJctListData = mvarScenarioJctDataList(ListIndex)
				Else
					' An index outside both ranges, including any negative index, yields an empty
					' string rather than an error.
					ScenarioJctListData = ""
				End If
			End If
			Exit Property
DefaultHandler:
            Outputlog(ScenarioJctListData & " (clsScenario:get_ScenarioJctListData Property Procedure) " & ErrorToString())
        End Get
       
	End Property
	
	Friend ReadOnly Property ScenarioPipeListData(ByVal ListIndex As Integer, Optional ByVal GetFullDataString As Boolean = False) As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			' Mirrors the junction list: the total array is used only when requested and in range,
			' otherwise the filtered pipe list is used, and "" is returned when the index is
			' outside both.
			If GetFullDataString And ListIndex > -1 And ListIndex < NumScenarioPipesTotal Then
				ScenarioPipeListData = mvarScenarioPipeDataTotal(ListIndex)
			Else
				If ListIndex > -1 And ListIndex < NumScenarioPipes Then
					ScenarioPipeListData = mvarScenarioPipeDataList(ListIndex)
				Else
					ScenarioPipeListData = ""
				End If
			End If
			Exit Property
DefaultHandler:
            Outputlog(ScenarioPipeListData & " (clsScenario:get_ScenarioPipeListData Property Procedure) " & ErrorToString())
        End Get
        
	End Property
	
	Friend ReadOnly Property ScenarioGroupDataLineTitle(ByVal Index As Integer) As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			' Indices are 0-based. The title, line, operation, group name and group type arrays
			' all share NumScenarioGroupDataLines as their bound, so one index addresses the same
			' group data line in all five.
			If Index >= 0 And Index < NumScenarioGroupDataLines Then
				ScenarioGroupDataLineTitle = mvarScenarioGroupDataLineTitle(Index)
			Else
				ScenarioGroupDataLineTitle = ""
			End If
			Exit Property
DefaultHandler:
            Outputlog(ScenarioGroupDataLineTitle & " (clsScenario:get_ScenarioGroupDataLineTitle Property Procedure) " & ErrorToString())
        End Get
       
	End Property
	
	Friend ReadOnly Property ScenarioGroupDataLine(ByVal Index As Integer) As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			If Index >= 0 And Index < NumScenarioGroupDataLines Then
				ScenarioGroupDataLine = mvarScenarioGroupDataLine(Index)
			Else
				ScenarioGroupDataLine = ""
			End If
			Exit Property
DefaultHandler:
            Outputlog(ScenarioGroupDataLine & " (clsScenario:get_ScenarioGroupDataLine Property Procedure) " & ErrorToString())
        End Get
        
	End Property
	
	Friend ReadOnly Property ScenarioGroupDataOperation(ByVal Index As Integer) As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			If Index >= 0 And Index < NumScenarioGroupDataLines Then
				ScenarioGroupDataOperation = mvarScenarioGroupDataOperation(Index)
			Else
				ScenarioGroupDataOperation = ""
			End If
	
			Exit Property
DefaultHandler:
            Outputlog(ScenarioGroupDataOperation & " (clsScenario:get_ScenarioGroupDataOperation Property Procedure) " & ErrorToString())
        End Get
        
	End Property
	
	Friend ReadOnly Property ScenarioGroupDataGroupName(ByVal ScenarioGroupIndex As Integer) As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			If ScenarioGroupIndex >= 0 And ScenarioGroupIndex < NumScenarioGroupDataLines Then
				ScenarioGroupDataGroupName = mvarScenarioGroupDataGroupName(ScenarioGroupIndex)
			Else
				' Out of range returns "None", while the sibling line getters return an empty
				' string.
				ScenarioGroupDataGroupName = "None"
			End If
			
			Exit Property
DefaultHandler:
            Outputlog(ScenarioGroupDataGroupName & " (clsScenario:get_ScenarioGroupDataGroupName Property Procedure) " & ErrorToString())
        End Get
        
	End Property
	
	Friend ReadOnly Property ScenarioGroupDataGroupType(ByVal Index As Integer) As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			If Index >= 0 And Index < NumScenarioGroupDataLines Then
				ScenarioGroupDataGroupType = mvarScenarioGroupDataGroupType(Index)
			Else
				ScenarioGroupDataGroupType = ""
			End If
			Exit Property
DefaultHandler:
            Outputlog(ScenarioGroupDataGroupType & " (clsScenario:get_ScenarioGroupDataGroupType Property Procedure) " & ErrorToString())
        End Get
       
	End Property

	Friend ReadOnly Property ScenarioGroup(ByVal Index As Integer) As Group_Cls
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			' Unlike the group data line getters, groups are 1-based: valid indices run from 1 to
			' NumScenarioGroups, and 0 or anything past the count gives Nothing.
			If Index > 0 And Index <= NumScenarioGroups Then
				ScenarioGroup = mvarScenarioGroup(Index)
			Else
				ScenarioGroup = Nothing
			End If
			Exit Property
DefaultHandler:
            ' The log uses the object's ToString because the return value here is an object, not
            ' text.
            Outputlog(ToString() & " (clsScenario:get_ScenarioGroup Property Procedure) " & ErrorToString())
        End Get
        
	End Property

#End Region

#Region "               Transient Message Archive Data"

	Friend Property TransientOutputFileName() As String
		Get
			TransientOutputFileName = mvarTransientOutputFileName
		End Get
		Set(ByVal Value As String)
			Dim TermLen As Integer

			' The full path is recomputed only when the name actually changes. VB string
			' comparison treats Nothing and "" as equal, so switching between the two does not
			' trigger a recomputation.
			If Value <> mvarTransientOutputFileName Then
				mvarTransientOutputFileName = Value
				' Clearing the name also clears the full path, so TransientOutputFileNameFullPath
				' never holds a path for an empty name.
				If String.IsNullOrEmpty(mvarTransientOutputFileName) Then
					mvarTransientOutputFileNameFullPath = ""
				Else
					' Demo editions resolve the file under the demo folder, and every other
					' edition resolves it under the models folder.
					If DemoType = DemoMode.Edition_Demo Then
						mvarTransientOutputFileNameFullPath = BuildFilePath(mvarTransientOutputFileName, FilePathFlag.DemoFolder, TermLen)
					Else
						mvarTransientOutputFileNameFullPath = BuildFilePath(mvarTransientOutputFileName, FilePathFlag.ModelsFolder, TermLen)
					End If
				End If
			End If
			
		End Set
	End Property
	
	Friend ReadOnly Property TransientOutputFileNameFullPath() As String
		Get
			' This value is written only by the TransientOutputFileName setter, so it reflects the
			' last name that differed from the previous one.
			TransientOutputFileNameFullPath = mvarTransientOutputFileNameFullPath
		End Get
	End Property
	
	Friend ReadOnly Property TransientMessageArchiveNumber(ByVal ArchiveNum As Integer) As Integer
		Get
			' Archive sets are numbered from 1. For a set outside 1..mvarNumArchiveSets nothing is
			' assigned, so the getter returns 0, the Integer default.
			If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
				TransientMessageArchiveNumber = mvarTransientMessageArchiveNumber(ArchiveNum)
			End If
		End Get
	End Property

	Friend ReadOnly Property CostJctArchiveData(ByVal JctPointer As Integer, ByVal ArchiveNum As Integer) As String
		Get
			' Both indices are 1-based, and the junction bound is the cost junction count from the
			' most recent ArchiveData call. Out of range returns Nothing. For example, with 40
			' cost junctions and 3 sets, (40, 3) returns the newest set's text, while (41, 3) or
			' (5, 0) return Nothing. When costing was off at archive time the count is 0, so every
			' call returns Nothing.
			If JctPointer > 0 And JctPointer <= mvarNumArchiveCostJcts Then
				If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
					CostJctArchiveData = mvarCostJctArchiveData(JctPointer, ArchiveNum)
				End If
			End If
		End Get
	End Property
	
	Friend ReadOnly Property CostPipeArchiveData(ByVal PipePointer As Integer, ByVal ArchiveNum As Integer) As String
		Get
			' The pipe cost count is 0 when costing was off or when the app number check in
			' ArchiveData excluded pipes; in those cases every pointer returns Nothing.
			If PipePointer > 0 And PipePointer <= mvarNumArchiveCostPipes Then
				If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
					CostPipeArchiveData = mvarCostPipeArchiveData(PipePointer, ArchiveNum)
				End If
			End If
		End Get
	End Property
	
	Friend ReadOnly Property GSCVariableArchiveData(ByVal VarPointer As Integer, ByVal ArchiveNum As Integer) As String
		Get
			' The GSC variable count is non-zero only when GSC access was set to use during the
			' last ArchiveData call.
			If VarPointer > 0 And VarPointer <= mvarNumArchiveGSCVariables Then
				If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
					GSCVariableArchiveData = mvarGSCVariableArchiveData(VarPointer, ArchiveNum)
				End If
			End If
		End Get
	End Property

#End Region

#Region "           Scenario and Parent Fluid Group and GSC Access"
    ''' <summary>
    ''' True selects the parent's applied fluid group; the default selects this scenario's own fluid
    ''' group.
    ''' </summary>
    Friend ReadOnly Property FluidGroupApplied(Optional ByVal UseParentData As Boolean = False) As DynamicArray
        Get
            If UseParentData = True Then
                FluidGroupApplied = mvarParentFluidGroupApplied
            Else
                FluidGroupApplied = ScenarioFluidGroupApplied
            End If
        End Get

    End Property
	
	Friend ReadOnly Property GSCVaraiblesApplied() As DynamicArray
		Get
			GSCVaraiblesApplied = ScenarioGSCVariables
		End Get
	End Property


	''' <summary>
	''' Holds GSCManager.NumVariables as of the most recent ArchiveData call, or 0 if GSC access was
	''' not in use then.
	''' </summary>
	Friend ReadOnly Property NumArchiveGSCVariables() As Integer
		Get
			NumArchiveGSCVariables = mvarNumArchiveGSCVariables
		End Get
	End Property

	''' <summary>
	''' Holds GSCManager.NumGoals as of the most recent ArchiveData call, or 0 if GSC access was not
	''' in use then.
	''' </summary>
	Friend ReadOnly Property NumArchiveGSCGoals() As Integer
		Get
			NumArchiveGSCGoals = mvarNumArchiveGSCGoals
		End Get
	End Property

	Friend ReadOnly Property GSCGoalArchiveData(ByVal GoalPointer As Integer, ByVal ArchiveNum As Integer) As String
		Get
			' Goal rows are 1-based and follow the same range rules as the variable archive: out
			' of range in either index returns Nothing.
			If GoalPointer > 0 And GoalPointer <= mvarNumArchiveGSCGoals Then
				If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
					GSCGoalArchiveData = mvarGSCGoalArchiveData(GoalPointer, ArchiveNum)
				End If
			End If
		End Get
	End Property
	
	Friend ReadOnly Property GSCGoalsApplied() As DynamicArray
		Get
			GSCGoalsApplied = ScenarioGSCGoals
		End Get
	End Property
#End Region
	
#Region "               Optimization / Costing Archive Data Access"
	
	Friend ReadOnly Property OptJctArchiveData(ByVal JctPointer As Integer, ByVal ArchiveNum As Integer) As String
		Get
			If JctPointer > 0 And JctPointer <= mvarNumArchiveOptJcts Then
				If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
					OptJctArchiveData = mvarOptJctArchiveData(JctPointer, ArchiveNum)
				End If
			End If
		End Get
	End Property
	
	Friend ReadOnly Property OptPipeArchiveData(ByVal PipePointer As Integer, ByVal ArchiveNum As Integer) As String
		Get
			' Optimization pipe rows are filled only when automated sizing was in use at archive
			' time. Otherwise the count is 0 and every pointer returns Nothing.
			If PipePointer > 0 And PipePointer <= mvarNumArchiveOptPipes Then
				If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
					OptPipeArchiveData = mvarOptPipeArchiveData(PipePointer, ArchiveNum)
				End If
			End If
		End Get
	End Property

	Friend ReadOnly Property NumArchiveOptJcts() As Integer
		Get
			NumArchiveOptJcts = mvarNumArchiveOptJcts
		End Get
	End Property
	
	Friend ReadOnly Property NumArchiveOptPipes() As Integer
		Get
			NumArchiveOptPipes = mvarNumArchiveOptPipes
		End Get
	End Property
	
	
	Friend ReadOnly Property GenOptDataArchive(ByVal ArchiveNum As Integer) As String
		Get
			' The general optimization text is written only while automated sizing is in use, so a
			' set archived without it holds Nothing here.
			If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
				GenOptDataArchive = mvarGenOptDataArchive(ArchiveNum)
			End If
		End Get
	End Property


	Friend ReadOnly Property NumArchiveCostJcts() As Integer
		Get
			NumArchiveCostJcts = mvarNumArchiveCostJcts
		End Get
	End Property
	
	Friend ReadOnly Property NumArchiveCostPipes() As Integer
		Get
			NumArchiveCostPipes = mvarNumArchiveCostPipes
		End Get
	End Property
#End Region

#Region "               Scenario State Model Access"
	
	''' <summary>
	''' Only the presence of the first project fluid is checked; the text itself comes from
	''' StateModel. Errors here go to HandleError.
	''' </summary>
	Friend ReadOnly Property ScenarioEqnOfState() As String
		Get
			If EXE_Mode Then On Error GoTo DefaultHandler
			With ScenarioSysProps
				If Not .ProjectFluid(1) Is Nothing Then
					ScenarioEqnOfState = GetStateModelText(.StateModel)
				Else
					ScenarioEqnOfState = "None"
				End If
			End With
			Exit Property
DefaultHandler:
			HandleError("get_ScenarioEqnOfState", "clsScenario", Err.Description, Err.Number)
		End Get
	End Property
#End Region

#Region "               Component List By Tag"

    ''' <summary>
    ''' Keeps mvarScenarioPipeTagsTotal sorted in ascending order, with mvarScenarioPipeNameTotal as
    ''' a parallel list: the same index holds a tag and its name.
    ''' </summary>
    Friend Sub AddPipeTagNameToList(ByVal PipeTag As Integer, ByVal PipeName As String)
        If EXE_Mode Then On Error GoTo DefaultHandler
        Dim Index, Loc As Integer

        Loc = mvarScenarioPipeTagsTotal.IndexOf(PipeTag)

        If Loc = -1 Then
            Index = 0
            ' The scan stops at the first tag greater than the new one, and AndAlso prevents
            ' reading past the bound. For example, with tags 3, 7, 12 and a new tag 9, the scan
            ' passes 3 and 7 and stops at index 2, giving 3, 7, 9, 12. The name is inserted at the
            ' same index so the two lists stay aligned.
            While Index < NumScenarioPipesTotal AndAlso mvarScenarioPipeTagsTotal(Index) <= PipeTag 
                Index = Index + 1
            End While
            mvarScenarioPipeTagsTotal.Insert(Index, PipeTag)
            mvarScenarioPipeNameTotal.Insert(Index, PipeName)
        Else
            mvarScenarioPipeNameTotal(Loc) = PipeName 'reset name, keep tag
        End If

        Exit Sub
DefaultHandler:
            Outputlog(ToString() & " (clsScenario:AddPipeTagNameToList Method) " & ErrorToString())
    End Sub

    ''' <summary>
    ''' The junction version keeps three parallel lists: tag, name and type. For a tag already
    ''' present only the name is replaced, so the type keeps the value it was first added with.
    ''' </summary>
    Friend Sub AddJctTagNameToList(ByVal JctTag As Integer, ByVal JctName As String, ByVal JctType As Integer)
        If EXE_Mode Then On Error GoTo DefaultHandler
        Dim Index, Loc As Integer

        Loc = mvarScenarioJctTagsTotal.IndexOf(JctTag)

        If Loc = -1 Then
            Index = 0
            ' Same ordered insertion as for pipes, bounded by NumScenarioJctsTotal, with the name
            ' and type inserted at the same index as the tag.
            While Index < NumScenarioJctsTotal AndAlso mvarScenarioJctTagsTotal(Index) <= JctTag 
                Index = Index + 1
            End While
            mvarScenarioJctTagsTotal.Insert(Index, JctTag)
            mvarScenarioJctNameTotal.Insert(Index, JctName)
            mvarScenarioJctTypeTotal.Insert(Index, JctType)
        Else
            mvarScenarioJctNameTotal(Loc) = JctName 'reset name, keep tag
        End If

        Exit Sub
DefaultHandler:
            Outputlog(ToString() & " (clsScenario:AddJctTagNameToList Method) " & ErrorToString())
    End Sub

    'OVERVIEW
    
    
    'This method is called when starting an OL or regenerating the temporary
    '   input file after a PL archive has been rerun in Arrow.  A new set of
    '   arrays is created during OL/Regen with the first set of archive data.  Additional
    '   sets are added in OL if a PL archive is run.
    
    'Archives are created in subroutine RunOptimizationLevel after the first solve
    '   in an OL or after regeneration of the temporary input file.  If a PL archive is created during
    '   OL, archives are also created in subroutine Solver.Run after successfully solving
    '   under a PL archive at the given condition.  Archives are created in the previous
    '   two methods by calling subroutine clsScenario.ArchiveData.
    
 Friend Sub ArchiveData(ByRef CreateNewSet As Boolean)
        ' Archive arrays are indexed (item, set) and are used from 1, so row 0 and set 0 are not
        ' filled here. Every write below goes to column mvarNumArchiveSets, the newest set; when
        ' no new set is created that column is overwritten.
        If EXE_Mode Then On Error GoTo DefaultHandler
    Dim i As Integer
        Dim TempMessageArchiveSize As Integer
        Dim temp2 As Integer
        Dim TempBuf As New StringBuilder
        Dim MessageCount As Integer
        Dim OptorCostingOrSizing As Integer
        Dim AppNumString As String


        MessageCount = NumberOfJctEventMessages()

        ' The message dimension is at least 1, so the message arrays always have a column 1. The
        ' real count is stored separately, so an empty set still reads back as 0 messages.
        If MessageCount = 0 Then
            TempMessageArchiveSize = 1
        Else
            TempMessageArchiveSize = MessageCount
        End If
    
        'If no sets exists, then create a new one
        'increase the array sizes by one for clsScenario variables
        
        If mvarNumArchiveSets = 0 Then
            'create a new set
            mvarNumArchiveSets = 1
            ' For the first set, ReDim without Preserve discards any earlier contents and gives
            ' every array a set upper bound of 1.
            ReDim mvarJctArchiveData(MaxJctIndex, 1)
            ReDim mvarPipeArchiveData(MaxPipeIndex, 1)
            ReDim mvarGeneralDataArchive(1)
            ReDim mvarSpecialValveChange(1)
            ReDim mvarRunCompletionInfo(1)
            ReDim mvarGenOptDataArchive(1)
            ReDim mvarLegArchiveData(GetNumLegsInSolver, 1)
            ReDim mvarTransientMessageArchive(1, TempMessageArchiveSize)
            ReDim mvarTransientMessageArchiveJctTag(1, TempMessageArchiveSize)
            ReDim mvarTransientMessageArchiveNumber(1)
            ReDim mvarTransientJctExtrapolation(1)
            ' The optimization arrays are dimensioned only under this test, and the writes later
            ' in this method are guarded by the same test.
            If IsAutomatedSizingUsedAny() Then
                ReDim mvarOptJctArchiveData(MaxJctIndex, 1)
                ReDim mvarOptPipeArchiveData(MaxPipeIndex, 1)
            End If
        
            ReDim mvarCostJctArchiveData(MaxJctIndex, 1)
            ReDim mvarCostPipeArchiveData(MaxPipeIndex, 1)
            ' When there are no GSC variables or goals the arrays still get bounds (1, 1), so they
            ' exist for the resize steps on later calls.
            If GSCManager.NumVariables > 0 Then
                ReDim mvarGSCVariableArchiveData(GSCManager.NumVariables, 1)
            Else
                ReDim mvarGSCVariableArchiveData(1, 1)
            End If
            If GSCManager.NumGoals > 0 Then
                ReDim mvarGSCGoalArchiveData(GSCManager.NumGoals, 1)
            Else
                ReDim mvarGSCGoalArchiveData(1, 1)
            End If
        Else
        
            'if a new set is required
            If CreateNewSet Then
                'create a new set
                mvarNumArchiveSets = mvarNumArchiveSets + 1
                ' ReDim Preserve can change only the last dimension, so these arrays keep the set
                ' index last and grow it by one. The first dimensions, such as MaxJctIndex and the
                ' leg count, must equal their current bounds or the runtime raises an error.
                ReDim Preserve mvarJctArchiveData(MaxJctIndex, mvarNumArchiveSets)
                ReDim Preserve mvarPipeArchiveData(MaxPipeIndex, mvarNumArchiveSets)
                ReDim Preserve mvarGeneralDataArchive(mvarNumArchiveSets)
                ReDim Preserve mvarSpecialValveChange(mvarNumArchiveSets)
                ReDim Preserve mvarRunCompletionInfo(mvarNumArchiveSets)
                ReDim Preserve mvarGenOptDataArchive(mvarNumArchiveSets)
                ReDim Preserve mvarLegArchiveData(GetNumLegsInSolver, mvarNumArchiveSets)
                ' The message arrays have the set as their first dimension, so ReDim Preserve
                ' cannot add a set. ResizeArchiveSets copies them into a new array instead, which
                ' also adjusts the message dimension to this call's size.
                mvarTransientMessageArchive = ResizeArchiveSets(mvarTransientMessageArchive, mvarNumArchiveSets, TempMessageArchiveSize)
                mvarTransientMessageArchiveJctTag = ResizeArchiveSets(mvarTransientMessageArchiveJctTag, mvarNumArchiveSets, TempMessageArchiveSize)
                ReDim Preserve mvarTransientMessageArchiveNumber(mvarNumArchiveSets)
                ReDim Preserve mvarTransientJctExtrapolation(mvarNumArchiveSets)
                If IsAutomatedSizingUsedAny() Then
                    ReDim Preserve mvarOptJctArchiveData(MaxJctIndex, mvarNumArchiveSets)
                    ReDim Preserve mvarOptPipeArchiveData(MaxPipeIndex, mvarNumArchiveSets)
                End If
            
                ReDim Preserve mvarCostJctArchiveData(MaxJctIndex, mvarNumArchiveSets)
                ReDim Preserve mvarCostPipeArchiveData(MaxPipeIndex, mvarNumArchiveSets)
                If GSCManager.NumVariables > 0 Then
                    ReDim Preserve mvarGSCVariableArchiveData(GSCManager.NumVariables, mvarNumArchiveSets)
                Else
                    ' With no GSC variables the array is reset to (1, 1) without Preserve, so
                    ' earlier variable text is not kept.
                    ReDim mvarGSCVariableArchiveData(1, 1)
                End If
                If GSCManager.NumGoals > 0 Then
                    ReDim Preserve mvarGSCGoalArchiveData(GSCManager.NumGoals, mvarNumArchiveSets)
                Else
                    ReDim mvarGSCGoalArchiveData(1, 1)
                End If
            Else
                'if a new set is not required, its because a findflow/pressure/pump is being applied
                ReDim Preserve mvarJctArchiveData(MaxJctIndex, mvarNumArchiveSets)
                ' The set count is unchanged here, so the newest set is overwritten in place while
                ' the earlier sets are preserved.
                ReDim Preserve mvarPipeArchiveData(MaxPipeIndex, mvarNumArchiveSets)
                ReDim Preserve mvarGeneralDataArchive(mvarNumArchiveSets)
                ReDim Preserve mvarSpecialValveChange(mvarNumArchiveSets)
                ReDim Preserve mvarRunCompletionInfo(mvarNumArchiveSets)
                ReDim Preserve mvarGenOptDataArchive(mvarNumArchiveSets)
                ReDim Preserve mvarLegArchiveData(GetNumLegsInSolver, mvarNumArchiveSets)
                ' With the set count unchanged, only the last (message) dimension of these arrays
                ' changes, which is why ReDim Preserve works here but not in the new-set branch.
                ReDim Preserve mvarTransientMessageArchive(mvarNumArchiveSets, TempMessageArchiveSize)
                ReDim Preserve mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, TempMessageArchiveSize)
                ReDim Preserve mvarTransientMessageArchiveNumber(mvarNumArchiveSets)
                ReDim Preserve mvarTransientJctExtrapolation(mvarNumArchiveSets)
                If IsAutomatedSizingUsedAny() Then
                    ReDim Preserve mvarOptJctArchiveData(MaxJctIndex, mvarNumArchiveSets)
                    ReDim Preserve mvarOptPipeArchiveData(MaxPipeIndex, mvarNumArchiveSets)
                End If
                ReDim Preserve mvarCostJctArchiveData(MaxJctIndex, mvarNumArchiveSets)
                ReDim Preserve mvarCostPipeArchiveData(MaxPipeIndex, mvarNumArchiveSets)
                If GSCManager.NumVariables > 0 Then
                    ReDim Preserve mvarGSCVariableArchiveData(GSCManager.NumVariables, mvarNumArchiveSets)
                Else
                    ReDim mvarGSCVariableArchiveData(1, 1)
                End If
                If GSCManager.NumGoals > 0 Then
                    ReDim Preserve mvarGSCGoalArchiveData(GSCManager.NumGoals, mvarNumArchiveSets)
                Else
                    ReDim mvarGSCGoalArchiveData(1, 1)
                End If
            End If
        End If
    
        ' Each count is recorded here so that the getters and UnarchiveData can later know how
        ' many rows were filled.
        mvarNumArchiveJcts = MaxJctIndex
        'store the archive data
        For i = 1 To mvarNumArchiveJcts
            ' Row i receives junction i's serialised output for the current set.
            mvarJctArchiveData(i, mvarNumArchiveSets) = JctObj(i).ArchiveOutput()
        Next i
    
        mvarNumArchivePipes = MaxPipeIndex
        For i = 1 To mvarNumArchivePipes
            mvarPipeArchiveData(i, mvarNumArchiveSets) = PipeObj(i).ArchiveOutput()
        Next i
    
    'get the number of optimization output jcts and archive the junctions
        mvarNumArchiveOptJcts = 0
        ' Only pipe optimization rows are archived here, under the same test that dimensioned the
        ' optimization arrays.
        If IsAutomatedSizingUsedAny Then
            mvarNumArchiveOptPipes = MaxPipeIndex
            For i = 1 To mvarNumArchiveOptPipes
                mvarOptPipeArchiveData(i, mvarNumArchiveSets) = PipeObj(i).ArchiveOptimizationOutput()
            Next i
        Else
            mvarNumArchiveOptPipes = 0
        End If
    
    'archive optimization data for junctions and pipes
        OptorCostingOrSizing = CostOrSizingLevel()
    
    'get the number of cost output jcts and archive the junctions
        If OptorCostingOrSizing = optlevelEnum.optlevelNone Then
            mvarNumArchiveCostJcts = 0
        Else
            mvarNumArchiveCostJcts = MaxJctIndex
            For i = 1 To mvarNumArchiveCostJcts
                mvarCostJctArchiveData(i, mvarNumArchiveSets) = JctObj(i).ArchiveCostOutput()
            Next i
        End If
    
    'get the number of cost output pipes and archive the pipes
        If OptorCostingOrSizing = optlevelEnum.optlevelNone Then
            mvarNumArchiveCostPipes = 0
        Else
            AppNumString = ""
            ' When GetAppNumber returns 18, pipe cost rows are skipped and their count is 0, while
            ' junction cost rows are still archived.
            If GetAppNumber(AppNumString) = 18 Then
                'Pipe Network App, exclude cost info for Pipes
                mvarNumArchiveCostPipes = 0
            Else
                mvarNumArchiveCostPipes = MaxPipeIndex
                For i = 1 To mvarNumArchiveCostPipes
                    mvarCostPipeArchiveData(i, mvarNumArchiveSets) = PipeObj(i).ArchiveCostOutput()
                Next i
            End If
        End If


        'archive gsc variable and goal data
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            ' The GSC counts come from GSCManager only when gscAccess is gscAccessUse; otherwise
            ' both are 0 and restoring GSC data does nothing.
            mvarNumArchiveGSCVariables = GSCManager.NumVariables
            For i = 1 To mvarNumArchiveGSCVariables
                mvarGSCVariableArchiveData(i, mvarNumArchiveSets) = GSCManager.VariableObj(i).ArchiveOutput
            Next i
        
            mvarNumArchiveGSCGoals = GSCManager.NumGoals
            For i = 1 To mvarNumArchiveGSCGoals
                mvarGSCGoalArchiveData(i, mvarNumArchiveSets) = GSCManager.GoalObj(i).ArchiveOutput
            Next i
        Else
            mvarNumArchiveGSCVariables = 0
            mvarNumArchiveGSCGoals = 0
        End If
    'archive node, pipeline, and general data
        If mvarNumArchiveSets < 1 Then Exit Sub
    
        ' Kinds 1, 2 and 3 match the kinds UnarchiveGeneralInfo receives in UnarchiveData. The
        ' same TempBuf is passed each time, and each slot stores its text immediately after its
        ' own call.
        Call ArchiveGeneralInfo(1, TempBuf)
        'convert result into a string and store in array
        mvarGeneralDataArchive(mvarNumArchiveSets) = TempBuf.ToString
    
        Call ArchiveGeneralInfo(2, TempBuf)
        mvarSpecialValveChange(mvarNumArchiveSets) = TempBuf.ToString
        If IsAutomatedSizingUsedAny Then
            Call ArchiveGeneralInfo(3, TempBuf)
            mvarGenOptDataArchive(mvarNumArchiveSets) = TempBuf.ToString
        End If
    
        'archive legs solution data
        mvarNumArchiveLegs = GetNumLegsInSolver()
        ' Each solver leg, numbered from 1, is serialised through TempBuf into its row of the
        ' current set.
        For i = 1 To mvarNumArchiveLegs
            Call ArchiveLegData(i, TempBuf)
            'convert result into a string and store in array
            mvarLegArchiveData(i, mvarNumArchiveSets) = TempBuf.ToString
        Next i
    
        ' The message count is stored per set for TransientMessageArchiveNumber. With 0 messages
        ' the loop below does not run, and the message slots of a freshly added set stay empty.
        mvarTransientMessageArchiveNumber(mvarNumArchiveSets) = MessageCount
        temp2 = MessageCount
        'archive transient messages
        For i = 1 To temp2
            ' The source lists are 0-based while the archive columns are 1-based, so three
            ' messages move from list items 0, 1 and 2 into columns 1, 2 and 3.
            mvarTransientMessageArchive(mvarNumArchiveSets, i) = EventMessagesByTimeList(i - 1)
            mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, i) = EventJctNumberByTimeList(i - 1)
        Next
    
    'Get a list of the junctions (by number) that were extrapolated for this time step.
        mvarTransientJctExtrapolation(mvarNumArchiveSets) = ""
        ' Collects the junction numbers (.Number, not the array index) whose transient data was
        ' extrapolated as a comma-separated list. For example, junctions numbered 4 and 9 give
        ' "4,9", and the result is "" when none are flagged.
        For i = 1 To MaxJctIndex
            With JctObj(i)
                If .TransientDataExtrapolated Then
                    If String.IsNullOrEmpty(mvarTransientJctExtrapolation(mvarNumArchiveSets)) Then
                        mvarTransientJctExtrapolation(mvarNumArchiveSets) = ToSTR(.Number)
                    Else
                        mvarTransientJctExtrapolation(mvarNumArchiveSets) = mvarTransientJctExtrapolation(mvarNumArchiveSets) & "," & ToSTR(.Number)
                    End If
                End If
            End With
        Next i

        Exit Sub
DefaultHandler:
            Outputlog(ToString() & " (clsScenario:ArchiveData Method) " & ErrorToString())
    End Sub
    ''' <summary>
    ''' The list is cleared first so that it holds only the messages saveMsgs writes on this call.
    ''' </summary>
    Friend Sub ArchiveMsgMgrData()
        'This routine archives the message manager data for HTML display
    mvarMsgMgrArchiveLines.Clear()
        MessageManager.saveMsgs(mvarMsgMgrArchiveLines)
    End Sub

    ''' <summary>
    ''' Copies the region the old and new bounds share into a new array with bounds (NumSets, Size);
    ''' cells beyond the source stay at T's default, and source columns past Size are not copied.
    ''' For example, a source of (2, 4) resized to NumSets 3 and Size 6 copies rows 0 to 2 and
    ''' columns 0 to 4. Source must not be Nothing because GetUpperBound is called on it.
    ''' </summary>
    Private Shared Function ResizeArchiveSets(Of T)(ByVal Source As T(,), ByVal NumSets As Integer, ByVal Size As Integer) As T(,)
        Dim Result(NumSets, Size) As T
        Dim s, m As Integer
        For s = 0 To Math.Min(NumSets, Source.GetUpperBound(0))
            For m = 0 To Math.Min(Size, Source.GetUpperBound(1))
                Result(s, m) = Source(s, m)
            Next m
        Next s
        Return Result
    End Function

    ''' <summary>
    ''' The reverse of ArchiveData: puts archive set SetNumber back into the solver legs, the
    ''' junctions, pipes and GSC objects and the general run data. UnarchiveLegsOnly restores the
    ''' legs alone. Messages are restored by UnarchiveMessages.
    ''' </summary>
    Friend Sub UnarchiveData(ByRef SetNumber As Integer, Optional ByRef UnarchiveLegsOnly As Boolean = False)
        If EXE_Mode Then On Error GoTo DefaultHandler
        Dim i As Integer
        ' A set that was never archived leaves the model as it is.
        If SetNumber < 1 Or SetNumber > mvarNumArchiveSets Then Exit Sub

        ' Legs are restored first. All the counts used in this method come from the most recent
        ' ArchiveData call and are not stored per set.
        For i = 1 To mvarNumArchiveLegs
            Call UnarchiveLegData(i, New StringBuilder(mvarLegArchiveData(i, SetNumber)))
        Next i
        If UnarchiveLegsOnly Then Exit Sub

        For i = 1 To mvarNumArchiveJcts
            JctObj(i).UnarchiveOutput(mvarJctArchiveData(i, SetNumber))
        Next i
        For i = 1 To mvarNumArchivePipes
            PipeObj(i).UnarchiveOutput(mvarPipeArchiveData(i, SetNumber))
        Next i
        ' The optimization, cost and GSC loops are skipped whenever their archived count is 0.
        For i = 1 To mvarNumArchiveOptPipes
            PipeObj(i).UnarchiveOptimizationOutput(mvarOptPipeArchiveData(i, SetNumber))
        Next i
        For i = 1 To mvarNumArchiveCostJcts
            JctObj(i).UnarchiveCostOutput(mvarCostJctArchiveData(i, SetNumber))
        Next i
        For i = 1 To mvarNumArchiveCostPipes
            PipeObj(i).UnarchiveCostOutput(mvarCostPipeArchiveData(i, SetNumber))
        Next i

        ' GSC variables are restored through UnarchiveGSCVariableData, which checks the set range
        ' again on its own.
        UnarchiveGSCVariableData(SetNumber)
        For i = 1 To mvarNumArchiveGSCGoals
            GSCManager.GoalObj(i).UnarchiveOutput(mvarGSCGoalArchiveData(i, SetNumber))
        Next i

        Call UnarchiveGeneralInfo(1, New StringBuilder(mvarGeneralDataArchive(SetNumber)))
        Call UnarchiveGeneralInfo(2, New StringBuilder(mvarSpecialValveChange(SetNumber)))
        ' Kind 3 is restored only if automated sizing is in use at the time of the restore.
        If IsAutomatedSizingUsedAny() Then Call UnarchiveGeneralInfo(3, New StringBuilder(mvarGenOptDataArchive(SetNumber)))

        Exit Sub
DefaultHandler:
        Outputlog(ToString() & " (clsScenario:UnarchiveData Method) " & ErrorToString())
    End Sub

    ''' <summary>
    ''' Puts the GSC variable output of archive set SetNumber back into the GSC variables. Nothing
    ''' is done when GSC data was not archived (count 0).
    ''' </summary>
    Friend Sub UnarchiveGSCVariableData(ByVal SetNumber As Integer)
        Dim i As Integer
        ' The range check is repeated here so that a direct call with a set that was never
        ' archived leaves the variables unchanged.
        If SetNumber < 1 Or SetNumber > mvarNumArchiveSets Then Exit Sub
        For i = 1 To mvarNumArchiveGSCVariables
            GSCManager.VariableObj(i).UnarchiveOutput(mvarGSCVariableArchiveData(i, SetNumber))
        Next i
    End Sub

#End Region

End Class
