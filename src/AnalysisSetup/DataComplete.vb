' Holds one object per analysis-setup data group and routes each Section or Group value to the
' object that stores it. Copying, comparing, difference reporting, writing back to global state
' and status checks all go through AnalysisSetupSectionData. The whole-model methods loop over
' every Section enum value and skip sections that fail IsAnalysisSetupSectionValidForApp or
' DoesAnalysisSetupSectionUseDataClass. They call the matching DataSection member for the rest.
' Pipes, junctions and the ANS group have no data object here, so their status comes from the
' global pipe and junction arrays and from FORMMDI checklist slots. UpdateChecklistStatus turns
' group statuses into 0/1 checklist flags on FORMMDI and then refreshes the checklist.
Namespace AnalysisSetup
Friend Class DataComplete

	''High Level Group Data Objects
	Friend ModulesData As New ModulesData
	''' <summary>
	''' Each group object is created with this instance, and this class never reassigns these
	''' fields. Several sections that map to the same group therefore read and write one shared
	''' object, and CopyMeFrom copies values into the objects rather than swapping them.
	''' </summary>
	Friend FluidData As New FluidPropertiesData
	Friend SectioningData As New PipeSectioningData
	Friend TransientControlData As New TransientData
	Friend PulsationData As New PulsationData
	Friend GoalSeekData As New GoalSeekData
	Friend ForcesData As New ForcesData
	Friend SolutionControlData As New SolutionControlData
	Friend EnvironmentalPropertiesData As New EnvironmentalPropertiesData
	Friend CostData As New CostData
	Friend MiscData As New MiscData
	Friend SolutionUtilitiesData As New SolutionUtilitiesData

	''' <summary>
	''' Return the appropriate data class for the section.
	''' Multiple sections can be associated with the same data class, hence sections with overlapping data classes
	''' </summary>
	''' <param name="AnalysisSectionDataSection">The subject section of Analysis Setup</param>
	''' <returns></returns>
	Friend Function AnalysisSetupSectionData(ByVal AnalysisSectionDataSection As Section) As DataSection
		' Sections absent from every Case, such as PipesJunctions and SizingSummary, leave the
		' result at Nothing. Callers must first confirm the section with
		' DoesAnalysisSetupSectionUseDataClass, as the loops below do.
		Select Case AnalysisSectionDataSection
			Case Section.Modules : AnalysisSetupSectionData = Me.ModulesData
			' Nine sections resolve to the single FluidData object, so any member called through
			' one of them acts on that shared object, narrowed only by the SubSection argument.
			Case Section.Fluid, Section.ViscosityModel, Section.HeatTransfer, Section.MultipleFluids, Section.LaminarNonNewtonianCorrections, Section.SSL_SlurryModel,
				Section.SSL_CarrierFluid, Section.SSL_SolidsDefinition, Section.SSL_SlurryDefinition : AnalysisSetupSectionData = Me.FluidData
			Case Section.PipeSectioning, Section.OutputStations, Section.OutputJunctions : AnalysisSetupSectionData = Me.SectioningData
			Case Section.SimulationDuration, Section.TransientSolverInitiation, Section.Cavitation, Section.TransientFriction, Section.TransientCheckpoint : AnalysisSetupSectionData = Me.TransientControlData
			Case Section.PFA_PulseSetup : AnalysisSetupSectionData = Me.PulsationData
			Case Section.GSC_Variables, Section.GSC_Goals, Section.GSC_NumericalControls : AnalysisSetupSectionData = Me.GoalSeekData
			Case Section.Forces : AnalysisSetupSectionData = Me.ForcesData
			Case Section.SolutionMethod, Section.Tolerance, Section.Iterations, Section.PressureTemperatureLimits : AnalysisSetupSectionData = Me.SolutionControlData
			Case Section.EnvironmentalProperties : AnalysisSetupSectionData = Me.EnvironmentalPropertiesData
			Case Section.CostSettings : AnalysisSetupSectionData = Me.CostData
			Case Section.NFPA, Section.ArtificialTransientDetection, CodeBase.AnalysisSetup.Section.Threading, CodeBase.AnalysisSetup.Section.HeatTransferSectioning,
				CodeBase.AnalysisSetup.Section.AdvancedParameters, CodeBase.AnalysisSetup.Section.TransientSolverAdvancedParameters  : AnalysisSetupSectionData = Me.MiscData
			Case Section.ParametricStudy, Section.ThermalLink : AnalysisSetupSectionData = Me.SolutionUtilitiesData
		End Select
	End Function

	''' <summary>
	''' The Group overload returns the same objects as the Section overload. PipesJcts and ANS have
	''' no Case and yield Nothing, and Status(Group) handles both before it reaches this call.
	''' </summary>
	Friend Function AnalysisSetupSectionData(ByVal AnalysisGroupDataSection As Group) As DataSection
		Select Case AnalysisGroupDataSection
			Case Group.Modules : AnalysisSetupSectionData = Me.ModulesData
			Case Group.FluidProperties : AnalysisSetupSectionData = Me.FluidData
			Case Group.Sectioning : AnalysisSetupSectionData = Me.SectioningData
			Case Group.TransientControl : AnalysisSetupSectionData = Me.TransientControlData
			Case Group.PFA : AnalysisSetupSectionData = Me.PulsationData
			Case Group.GSC : AnalysisSetupSectionData = Me.GoalSeekData
			Case Group.Forces : AnalysisSetupSectionData = Me.ForcesData
			Case Group.SolutionControl : AnalysisSetupSectionData = Me.SolutionControlData
			Case Group.EnvironmentalProperties : AnalysisSetupSectionData = Me.EnvironmentalPropertiesData
			Case Group.Cost : AnalysisSetupSectionData = Me.CostData
			Case Group.Misc : AnalysisSetupSectionData = Me.MiscData
			Case Group.SolutionUtilities: AnalysisSetupSectionData = Me.SolutionUtilitiesData
		End Select
	End Function

	''' <summary>
	''' Sets member variable values to those in AnalysisDataIn for the appropriate sections
	''' For sections not contained within the AnalysisDataIn, the appropriate member variables remains unchanged
	''' </summary>
	''' <param name="AnalysisDataIn">A source AnalysisData to be copied</param>
	''' <remarks></remarks>
	Friend Sub CopyMeFrom(ByVal AnalysisDataIn As DataComplete)
		' Only these four groups are copied, each with the default ALL_SECTIONS_IN_GROUP. Modules,
		' pulsation, goal seek, forces, environmental, cost, misc and utility data keep their
		' current values.
		Me.SolutionControlData.CopyMeFrom(AnalysisDataIn.SolutionControlData)
		Me.FluidData.CopyMeFrom(AnalysisDataIn.FluidData)
		Me.SectioningData.CopyMeFrom(AnalysisDataIn.SectioningData)
		Me.TransientControlData.CopyMeFrom(AnalysisDataIn.TransientControlData)
	End Sub

	Friend Function IsEquivalentTo(AnalysisDataIn As DataComplete) As Boolean
		''Returns True if all values in the sections of AnalysisDataIn equal to the values of AnalysisDataIn 
		'''AnalysisDataIn - A source AnalysisData to be compared
		For Each Section As Section In [Enum].GetValues(GetType(Section))
			' And evaluates both sides. A section is compared only when it applies to the running
			' application and is backed by a data class, and the section itself is passed as
			' SubSection, so shared group objects are compared one section at a time.
			If IsAnalysisSetupSectionValidForApp(Section) And DoesAnalysisSetupSectionUseDataClass(Section) Then
				' The first section that differs ends the loop with False, so True needs every
				' qualifying section to match.
				If Not AnalysisSetupSectionData(Section).IsEquivalentTo(AnalysisDataIn.AnalysisSetupSectionData(Section), Section) Then Return False
			End If
		Next
		Return True
	End Function

	Friend Function GetMyDifferencesListRelativeTo(AnalysisDataIn As DataComplete) As Text.StringBuilder
		Dim Differences As New System.Text.StringBuilder()
		Dim DifferencesCount As Integer = 0
		For Each Section As Section In [Enum].GetValues(GetType(Section))
			If IsAnalysisSetupSectionValidForApp(Section) And DoesAnalysisSetupSectionUseDataClass(Section) Then
				' No separator comes before the first block, and AppendLine always grows the
				' buffer, so each later section gets one blank line before its block. Example: a
				' first block "A" plus CRLF gives length 3 against a stored 0, so a blank line
				' goes in before the second block.
				If (DifferencesCount <> Differences.Length) Then Differences.AppendLine("")
				DifferencesCount = Differences.Length
				Differences.AppendLine(AnalysisSetupSectionData(Section).GetMyDifferencesListRelativeTo(AnalysisDataIn.AnalysisSetupSectionData(Section), Section).ToString())
			End If
		Next
		Return Differences
	End Function

	Friend Sub TransferDataToExternalObjects()
		FORMMDI.ClosingAnalysisSetup = True
		For Each Section As Section In [Enum].GetValues(GetType(Section))
			' Sections that share a group object are transferred once per section, each call
			' getting its own section as SubSection, while the FORMMDI flag stays set for the
			' whole loop.
			If IsAnalysisSetupSectionValidForApp(Section) And DoesAnalysisSetupSectionUseDataClass(Section) Then AnalysisSetupSectionData(Section).TransferDataToExternalObjects(Section)
		Next
		FORMMDI.ClosingAnalysisSetup = False
	End Sub
	''' <summary>
	''' Returns the status of a AnalysisSetupSection
	''' </summary>
	''' <returns> Defined - all ANALYSIS Setup Sections defined (ignoring those with "Status" of "Defined or OptionalDefined")
	''' Undefined - one or more ANALYSIS Setup sections with "Status" "RequiredNotDefined" or "OptionalNotDefined</returns>
	''' <remarks></remarks>
	Friend Function Status() As Status
		For Each Section As Section In [Enum].GetValues(GetType(Section))
			If IsAnalysisSetupSectionValidForApp(Section) And DoesAnalysisSetupSectionUseDataClass(Section) Then
				' Comparisons bind tighter than And, so the group status is combined with two
				' Boolean results. The test holds only when that status is non-zero and is neither
				' OptionalDefault nor OptionalUserDefined, so optional groups never make the model
				' Undefined. Each section re-checks its whole group, so shared groups are checked
				' more than once.
				If AnalysisSetupSectionData(Section).Status(Section.ALL_SECTIONS_IN_GROUP) And
					AnalysisSetupSectionData(Section).Status(Section.ALL_SECTIONS_IN_GROUP) <> CodeBase.AnalysisSetup.Status.OptionalDefault And
					AnalysisSetupSectionData(Section).Status(Section.ALL_SECTIONS_IN_GROUP) <> CodeBase.AnalysisSetup.Status.OptionalUserDefined Then
					Return CodeBase.AnalysisSetup.Status.Undefined
				End If
			End If
		Next
		Return CodeBase.AnalysisSetup.Status.Defined
	End Function
	''' <summary>
	''' Returns the status of a AnalysisSetupGroup
	''' </summary>
	''' <param name="Group">An analysis setup group object</param>
	''' <returns></returns>
	Friend Function [Status](Group As Group) As Status
		If Group = CodeBase.AnalysisSetup.Group.PipesJcts Then
			Dim PipeJctDefined As Boolean = True
			' Or evaluates both sides, and a model with no pipes or no junctions is already
			' undefined before the loops run. After that, any one undefined pipe or junction also
			' gives Undefined. Example: MaxPipeIndex 3 with pipe 2 undefined gives Undefined.
			If MaxPipeIndex = 0 Or MaxJctIndex = 0 Then PipeJctDefined = False
			For Pipe As Integer = 1 To MaxPipeIndex
				If PipeObj(Pipe).Defined = False Then PipeJctDefined = False
			Next
			For Junction As Integer = 1 To MaxJctIndex
				If JctObj(Junction).Defined = False Then PipeJctDefined = False
			Next
			If PipeJctDefined Then
				Return CodeBase.AnalysisSetup.Status.Defined
			Else
				Return CodeBase.AnalysisSetup.Status.Undefined
			End If
		ElseIf Group = CodeBase.AnalysisSetup.Group.ANS Then
			' ANS readiness is read from FORMMDI checklist slot 4 rather than from a data object,
			' and any non-zero value counts as Defined.
			If FORMMDI.CheckList_Status(4) Then
				Return CodeBase.AnalysisSetup.Status.Defined
			Else
				Return CodeBase.AnalysisSetup.Status.Undefined
			End If
		Else
			Dim GroupStatus As Status = AnalysisSetupSectionData(Group).Status(Section.ALL_SECTIONS_IN_GROUP)
			' Optional statuses are reported as Defined and other statuses pass through unchanged.
			' For example, OptionalUserDefined becomes Defined while Undefined stays Undefined.
			Return If(GroupStatus = CodeBase.AnalysisSetup.Status.OptionalDefault Or GroupStatus = CodeBase.AnalysisSetup.Status.OptionalUserDefined, CodeBase.AnalysisSetup.Status.Defined, GroupStatus)
		End If
	End Function
	''' <summary>
	''' returns the status of an AnalysisSetupSection
	''' </summary>
	''' <param name="Section">An AnalysisSetupSection</param>
	''' <returns></returns>
	Friend Function [Status](Section As Section) As Status

		If DoesAnalysisSetupSectionUseDataClass(Section) Then
			' The specific section is passed so a shared group object reports only that part,
			' unlike the group-level checks, which use ALL_SECTIONS_IN_GROUP.
			Return AnalysisSetupSectionData(Section).Status(Section)
		Else
			Select Case Section
				Case AnalysisSetup.Section.PipesJunctions
					Dim PipeJctDefined As Boolean = True
					' Same pipe and junction test as the PipesJcts branch of Status(Group): the
					' model needs at least one of each, and every one must be Defined.
					If MaxPipeIndex = 0 Or MaxJctIndex = 0 Then PipeJctDefined = False
					For Pipe As Integer = 1 To MaxPipeIndex
						If PipeObj(Pipe).Defined = False Then PipeJctDefined = False
					Next
					For Junction As Integer = 1 To MaxJctIndex
						If JctObj(Junction).Defined = False Then PipeJctDefined = False
					Next
					If PipeJctDefined Then
						Return CodeBase.AnalysisSetup.Status.Defined
					Else
						Return CodeBase.AnalysisSetup.Status.Undefined
					End If
				' The sizing summary is always reported as optional with its default.
				Case AnalysisSetup.Section.SizingSummary : Return CodeBase.AnalysisSetup.Status.OptionalDefault
			End Select
		End If
	End Function
	''' <summary>
	''' Return true if all the analysissetup sections other than the ANS results summary are defined
	''' </summary>
	''' <returns></returns>

	Friend Function AllDefinedExceptANS() As Boolean
		Dim AnyUndefined As Boolean = True
		For Each Section As Section In [Enum].GetValues(GetType(Section))
			If IsAnalysisSetupSectionValidForApp(Section) And DoesAnalysisSetupSectionUseDataClass(Section) Then
				' Uses the same undefined test as Status(), and the first group that fails it
				' returns False at once.
				If AnalysisSetupSectionData(Section).Status(Section.ALL_SECTIONS_IN_GROUP) And
					AnalysisSetupSectionData(Section).Status(Section.ALL_SECTIONS_IN_GROUP) <> CodeBase.AnalysisSetup.Status.OptionalDefault And
					AnalysisSetupSectionData(Section).Status(Section.ALL_SECTIONS_IN_GROUP) <> CodeBase.AnalysisSetup.Status.OptionalUserDefined Then Return False
			ElseIf (Section = AnalysisSetup.Section.SizingSummary) Then
				' SizingSummary reaches this branch only when it fails the app or data-class test
				' above, and the value taken here comes from the ANS group status.
				AnyUndefined = (Status(Group.ANS) = CodeBase.AnalysisSetup.Status.Defined)
			End If
		Next
		Return Not AnyUndefined
	End Function
	Friend Sub UpdateChecklistStatus()
		Try
			Dim Group As Group
			Dim ChecklistItem As ChecklistEnum
			' Items 0 to 8 are each mapped to a group. Unmapped items come back as -1 and are
			' skipped by the Group < 0 test, and groups not required to run leave their checklist
			' flag untouched.
			For ChecklistItem = 0 To 8
				Group = GroupEnumFromChecklistEnum(ChecklistItem)
				If Group < 0 Then
					'do nothing
				ElseIf GlobalDeclarations.DoesAnalysisSetupGroupRequireDefinedToRun(Group) Then
					Dim UpdatedStatus As Status = Status(Group)
					' Only Undefined clears the flag; Defined, either optional status or any other
					' status sets it to 1.
					FORMMDI.CheckList_Status(ChecklistItem) = If(UpdatedStatus = CodeBase.AnalysisSetup.Status.Undefined, 0, 1)
				End If
			Next
		Catch ex As Exception
			' An exception is logged and ends the loop, so the remaining items are not updated.
			' UpdateCheckList below still runs, so the form shows whatever flags were already
			' written.
			WriteLog(ex)
		End Try
		FORMMDI.UpdateCheckList()
	End Sub

	Friend Function UpdateChecklistStatus_MultipleFluids() As Status
		' A checklist slot 2 that is already 0 returns Defined without checking pipes or showing a
		' message.
		If FORMMDI.CheckList_Status(2) = 0 Then Return CodeBase.AnalysisSetup.Status.Defined
		Dim PipesWithQuestionableMultiFluid As New List(Of Integer)
		Dim LocalFluidStatus As Status 'temporarily holds fluid status for pipe & associated multi-fluids
		If Not FluidData.LocalFluidData.VariableProperties = 1 And Not FluidData.LocalFluidData.VariableProperties = 3 Then Return CodeBase.AnalysisSetup.Status.Defined 'Variable solid concentration or boussinesq allowed for multiple fluids
		' For each pipe, FluidData.LocalPipeObj is pointed at that pipe before the status call, so
		' the call sees that pipe. After the loop it still points at the last pipe.
		For PipeIndx = 1 To MaxPipeIndex
			FluidData.LocalPipeObj = PipeObj(PipeIndx)
			LocalFluidStatus = [Status](Group.FluidProperties) 'this replicates FluidData.Status and appropriately works with local data
			If LocalFluidStatus = CodeBase.AnalysisSetup.Status.Undefined Then
				' Any undefined pipe clears checklist slot 2, and its pipe number is kept for the
				' message.
				FORMMDI.CheckList_Status(2) = 0
				PipesWithQuestionableMultiFluid.Add(PipeObj(PipeIndx).Number)
			End If
		Next
		' Slot 2 can only be 0 here if the loop cleared it, because the method already returned
		' when it started at 0.
		If FORMMDI.CheckList_Status(2) = 0 Then
			FORMMDI.ModelReady = False
			Dim WarningText As String = ""
			For Each PipeNumber As Integer In PipesWithQuestionableMultiFluid
				' Each pipe number goes on its own line; for example, pipes 4 and 7 give a CRLF,
				' 4, a CRLF, 7.
				WarningText &= String.Concat(vbCrLf, CStr(PipeNumber))
			Next
			ShowMessage("The cannot be run because the following pipes have an undefined fluid: " & WarningText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
			Return CodeBase.AnalysisSetup.Status.Undefined
		End If
		Return CodeBase.AnalysisSetup.Status.Defined
	End Function

	Private Function GroupEnumFromChecklistEnum(ChecklistItem As ChecklistEnum) As Group
		Select Case ChecklistItem
			Case ChecklistEnum.checkListSolutionControl : Return Group.SolutionControl
			Case ChecklistEnum.checkListSystemProperties : Return Group.FluidProperties
			Case ChecklistEnum.checkListSectionPipes : Return Group.Sectioning
			Case ChecklistEnum.checkListGSCSettings : Return Group.GSC
			Case ChecklistEnum.checkListCostSettings : Return Group.Cost
			Case ChecklistEnum.checkListDefinePipesJcts : Return Group.PipesJcts ''Note pipesjcts is a group by special case only for the checklist, the group enum is otherwise meaningless.'
			Case ChecklistEnum.checkListOptimizationControl : Return Group.ANS
			Case ChecklistEnum.checkListPFAParameters : Return Group.PFA
			Case ChecklistEnum.checkListTransientControl : Return Group.TransientControl
			' Unmapped checklist items get -1, which UpdateChecklistStatus skips through its Group
			' < 0 test.
			Case Else : Return -1
		End Select
	End Function
End Class
End Namespace
