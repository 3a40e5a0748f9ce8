' Reads, searches and writes per-scenario data that is stored as text lines, and reconciles the
' model's project fluids with the custom fluid library. ReadScenarioArchiveOptPipeData fills the
' two-dimensional archive array that GetArchiveLineForTag later searches by the leading integer
' tag of each line. ReadScenarioCostSettings stores a cost settings section in
' mvarCostSettingsData, and WriteScenarioCostSettings writes it back under the same heading rules.
' BuildCostSettings parses key lines handed over through SendDataToReadMod(-4) into a
' CostInfoType. CheckProjectFluids compares each liquid with its library entry, may ask the user
' what to do, and returns a code for the caller.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraCharts
Imports System.IO

Partial Friend Class Scenario
	
    ''' <summary>
    ''' Finds the archived line whose first integer equals TagToGet in column SetNumber of the pipe
    ''' or optimization-pipe archive. Rows are 1-based, and the first matching row wins. For any
    ''' other ArchiveType the Select has no branch, so ArciveLine and ReturnErrFlag keep whatever
    ''' the caller passed in.
    ''' </summary>
    Friend Sub GetArchiveLineForTag(ByRef ArchiveType As ComponentData.objtypesEnum, ByRef SetNumber As Integer, ByRef TagToGet As Integer, ByRef ArciveLine As String, ByRef ReturnErrFlag As Integer)
        Dim i As Integer
        Dim TempData As Integer
        Dim TempErrFlag As Integer
        Dim TempIndex As Integer
        Dim NextSearchPosition As Integer = 0
        Dim SeparatorType As Integer = 0

        Select Case ArchiveType

            Case ComponentData.objtypesEnum.objtypePipe

                TempIndex = 0
                For i = 1 To Me.mvarNumArchivePipes
                    ' Reset for every row so each line is parsed from its first character and only
                    ' its leading value is compared with the tag.
                    NextSearchPosition = 1
                    TempErrFlag = 0
                    Call ModelFileRead_Mod.GetIntegerData(Me.mvarPipeArchiveData(i, SetNumber), NextSearchPosition, SeparatorType, TempData, TempErrFlag)
                    ' Rows whose leading value GetIntegerData flags as an error are skipped, not
                    ' treated as a mismatch that ends the search.
                    If TempErrFlag = 0 Then
                        If TempData = TagToGet Then
                            TempIndex = i
                            Exit For
                        End If
                    End If
                Next i

                ' TempIndex stays 0 when nothing matched, because valid rows start at 1. The
                ' caller then gets flag 1 and the literal text "None".
                If TempIndex > 0 Then
                    ReturnErrFlag = 0
                    ArciveLine = Me.mvarPipeArchiveData(TempIndex, SetNumber)
                Else
                    ReturnErrFlag = 1
                    ArciveLine = "None"
                End If


            ' Same search as the pipe branch, run over mvarOptPipeArchiveData and bounded by
            ' mvarNumArchiveOptPipes.
            Case ComponentData.objtypesEnum.objtypePipeOptOutput

                TempIndex = 0
                For i = 1 To Me.mvarNumArchiveOptPipes
                    NextSearchPosition = 1
                    TempErrFlag = 0
                    Call ModelFileRead_Mod.GetIntegerData(Me.mvarOptPipeArchiveData(i, SetNumber), NextSearchPosition, SeparatorType, TempData, TempErrFlag)
                    If TempErrFlag = 0 Then
                        If TempData = TagToGet Then
                            TempIndex = i
                            Exit For
                        End If
                    End If
                Next i

                If TempIndex > 0 Then
                    ReturnErrFlag = 0
                    ArciveLine = Me.mvarOptPipeArchiveData(TempIndex, SetNumber)
                Else
                    ReturnErrFlag = 1
                    ArciveLine = "None"
                End If


        End Select

    End Sub
	
	''' <summary>
	''' Locates this scenario's cost settings heading in the open model file and, if found, stores
	''' the section's lines in mvarCostSettingsData for WriteScenarioCostSettings and later parsing.
	''' </summary>
	Friend Sub ReadScenarioCostSettings(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef ErrLocation As String)
		
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Set before any reading so that, when errors are not resumed, an exception leaves this
        ' text in ErrLocation for the caller. A normal finish clears it at the end.
        ErrLocation = "Scenario Cost Settings"
		Dim HeadName As String
		Dim HeadFlag As Integer = 0
		
		With Me
			
			'Read in cost settings...
			
			If ScenarioNum = 1 Then
				' The base scenario first tries the plain heading and falls back to the
				' scenario-specific form only when HeadFlag stays 0. For example, scenario 3 named
				' Alt looks only for "[COST SETTINGS -- SCENARIO #3 -- Alt]" when ToSTR renders 3
				' as "3".
				HeadName = "[COST SETTINGS]"
				Call ModelFileRead_Mod.NEWLoadHeadingData(FileNum, HeadName, HeadFlag, False, False, True) 'Get cost settings
				If HeadFlag = 0 Then
					HeadName = "[COST SETTINGS -- SCENARIO #" & CommonStrings.ToSTR(ScenarioNum) & " -- " & .Name & "]"
					Call ModelFileRead_Mod.NEWLoadHeadingData(FileNum, HeadName, HeadFlag, False, False, True) 'Get cost settings
				End If
			Else
				HeadName = "[COST SETTINGS -- SCENARIO #" & CommonStrings.ToSTR(ScenarioNum) & " -- " & .Name & "]"
				Call ModelFileRead_Mod.NEWLoadHeadingData(FileNum, HeadName, HeadFlag, False, False, True) 'Get cost settings
			End If
			' A positive HeadFlag means the heading was found. Otherwise mvarCostSettingsData is
			' left as it was.
			If HeadFlag > 0 Then
                Call ModelFileRead_Mod.ReturnLinesStoredAsDictionary(mvarCostSettingsData)
			End If
		End With

        ErrLocation = ""

    End Sub
	
    ''' <summary>
    ''' Returns 2 to ask for a switch to the Base Scenario, 1 when fluids were updated from the
    ''' library, 0 to keep the scenario's fluids, and -1 to cancel loading. When nothing differs no
    ''' value is assigned, so the Integer default 0 is returned.
    ''' </summary>
    Private Function CheckProjectFluids() As Integer
		
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Dim TempData As Integer
        Dim Index As Integer
        Dim TempIndex As Integer

        ' No check and no prompt in batch runs other than file conversion, in demo type 4 or in
        ' the viewer.
        If (GlobalDeclarations.BatchMode And Not SolveMod.BatchFlagConvertFiles) Or GlobalDeclarations.DemoType = 4 Or GlobalDeclarations.ViewerVersion Then
            CheckProjectFluids = 0
            Exit Function
        End If

        'Handle situations where fluid name is the same as another library fluid name
        Dim NumFluids As Integer = 0
        Dim TempName As String = ""
        Dim FluidNames() As String
        Dim TempNameAlias As String
        Dim TempTemp As Single
        Dim MouseState As System.Windows.Forms.Cursor
        Dim SpecificFluids(), i As Integer
        Dim OldMessageWasVisible As Boolean = False
        Dim TempTest1 As Single
        Dim TempTest2 As Single
        Dim ScenarioData As String
        Dim LibraryData As String
        Dim DoWeHaveDuplicates As Boolean = False
        Dim SearchSolids As Boolean = False
        Dim OptionInt As Integer

        With ComponentData.SystemData

            ' Indexed like ProjectFluid. A nonzero entry holds the custom fluid index to copy from
            ' if the user picks the update option later.
            ReDim SpecificFluids(.NumberOfProjectFluids)

            For i = 1 To .NumberOfProjectFluids

                'changes are currently for m/l
                With .ProjectFluid(i)

                    DoWeHaveDuplicates = False
                    SpecificFluids(i) = 0

                    ' Only liquid project fluids are compared. All other fluid types keep
                    ' SpecificFluids(i) at 0.
                    If .FluidType = GlobalDeclarations.fldType.sngLiquid Then

                        ' Once any liquid with solids has been seen, later fluids skip the name
                        ' check against FluidNames and are always compared again.
                        If .NumSolidsAdded > 0 Then
                            'can't do anything with fluids that contain solids...just assume they're the same
                            SearchSolids = True
                        Else
                            If SearchSolids Then
                                'we have already found these. no need to check remaining fluids.
                            Else
                                'Check all project fluids to prevent a duplicate search
                                For Index = 1 To NumFluids
                                    If FluidNames(Index) = .FluidName Then	'check to see if we have already done this fluid.
                                        DoWeHaveDuplicates = True
                                        Exit For
                                    End If
                                Next Index
                            End If
                        End If

                        ' FluidNames grows by one per compared fluid. Its index 0 is never used,
                        ' matching the 1-based loop above.
                        If Not DoWeHaveDuplicates Then
                            NumFluids = NumFluids + 1
                            ReDim Preserve FluidNames(NumFluids)
                            FluidNames(NumFluids) = .FluidName

                            'Get data for custom fluid that has same name as .FluidName...
                            '.FluidName may be the same name as a library fluid.
                            TempNameAlias = .FluidNameAlias
                            ' A result above 0 means a custom library fluid carries the same name.
                            ' Without one the fluid is listed nowhere and left unchanged.
                            TempIndex = DBCustom_Mod.GetCustomFluidIndex(.FluidName)

                            If TempIndex > 0 Then
                                ' The library fluid is prepared before BuildData. The project
                                ' fluid's alias is then swapped to the library alias only while
                                ' its text is built, so an alias difference alone never counts as
                                ' a property change.
                                Call ComponentData.CustomFluidObj(TempIndex).SetUpCustomData(TempData, True) 'get density data
                                ScenarioData = CommonStrings.ToUpperAFT(ComponentData.CustomFluidObj(TempIndex).BuildData(True, True))
                                .FluidNameAlias = ComponentData.CustomFluidObj(TempIndex).FluidNameAlias
                                LibraryData = CommonStrings.ToUpperAFT(.BuildData(True, True))
                                .FluidNameAlias = TempNameAlias
                                ' Both texts are upper-cased, so the comparison ignores letter
                                ' case and any other difference in the built data flags the fluid.
                                If LibraryData <> ScenarioData Then
                                    TempTest1 = 0
                                    ' The vapor pressure constants of each side are summed to test
                                    ' whether either fluid has vapor pressure data at all.
                                    For Second As Integer = 0 To .NumVaporPressureCurveFitConstants - 1
                                        TempTest1 += .VaporPressureConstant(Second)
                                    Next
                                    TempTest2 = 0
                                    For Second As Integer = 0 To ComponentData.CustomFluidObj(TempIndex).NumVaporPressureCurveFitConstants - 1
                                        TempTest2 += ComponentData.CustomFluidObj(TempIndex).VaporPressureConstant(Second)
                                    Next

                                    ' When only the library side has vapor pressure constants, the
                                    ' fluid is updated at once without asking. The alias is kept,
                                    ' the current archive is cleared and the model is marked
                                    ' unsaved with output to erase.
                                    If TempTest1 = 0 AndAlso Not TempTest2 = 0 Then
                                        TempNameAlias = .FluidNameAlias
                                        Call .CopyMeFromFluidData(ComponentData.CustomFluidObj(TempIndex), True, True, False)
                                        .FluidNameAlias = TempNameAlias
                                        ComponentData.ScenarioMgr.ClearCurrentArchive(True, False)
                                        GlobalDeclarations.ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                                        GlobalDeclarations.ModelLoadError = GlobalDeclarations.ModelLoadErrorEnum.FluidsHaveBeenUpdated
                                    Else
                                        ' Every other differing fluid is added to the
                                        ' newline-separated prompt list and remembered for a
                                        ' possible update.
                                        If TempName.Length > 0 Then TempName &= vbNewLine
                                        TempName &= .FluidName
                                        If .NumSolidsAdded > 0 Then TempName &= " - with solids"
                                        SpecificFluids(i) = TempIndex
                                    End If
                                End If
                            End If
                        End If
                    End If
                End With
            Next i

            ' An empty list means no prompt is needed, and the return value keeps its default.
            If Not String.IsNullOrEmpty(TempName) Then
                If ComponentData.ScenarioMgr.CurrentNumber = 1 Then
                    TempName = "The following fluid(s) used in the Base Scenario have different property data than what is currently in the library:" & vbCrLf & vbCrLf & TempName
                Else
                    TempName = "The following fluid(s) used in the scenario have different property data than what is currently in the library:" & vbCrLf & vbCrLf & TempName
                    TempName = TempName & vbCrLf & vbCrLf & "NOTE: Fluid updates should be done in the Base Scenario (or the scenario where the fluid is first used)."
                End If
                ' The cursor is forced to the default arrow while the dialog is up, then restored
                ' after the choice is handled.
                MouseState = System.Windows.Forms.Cursor.Current	'save mouse state.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default	'set to default state

                ' The global message form is hidden so it cannot cover the dialog. The flag
                ' records that it must be shown again afterwards.
                If GlobalDeclarations.FormGlobalMesssage.Visible = True Then
                    GlobalDeclarations.FormGlobalMesssage.Visible = False
                    OldMessageWasVisible = True
                End If

                Dim newForm As New General_RadioButtons_Form

                ' After the Base Scenario fluids were already updated during this load, no dialog
                ' is shown. OK with option 1 is forced, so this scenario takes the same update.
                If GlobalDeclarations.ModelLoadError = GlobalDeclarations.ModelLoadErrorEnum.FluidUpdateInBaseScenario Then
                    newForm.DialogResult = System.Windows.Forms.DialogResult.OK
                    OptionInt = 1
                    GlobalDeclarations.FluidsInBaseHaveBeenUpdated = True
                Else
                    ' During file conversion option 0 is forced. In the Base Scenario the later
                    ' zero check turns this into an update, and in other scenarios it requests a
                    ' switch to the Base Scenario.
                    If SolveMod.BatchFlagConvertFiles Then
                        newForm.DialogResult = System.Windows.Forms.DialogResult.OK
                        OptionInt = 0
                    Else
                        With newForm
                            .Text = "Update Fluids"
                            .LBL_GeneralOptions.Text = TempName
                            If ComponentData.ScenarioMgr.CurrentNumber = 1 Then
                                .NumOptions = 3
                                .OPT_GeneralOptions_Option1.Text = "Update fluid(s) from library"
                                .OPT_GeneralOptions_Option2.Text = "Keep using the fluids defined in this scenario"
                                .OPT_GeneralOptions_Option3.Text = "Cancel loading the scenario"
                            Else
                                .NumOptions = 4
                                .OPT_GeneralOptions_Option1.Text = "Change to Base Scenario and update fluid(s) from library"
                                .OPT_GeneralOptions_Option2.Text = "Update THIS scenario with fluid(s) from library"
                                .OPT_GeneralOptions_Option3.Text = "Keep using the fluids defined in this scenario"
                                .OPT_GeneralOptions_Option4.Text = "Cancel loading the scenario"
                            End If
                            'retain user's current choice....set "update all fluids" to be checked
                            If GlobalDeclarations.FluidsInBaseHaveBeenUpdated Then
                                .OPT_GeneralOptions_Option2.Checked = True
                            Else
                                .OPT_GeneralOptions_Option1.Checked = True
                            End If
                            .ShowHelp = True
                            .HelpContextID = 242
                            .ShowRemember = False
                            .ShowDialog()
                            OptionInt = .OptChosen

                            ' The Base Scenario dialog has no "change to Base" choice, so choices
                            ' after the first are shifted up by one. If OptChosen counts from 0,
                            ' keep becomes 2 and cancel becomes 3, and the first choice, 0,
                            ' becomes 1 at the next check.
                            If ComponentData.ScenarioMgr.CurrentNumber = 1 Then
                                If .OptChosen > 0 Then OptionInt += 1
                            End If
                        End With
                    End If
                End If

                ' Any result other than OK, such as closing the dialog, is treated as a cancel.
                If newForm.DialogResult = System.Windows.Forms.DialogResult.OK Then

                    ' In the Base Scenario, 0 means update, because switching to the Base Scenario
                    ' would be meaningless there.
                    If ComponentData.ScenarioMgr.CurrentNumber = 1 And OptionInt = 0 Then OptionInt = 1

                    Select Case OptionInt
                        Case 0	' change to the Base Scenario
                            CheckProjectFluids = 2
                        Case 1	' update all custom fluids
                            CheckProjectFluids = 1

                            With ComponentData.SystemData
                                For i = 1 To .NumberOfProjectFluids
                                    ' Only fluids flagged in SpecificFluids are copied from the
                                    ' library. The alias is kept across the copy, as in the silent
                                    ' update above.
                                    If SpecificFluids(i) > 0 Then
                                        With .ProjectFluid(i)
                                            TempNameAlias = .FluidNameAlias
                                            Call .CopyMeFromFluidData(ComponentData.CustomFluidObj(SpecificFluids(i)), True, True, False)
                                            .FluidNameAlias = TempNameAlias
                                        End With
                                    End If
                                Next i

                                'Code to update FluidFactors if only one fluid is used wioth a variables properties
                                If .VariableProperties = GlobalDeclarations.vproperty.sngVariableProperty And .ProjectFluid(1).FluidType = GlobalDeclarations.fldType.sngLiquid Then
                                    ' With variable properties and a liquid first project fluid,
                                    ' each pipe's stored density, viscosity and vapor pressure are
                                    ' recomputed from the updated fluid at the pipe's own
                                    ' temperature.
                                    For i = 1 To GlobalDeclarations.MaxPipeIndex
                                        ' A few older fluid names are mapped to their current
                                        ' names before the lookup, so those pipes still find their
                                        ' project fluid.
                                        Select Case GlobalDeclarations.PipeObj(i).FluidName
                                            Case "Water at 1 atm"
                                                GlobalDeclarations.PipeObj(i).FluidName = "Water (liquid)"
                                            Case "Methylene Chloride (new liquid)"
                                                GlobalDeclarations.PipeObj(i).FluidName = "Methylene Chloride (liquid)"
                                            Case "Refrigerant 22 @ 1atm (vapor)"
                                                GlobalDeclarations.PipeObj(i).FluidName = "Refrigerant 22 @ 1 atm (vapor)"
                                        End Select
                                        ' now update the .fluidFactors  dont need to update the Factors so I built this method into the properties of the pipe class
                                        TempIndex = Fluid_Mod.FindProjectFluidIndex(ComponentData.SystemData, GlobalDeclarations.PipeObj(i).FluidName, 1, i, Nothing)
                                        ' Pipes whose fluid name matches no project fluid keep
                                        ' their old property values.
                                        If TempIndex > 0 Then
                                            With .ProjectFluid(TempIndex)
                                                ' The pipe temperature is converted into the fluid's
                                                ' temperature units before any property is
                                                ' evaluated.
                                                TempTemp = ConvertTemperature(GlobalDeclarations.PipeObj(i).FluidTemperature, GlobalDeclarations.PipeObj(i).FluidTemperatureUnits, .TemperatureUnits)
                                                ' The density goes through lbm/ft3: it is converted
                                                ' from the fluid's units into lbm/ft3 and then into
                                                ' the pipe's density units.
                                                GlobalDeclarations.PipeObj(i).FluidDensity = .GetDensityValue(TempTemp, True) * Convert_To_lbm_ft3(.DensityUnits) * Convert_From_lbm_ft3(GlobalDeclarations.PipeObj(i).FluidDensityUnits)
                                                Select Case .IndependentVariableType
                                                    ' For independent variable types 3 to 5 the pipe
                                                    ' viscosity is left unchanged, and only the other
                                                    ' types recompute it.
                                                    Case 3 To 5
                                                    Case Else
                                                        GlobalDeclarations.PipeObj(i).FluidViscosity = .GetViscosityValue(TempTemp, True) * Convert_To_lbm_p_sec_ft(.ViscosityUnits) * Convert_From_lbm_p_sec_ft(GlobalDeclarations.PipeObj(i).FluidViscosityUnits)
                                                End Select


                                                ' Vapor pressure is set only when both the pipe and
                                                ' the fluid have units. Otherwise it is zeroed and
                                                ' the pipe's units become "None".
                                                If UnitsExist(GlobalDeclarations.PipeObj(i).FluidVaporPressureUnits) And UnitsExist(.VaporPressureUnits) Then
                                                    'Comparison needs to Temp res #
                                                    GlobalDeclarations.PipeObj(i).FluidVaporPressure = ConvertPressure(.GetVaporPressureValue(TempTemp), .VaporPressureUnits, GlobalDeclarations.PipeObj(i).FluidVaporPressureUnits, -1)
                                                Else
                                                    GlobalDeclarations.PipeObj(i).FluidVaporPressure = 0
                                                    GlobalDeclarations.PipeObj(i).FluidVaporPressureUnits = "None"
                                                End If

                                            End With
                                        End If
                                    Next
                                End If
                            End With


                            ' Archived results no longer match the new fluid data, so the current
                            ' archive is cleared and the save and load flags below mark the
                            ' change.
                            ComponentData.ScenarioMgr.ClearCurrentArchive(CBool(1), CBool(0))

                            GlobalDeclarations.ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                            GlobalDeclarations.ModelLoadError = GlobalDeclarations.ModelLoadErrorEnum.FluidsHaveBeenUpdated

                            'False current pipes and solvecheck sections...
                            GlobalDeclarations.FORMMDI(8) = False
                            ' The pipe and transient control checklist sections are cleared across
                            ' child scenarios, as are the two MDI flags, so those sections must be
                            ' confirmed again.
                            ComponentData.ScenarioMgr.ClearChecklistFlagForAllChildren(GlobalDeclarations.ChecklistEnum.checkListSectionPipes, True)
                            GlobalDeclarations.FORMMDI(5) = False
                            ComponentData.ScenarioMgr.ClearChecklistFlagForAllChildren(GlobalDeclarations.ChecklistEnum.checkListTransientControl, False)

                        Case 2
                            'leave fluid data alone
                            CheckProjectFluids = 0
                        Case Else
                            'CANCEL
                            CheckProjectFluids = -1
                    End Select
                Else
                    ' A dialog not closed with OK cancels the load.
                    CheckProjectFluids = -1
                End If

                'redisplay message if needed
                If OldMessageWasVisible Then
                    ' The message form hidden before the dialog is shown and refreshed again.
                    GlobalDeclarations.FormGlobalMesssage.Visible = True
                    GlobalDeclarations.FormGlobalMesssage.Refresh()
                    OldMessageWasVisible = False
                End If
                ' Restores the cursor saved before the dialog, including when the load was
                ' cancelled.
                System.Windows.Forms.Cursor.Current = MouseState	'restore mouse
            End If
        End With

    End Function
	
	Friend Sub ChangeFluidGroupsOnGroupRename(ByRef OldName As String, ByRef NewName As String)
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next
	End Sub

    ''' <summary>
    ''' Makes GSCSettings match the parent scenario. CopyLevel 1 copies variable selections, 2
    ''' copies goal selections, 3 copies solution control settings, and 0 does all three.
    ''' </summary>
    Friend Sub SetGSCSameAsParent(ByRef CopyLevel As Integer, GSCSettings As CodeBase.AnalysisSetup.GoalSeekData)
		
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Dim TempIndex As Integer
        Dim i As Integer
        Dim ID As Integer

        'Set GSC variables to 'apply' as in the parent...
        If CopyLevel = 1 Or CopyLevel = 0 Then
            ' Every Apply flag is cleared first, so after the loop only IDs present in the parent
            ' list remain applied.
            For i = 1 To GSCSettings.GoalSeekManager.NumVariables
                GSCSettings.GoalSeekManager.VariableObj(i).Apply = False
            Next
            Call ScenarioGSCVariables.CopyArrayFrom(mvarParentGSCVariables)
            With ScenarioGSCVariables
                For i = 1 To .NumElements
                    ID = .Element(i)
                    ' An ID with no matching variable (index 0) is skipped, and the scenario list
                    ' still keeps that ID after the copy.
                    TempIndex = GSCSettings.GoalSeekManager.GetVariableIndexFromID(ID)
                    If TempIndex > 0 Then
                        GSCSettings.GoalSeekManager.VariableObj(TempIndex).Apply = True
                    End If
                Next i
            End With
        End If

        'Set GSC goals to 'apply' as in the parent...
        If CopyLevel = 2 Or CopyLevel = 0 Then
            For i = 1 To GSCSettings.GoalSeekManager.NumGoals
                GSCSettings.GoalSeekManager.GoalObj(i).Apply = False
            Next
            ' Goals follow the same clear, copy and mark sequence, using the goal ID lookup.
            Call ScenarioGSCGoals.CopyArrayFrom(mvarParentGSCGoals)
            With ScenarioGSCGoals
                For i = 1 To .NumElements
                    ID = .Element(i)
                    TempIndex = GSCSettings.GoalSeekManager.GetGoalIndexFromID(ID)
                    If TempIndex > 0 Then
                        GSCSettings.GoalSeekManager.GoalObj(TempIndex).Apply = True
                    End If
                Next i
            End With
        End If

        'Copy solution settings...
        If CopyLevel = 3 Or CopyLevel = 0 Then
            ' The parent control settings go into the scenario's copy first, and then from that
            ' copy into GSCSettings.
            Call ScenarioGSCCtrl.CopyMeFrom(mvarParentOptCtrl)
            Call GSCSettings.GoalSeekControl.CopyMeFrom(ScenarioGSCCtrl)
        End If

	End Sub
	
	''' <summary>
	''' Returns 0 on success or -1 when the item count cannot be read. mvarNumArchiveSets must
	''' already be set, because it sizes the array and bounds the outer loop.
	''' </summary>
	Friend Function ReadScenarioArchiveOptPipeData(ByRef FileNum As Integer) As Integer
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next
		
		Dim ErrNum As Integer
		Dim TempLine As String
		Dim Set_Renamed As Integer
		Dim Pipe_Renamed As Integer
		
		ReadScenarioArchiveOptPipeData = 0
		
		With Me
			
			Call ModelFileRead_Mod.NEWReadNumberOfItems(FileNum, "NumberOfArchiveOptPipes", .mvarNumArchiveOptPipes, ErrNum, False) 'Don't follow.
			' On a count error the array is left as it was, without being resized or read.
			If ErrNum <> 0 Then
				ReadScenarioArchiveOptPipeData = -1
				Exit Function
			End If
			
			'Load opt pipe data
			ReDim .mvarOptPipeArchiveData(.mvarNumArchiveOptPipes, .mvarNumArchiveSets)
			For Set_Renamed = 1 To .mvarNumArchiveSets
				For Pipe_Renamed = 1 To .mvarNumArchiveOptPipes
					TempLine = ModelFileRead_Mod.NewLineInput(FileNum)
					' Trimming keeps the leading tag parseable from the first character by
					' GetArchiveLineForTag.
					.mvarOptPipeArchiveData(Pipe_Renamed, Set_Renamed) = TempLine.Trim
				Next Pipe_Renamed
			Next Set_Renamed
		End With
		
	End Function
	
    ''' <summary>
    ''' Parses the cost settings of this scenario, or of scenario ScenarioIndex, into
    ''' LocalCostSettingsUDT. Each key is read with GetInputLine, and a field is changed only when
    ''' its key is found. ErrLocation is left non-empty when parsing stops early.
    ''' </summary>
    Private Sub BuildCostSettings(ByRef ScenarioIndex As Integer, ByRef LocalCostSettingsUDT As CodeBase.Optimization_Mod.CostInfoType, ByRef ErrLocation As String)

        Dim TempErrFlag As Integer
        Dim TempLine As String
        Dim CodeLoc As Integer
        Dim ContOnErr As Integer = 0
        Dim TempData As Integer
        Dim NextSearchPosition As Integer = 0
        Dim SeparatorType As Integer = 0

        TempErrFlag = 0
        ErrLocation = ""

        '****************************
        'COST SETTINGS CASE...
        '****************************
        If ScenarioIndex = 0 Then
            ' An index of 0 means this scenario's own cost data is sent to the read module for the
            ' GetInputLine calls below.
            Call SendDataToReadMod(-4)
        Else
            Call ComponentData.ScenarioMgr.Scenario(ScenarioIndex).SendDataToReadMod(-4)
        End If

        'CostLevel...
        Call ModelFileRead_Mod.GetInputLine("CostLevel", TempErrFlag, TempLine, ErrLocation)
        If TempErrFlag = 0 And ContOnErr Then
            Exit Sub
        Else
            ' A positive flag means the key was found. Otherwise the field keeps the value the
            ' caller passed in.
            If TempErrFlag > 0 Then LocalCostSettingsUDT.CostLevel = CommonNumbers.CInteger(TempLine, False)
        End If

        ' All keys after CostLevel are read only when automated sizing is used anywhere or a cost
        ' level is set.
        If GlobalDeclarations.IsAutomatedSizingUsedAny() Or LocalCostSettingsUDT.CostLevel > 0 Then

            'CostDataType...
            Call ModelFileRead_Mod.GetInputLine("CostDataType", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then LocalCostSettingsUDT.CostDataType = CommonNumbers.CInteger(TempLine, False)
            End If

            'NumberOfCostTypes...
            Call ModelFileRead_Mod.GetInputLine("NumberOfCostTypes", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then LocalCostSettingsUDT.NumCostTypes = CommonNumbers.CInteger(TempLine, False)
            End If

            'CostTypes...
            Call ModelFileRead_Mod.GetInputLine("CostTypes", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then
                    ' Set once before the loop so each GetIntegerData call continues along the
                    ' same line. With NumCostTypes 3, three integers are read in turn into
                    ' CostType(1) to CostType(3).
                    NextSearchPosition = 1
                    ErrLocation = "Cost Types"
                    For Index As Integer = 1 To LocalCostSettingsUDT.NumCostTypes
                        Call ModelFileRead_Mod.GetIntegerData(TempLine, NextSearchPosition, SeparatorType, TempData, CodeLoc)
                        LocalCostSettingsUDT.CostType(Index) = TempData
                        ' The value is stored before the error check, and the early exit leaves
                        ' ErrLocation as "Cost Types".
                        If CodeLoc > 0 Then Exit Sub
                    Next Index
                End If
            End If

            'SystemLife...
            Call ModelFileRead_Mod.GetInputLine("SystemLife", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then
                    ' A non-empty ErrLocation after splitting marks a failed value and units pair
                    ' and stops parsing.
                    Call ModelFileRead_Mod.SplitValueAndUnits(TempLine, LocalCostSettingsUDT.SystemLife, LocalCostSettingsUDT.SystemLifeUnits, ErrLocation)
                    If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
                End If
            End If

            'WarnPipeSubCosts...
            Call ModelFileRead_Mod.GetInputLine("WarnPipeSubCosts", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then LocalCostSettingsUDT.WarnForNoPipeSubCosts = CommonNumbers.CInteger(TempLine, False)
            End If

            'InterestRate
            Call ModelFileRead_Mod.GetInputLine("InterestRate", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then
                    ' InterestRate and InflationRate both write their units into RatePerPeriod, so
                    ' when both keys are present the inflation units are the ones kept.
                    Call ModelFileRead_Mod.SplitValueAndUnits(TempLine, LocalCostSettingsUDT.InterestRate, LocalCostSettingsUDT.RatePerPeriod, ErrLocation)
                    If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
                End If
            End If

            'InflationRate
            Call ModelFileRead_Mod.GetInputLine("InflationRate", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then
                    Call ModelFileRead_Mod.SplitValueAndUnits(TempLine, LocalCostSettingsUDT.InflationRate, LocalCostSettingsUDT.RatePerPeriod, ErrLocation)
                    If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
                End If
            End If

            'MaxInitialCost...
            Call ModelFileRead_Mod.GetInputLine("MaxInitialCost", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then
                    Call ModelFileRead_Mod.SplitValueAndUnits(TempLine, LocalCostSettingsUDT.MaxInitialCost, LocalCostSettingsUDT.MaxInitialCostUnits, ErrLocation)
                    If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
                End If
            End If

            'EnergyCostSource...
            Call ModelFileRead_Mod.GetInputLine("EnergyCostSource", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                If TempErrFlag > 0 Then LocalCostSettingsUDT.EnergyCostSource = CommonNumbers.CInteger(TempLine, False)
            End If

            'EnergyCost & EnergyCostPerUnits
            Call ModelFileRead_Mod.GetInputLine("EnergyCost", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            ElseIf TempErrFlag > 0 Then
                Call ModelFileRead_Mod.SplitValueAndUnits(TempLine, LocalCostSettingsUDT.EnergyCostValue, LocalCostSettingsUDT.EnergyCostUnits, ErrLocation)
                If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
            Else
                ' When EnergyCost is missing and automated sizing is used, the source becomes None
                ' unless a positive value and units already exist. The units tested are the
                ' caller's, since EnergyCostPerUnits is read only after this check.
                If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
                    If LocalCostSettingsUDT.EnergyCostValue > 0 And UnitsExist(LocalCostSettingsUDT.EnergyCostPerUnits) Then
                        'do nothing
                    Else
                        'No data, force error!
                        LocalCostSettingsUDT.EnergyCostSource = GlobalDeclarations.costEnergyCostSourceEnum.sngEnergyCostNone
                    End If
                End If
            End If
            Call ModelFileRead_Mod.GetInputLine("EnergyCostPerUnits", TempErrFlag, TempLine, ErrLocation)
            If TempErrFlag = 0 And ContOnErr Then
                Exit Sub
            Else
                ' The per-units text is stored trimmed but otherwise unparsed.
                If TempErrFlag > 0 Then LocalCostSettingsUDT.EnergyCostPerUnits = TempLine.Trim
            End If

        End If

        ' Reaching the end clears ErrLocation, so a complete parse reports no error location.
        If Not ContOnErr Then ErrLocation = ""

    End Sub

    ''' <summary>
    ''' Writes mvarCostSettingsData under the same heading rules that ReadScenarioCostSettings looks
    ''' for, with the plain heading for scenario 1, so the section can be read back.
    ''' </summary>
    Friend Sub WriteScenarioCostSettings(ByRef StreamWriter As StreamWriter, ByRef ScenarioNum As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Nothing is written when there are no stored lines, not even the heading.
        If NumCostSettingsLines = 0 Then Exit Sub

        Dim HeadName As String

        If ScenarioNum = 1 Then
            HeadName = "[COST SETTINGS]"
        Else
            HeadName = "[COST SETTINGS -- SCENARIO #" & CommonStrings.ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If

        ' A blank line separates this section from whatever was written before it.
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(HeadName)

        ' Each stored entry is written back as "key = value", one line per dictionary key.
        For Each KeyVal As String In mvarCostSettingsData.Keys
            StreamWriter.WriteLine(KeyVal & " = " & mvarCostSettingsData.Item(KeyVal))
        Next

    End Sub

End Class
