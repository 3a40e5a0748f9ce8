' Rebuilds the scenario's settings collection, mvarSettingsData, as key and text-value pairs taken
' from the scenario's own fields and from its solution control object. A few entries are always
' written, such as the checklist flags, analysis and access modes, workspace position, zoom and
' output file. Most background-picture and solution-control entries are written only when they
' differ from the matching parent field or from mvarParentSolutionCtrl, so the collection normally
' holds just the overrides. A full write of every entry is forced for the scenario at index 1 in
' ScenarioMgr, when ForceFullBuild is passed as True, or when DisconnectedFlag is set.
Option Strict Off
Option Explicit On

Partial Friend Class Scenario


    ''' <summary>
    ''' ForceFullBuild is declared ByRef but is only read here, so the caller's variable keeps its
    ''' value. When it is omitted it defaults to False, and the full write then depends only on the
    ''' scenario index and DisconnectedFlag.
    ''' </summary>
    Friend Sub UpdateCurrentScenarioSettings(Optional ByRef ForceFullBuild As Boolean = False)

        'Update all the Parent variables
        'called when the Scenario is loaded and each time the user clicks on the dialog settings tab
        'also saved just before the scenario is executed to ensure all the changes are recorded
        'the following code assumes that the UI settings tab is in synch with the current solution control variables
        If EXE_Mode Then
            ' In EXE_Mode any failing statement is skipped and execution carries on with the next
            ' one. A conversion or Add that raises an error therefore just leaves that key out of
            ' the collection. Outside EXE_Mode the error goes back to the caller, and the
            ' collection is left partly built.
            On Error Resume Next
        End If
        ' The collection is emptied before it is rebuilt, so keys added by an earlier call do not
        ' stay behind. This matters when a value has since been set back to match the parent and
        ' its key is no longer added.
        mvarSettingsData.Clear()
        ' When this flag is True, every conditional Add below runs whatever the parent comparison
        ' gives, because each test is "differs Or DoFullFileWrite".
        Dim DoFullFileWrite As Boolean

        'use full file save option until changes have been made by the user via use of the UI tab for the first time

        'If a FullDataPassToCM is required then add in missing definitions
        DoFullFileWrite = False
        ' Three separate conditions each set the full write, checked in this order: the scenario's
        ' index in ScenarioMgr is 1, then ForceFullBuild, then DisconnectedFlag. For example, a
        ' scenario at index 2 with ForceFullBuild False and DisconnectedFlag True still gets a
        ' full write. Only when all three are false are the parent comparisons allowed to drop
        ' entries.
        If ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then
            DoFullFileWrite = True
        Else
            If ForceFullBuild Then
                DoFullFileWrite = True
            Else
                If DisconnectedFlag Then
                    'DisconnectedFlag - added  to ensure that disconnected days also have the time included in the pipe section scenario file
                    DoFullFileWrite = True
                End If

            End If
        End If


        ' Elements 0 to 8 of ScenarioChecklist are joined in index order into one value, with ", "
        ' between them, giving nine items and eight separators. An array shorter than nine
        ' elements raises an error here. Under EXE_Mode that error drops the whole ChecklistFlags
        ' entry rather than part of it.
        mvarSettingsData.Add("ChecklistFlags", ToSTR(ScenarioChecklist(0)) & ", " & ToSTR(ScenarioChecklist(1)) & ", " & ToSTR(ScenarioChecklist(2)) & ", " & ToSTR(ScenarioChecklist(3)) & ", " & ToSTR(ScenarioChecklist(4)) & ", " & ToSTR(ScenarioChecklist(5)) & ", " & ToSTR(ScenarioChecklist(6)) & ", " & ToSTR(ScenarioChecklist(7)) & ", " & ToSTR(ScenarioChecklist(8)))
        ' This entry and the access, cost and sizing entries below are added on every call with no
        ' parent comparison. Each value goes through ToSTR first and then CDecimalWrite.
        mvarSettingsData.Add("AnalysisType", CDecimalWrite(ToSTR(ScenarioAnalysisType)))

        mvarSettingsData.Add("GSC Access", CDecimalWrite(ToSTR(ScenarioGscAccess)))
        mvarSettingsData.Add("CostCalcMode", CDecimalWrite(ToSTR(ScenarioCostCalcMode)))
        mvarSettingsData.Add("SizingAccess", CDecimalWrite(ToSTR(ScenarioSizingAccess)))

        'start of adding data to the ini file
        mvarSettingsData.Add("LastWorkspaceXValue", CDecimalWrite(ToSTR(ScenarioLastWorkspaceXValue)))
        mvarSettingsData.Add("LastWorkspaceYValue", CDecimalWrite(ToSTR(ScenarioLastWorkspaceYValue)))
        mvarSettingsData.Add("Zoom", CDecimalWrite(ToSTR(ScenarioLastZoom)))

        ' Each background-picture value is compared with its own mvarParent field. Equal values
        ' leave the key out of the collection unless a full write is in force. Because Or is used
        ' rather than OrElse, both sides are always evaluated.
        If ScenarioBackgroundPicturePath <> mvarParentBackgroundPicturePath Or DoFullFileWrite Then
            mvarSettingsData.Add("BackgroundPicturePath", ScenarioBackgroundPicturePath)
        End If

        If ScenarioBackgroundPictureHeight <> mvarParentBackgroundPictureHeight Or DoFullFileWrite Then
            ' Height, width and keep-ratio are turned into text with CStr instead of ToSTR and
            ' CDecimalWrite. Code that reads these keys back must parse them in that form.
            mvarSettingsData.Add("BackgroundPictureHeight", CStr(ScenarioBackgroundPictureHeight))
        End If
        If ScenarioBackgroundPictureWidth <> mvarParentBackgroundPictureWidth Or DoFullFileWrite Then
            mvarSettingsData.Add("BackgroundPictureWidth", CStr(ScenarioBackgroundPictureWidth))
        End If
        If ScenarioBackgroundPictureKeepRatio <> mvarParentBackgroundPictureKeepRatio Or DoFullFileWrite Then
            mvarSettingsData.Add("BackgroundPictureKeepRatio", CStr(ScenarioBackgroundPictureKeepRatio))
        End If

        ' A Nothing or empty file name is written as "None". Any other value is trimmed, so "
        ' out.txt " is stored as "out.txt". A name made only of spaces passes the IsNullOrEmpty
        ' test and is stored as an empty string, not as "None".
        mvarSettingsData.Add("OutputFile", If(Not String.IsNullOrEmpty(mvarScenarioOutputFileName), mvarScenarioOutputFileName.Trim(), "None"))

        ' Every entry inside this With block compares a property of the scenario's solution
        ' control with the same property on mvarParentSolutionCtrl. The comparison decides whether
        ' that key is written.
        With mvarScenarioSolutionCtrl
            If .PressureType <> mvarParentSolutionCtrl.PressureType Or DoFullFileWrite Then
                mvarSettingsData.Add("PresTolType", ToSTR(.PressureType))
            End If
            If .AbsPressureType <> mvarParentSolutionCtrl.AbsPressureType Or DoFullFileWrite Then
                mvarSettingsData.Add("PresAbsTolType", ToSTR(.AbsPressureType))
            End If
            ' The absolute tolerance is stored as "value,units", so a change in either part
            ' rewrites the entry. For example, an unchanged AbsPressure with different
            ' PressureUnits still adds PresAbsTol, carrying the unchanged value together with the
            ' new units. The flow, enthalpy and concentration absolute tolerances below follow the
            ' same pairing.
            If .AbsPressure <> mvarParentSolutionCtrl.AbsPressure Or .PressureUnits <> mvarParentSolutionCtrl.PressureUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("PresAbsTol", CDecimalWrite(ToSTR(.AbsPressure)) & "," & .PressureUnits)
            End If
            ' Relative tolerances have no units part, so only the number itself is compared.
            If .RelPressure <> mvarParentSolutionCtrl.RelPressure Or DoFullFileWrite Then
                mvarSettingsData.Add("PresRelTol", CDecimalWrite(ToSTR(.RelPressure)))
            End If
            If .UseExhaustivePressureTolerance <> mvarParentSolutionCtrl.UseExhaustivePressureTolerance Or DoFullFileWrite Then
                mvarSettingsData.Add("Exhaustive", CDecimalWrite(ToSTR(.UseExhaustivePressureTolerance)))
            End If

            If .TemperatureEnthalpyType <> mvarParentSolutionCtrl.TemperatureEnthalpyType Or DoFullFileWrite Then
                mvarSettingsData.Add("EnthTolType", ToSTR(.TemperatureEnthalpyType))
            End If
            If .AbsTemperatureEnthalpy <> mvarParentSolutionCtrl.AbsTemperatureEnthalpy Or .TemperatureEnthalpyUnits <> mvarParentSolutionCtrl.TemperatureEnthalpyUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("EnthAbsTol", CDecimalWrite(ToSTR(.AbsTemperatureEnthalpy)) & "," & .TemperatureEnthalpyUnits)
            End If
            If .RelTemperatureEnthalpy <> mvarParentSolutionCtrl.RelTemperatureEnthalpy Or DoFullFileWrite Then
                mvarSettingsData.Add("EnthRelTol", CDecimalWrite(ToSTR(.RelTemperatureEnthalpy)))
            End If

            If .FlowType <> mvarParentSolutionCtrl.FlowType Or DoFullFileWrite Then
                mvarSettingsData.Add("FlowTolType", ToSTR(.FlowType))
            End If
            If .AbsFlowType <> mvarParentSolutionCtrl.AbsFlowType Or DoFullFileWrite Then
                mvarSettingsData.Add("FlowAbsTolType", ToSTR(.AbsFlowType))
            End If
            If .AbsFlow <> mvarParentSolutionCtrl.AbsFlow Or .FlowUnits <> mvarParentSolutionCtrl.FlowUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("FlowAbsTol", CDecimalWrite(ToSTR(.AbsFlow)) & "," & .FlowUnits)
            End If
            If .RelFlow <> mvarParentSolutionCtrl.RelFlow Or DoFullFileWrite Then
                mvarSettingsData.Add("FlowRelTol", CDecimalWrite(ToSTR(.RelFlow)))
            End If

            If .ConcentrationType <> mvarParentSolutionCtrl.ConcentrationType Or DoFullFileWrite Then
                mvarSettingsData.Add("ConsTolType", ToSTR(.ConcentrationType))
            End If
            If .AbsConcentration <> mvarParentSolutionCtrl.AbsConcentration Or .ConcentrationUnits <> mvarParentSolutionCtrl.ConcentrationUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("ConsAbsTol", CDecimalWrite(ToSTR(.AbsConcentration)) & "," & .ConcentrationUnits)
            End If
            If .RelConcentration <> mvarParentSolutionCtrl.RelConcentration Or DoFullFileWrite Then
                mvarSettingsData.Add("ConsRelTol", CDecimalWrite(ToSTR(.RelConcentration)))
            End If

            If .UseRecommendedMethod <> mvarParentSolutionCtrl.UseRecommendedMethod Or DoFullFileWrite Then
                ' Boolean settings are written in more than one text form. Some use CBooleanWrite,
                ' as here and in the balance flags, some use ToSTR, and UsePipeIsothermal uses
                ' CStr. Anyone adding or reading a boolean key needs to match the form already
                ' used for that key.
                mvarSettingsData.Add("Recommended Method", CBooleanWrite(.UseRecommendedMethod))
            End If
            If .SolutionMethod <> mvarParentSolutionCtrl.SolutionMethod Or DoFullFileWrite Then
                mvarSettingsData.Add("Method", ToSTR(.SolutionMethod))
            End If
            If .IncremType <> mvarParentSolutionCtrl.IncremType Or DoFullFileWrite Then
                mvarSettingsData.Add("Increment Type", ToSTR(.IncremType))
            End If

            ' The segment units are written as their own key rather than paired with Segments. So
            ' a change in units alone writes only this key, and a change in the count alone writes
            ' only Segments.
            If .LengthSegmentUnits <> mvarParentSolutionCtrl.LengthSegmentUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("Segment Units", .LengthSegmentUnits)
            End If
            If .LengthSegments <> mvarParentSolutionCtrl.LengthSegments Or DoFullFileWrite Then
                mvarSettingsData.Add("Segments", CDecimalWrite(ToSTR(.LengthSegments)))
            End If

            If .MachSize <> mvarParentSolutionCtrl.MachSize Or DoFullFileWrite Then
                mvarSettingsData.Add("Mach Size", CDecimalWrite(ToSTR(.MachSize)))
            End If

            If .IsothermalTemperature <> mvarParentSolutionCtrl.IsothermalTemperature Or DoFullFileWrite Then
                mvarSettingsData.Add("IsothermalTemp", CDecimalWrite(ToSTR(.IsothermalTemperature)))
            End If
            ' The isothermal temperature and its units are also separate keys with separate
            ' comparisons, unlike the paired tolerance entries above.
            If .IsothermalTemperatureUnits <> mvarParentSolutionCtrl.IsothermalTemperatureUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("IsothermalTempUnits", .IsothermalTemperatureUnits)
            End If
            If .UsePipeIsothermalWhenAvailable <> mvarParentSolutionCtrl.UsePipeIsothermalWhenAvailable Or DoFullFileWrite Then
                mvarSettingsData.Add("UsePipeIsothermal", CStr(.UsePipeIsothermalWhenAvailable))
            End If

            If .UseLumpedMethodToInitialize <> mvarParentSolutionCtrl.UseLumpedMethodToInitialize Or DoFullFileWrite Then
                mvarSettingsData.Add("UseLumpedMethodToInitialize", ToSTR(.UseLumpedMethodToInitialize))
            End If
            If .RelaxationType <> mvarParentSolutionCtrl.RelaxationType Or DoFullFileWrite Then
                mvarSettingsData.Add("RelaxationType", ToSTR(.RelaxationType))
            End If

            ' The three relaxation factors are compared and written one by one. A change in one
            ' factor adds only that factor's key.
            If .FlowRelaxation <> mvarParentSolutionCtrl.FlowRelaxation Or DoFullFileWrite Then
                mvarSettingsData.Add("FlowRelaxation", CDecimalWrite(ToSTR(.FlowRelaxation)))
            End If
            If .PressureRelaxation <> mvarParentSolutionCtrl.PressureRelaxation Or DoFullFileWrite Then
                mvarSettingsData.Add("PresRelaxation", CDecimalWrite(ToSTR(.PressureRelaxation)))
            End If
            If .ResistanceRelaxation <> mvarParentSolutionCtrl.ResistanceRelaxation Or DoFullFileWrite Then
                mvarSettingsData.Add("ResistRelaxation", CDecimalWrite(ToSTR(.ResistanceRelaxation)))
            End If


            ' Upper and lower temperature limits share the single MaxMinTemperatureLimitUnits
            ' field. A change of that unit therefore adds both TempLimitUpper and TempLimitLower,
            ' even when neither limit value changed. Each entry is stored as "value,units".
            If .MaxTemperatureLimit <> mvarParentSolutionCtrl.MaxTemperatureLimit Or .MaxMinTemperatureLimitUnits <> mvarParentSolutionCtrl.MaxMinTemperatureLimitUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("TempLimitUpper", CDecimalWrite(ToSTR(.MaxTemperatureLimit)) & "," & .MaxMinTemperatureLimitUnits)
            End If
            If .MinTemperatureLimit <> mvarParentSolutionCtrl.MinTemperatureLimit Or .MaxMinTemperatureLimitUnits <> mvarParentSolutionCtrl.MaxMinTemperatureLimitUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("TempLimitLower", CDecimalWrite(ToSTR(.MinTemperatureLimit)) & "," & .MaxMinTemperatureLimitUnits)
            End If

            ' The pressure limits work the same way through the shared MaxMinPressureLimitUnits
            ' field, so a unit change writes both PresLimitUpper and PresLimitLower.
            If .MaxPressureLimit <> mvarParentSolutionCtrl.MaxPressureLimit Or .MaxMinPressureLimitUnits <> mvarParentSolutionCtrl.MaxMinPressureLimitUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("PresLimitUpper", CDecimalWrite(ToSTR(.MaxPressureLimit)) & "," & .MaxMinPressureLimitUnits)
            End If
            If .MinPressureLimit <> mvarParentSolutionCtrl.MinPressureLimit Or .MaxMinPressureLimitUnits <> mvarParentSolutionCtrl.MaxMinPressureLimitUnits Or DoFullFileWrite Then
                mvarSettingsData.Add("PresLimitLower", CDecimalWrite(ToSTR(.MinPressureLimit)) & "," & .MaxMinPressureLimitUnits)
            End If

            If .FlowBalance <> mvarParentSolutionCtrl.FlowBalance Or DoFullFileWrite Then
                mvarSettingsData.Add("FlowBalance", CBooleanWrite(.FlowBalance))
            End If
            If .EnergyBalance <> mvarParentSolutionCtrl.EnergyBalance Or DoFullFileWrite Then
                mvarSettingsData.Add("EnergyBalance", CBooleanWrite(.EnergyBalance))
            End If
            If .ConcentrationBalance <> mvarParentSolutionCtrl.ConcentrationBalance Or DoFullFileWrite Then
                mvarSettingsData.Add("ConcentrationBalance", CBooleanWrite(.ConcentrationBalance))
            End If
            ' The iteration counts and retry limits are written with ToSTR alone, without
            ' CDecimalWrite.
            If .MaxIterations <> mvarParentSolutionCtrl.MaxIterations Or DoFullFileWrite Then
                mvarSettingsData.Add("Maximum Iterations", ToSTR(.MaxIterations))
            End If
            If .Max_Local_Iterations <> mvarParentSolutionCtrl.Max_Local_Iterations Or DoFullFileWrite Then
                mvarSettingsData.Add("Maximum Local Iterations", ToSTR(.Max_Local_Iterations))
            End If
            If .MaxLocalIterationRetries <> mvarParentSolutionCtrl.MaxLocalIterationRetries Or DoFullFileWrite Then
                mvarSettingsData.Add("MaxLocalIterationRetries", ToSTR(.MaxLocalIterationRetries))
            End If
            If .NumInternalSectionsForSimpliedMethods <> mvarParentSolutionCtrl.NumInternalSectionsForSimpliedMethods Or DoFullFileWrite Then
                mvarSettingsData.Add("NumInternalSectionsSimplied", ToSTR(.NumInternalSectionsForSimpliedMethods))
            End If
            If .ToleranceOnLocalIteration <> mvarParentSolutionCtrl.ToleranceOnLocalIteration Or DoFullFileWrite Then
                ' The local iteration tolerance goes through CDecimalWrite like the other
                ' tolerances above. It is written only when it differs from the parent or a full
                ' write is in force.
                mvarSettingsData.Add("Local Iteration Tolerance", CDecimalWrite(ToSTR(.ToleranceOnLocalIteration)))
            End If

            If .SolverNonProgressIterations <> mvarParentSolutionCtrl.SolverNonProgressIterations Or DoFullFileWrite Then
                mvarSettingsData.Add("SolverNonProgress", ToSTR(.SolverNonProgressIterations))
            End If

            If .KeepHistory <> mvarParentSolutionCtrl.KeepHistory Or DoFullFileWrite Then
                mvarSettingsData.Add("Keep Iteration History", ToSTR(.KeepHistory))
            End If
            If .MatrixMethod <> mvarParentSolutionCtrl.MatrixMethod Or DoFullFileWrite Then
                mvarSettingsData.Add("Matrix Method", ToSTR(.MatrixMethod))
            End If
            If .GSRelax <> mvarParentSolutionCtrl.GSRelax Or DoFullFileWrite Then
                mvarSettingsData.Add("GS Relax", CDecimalWrite(ToSTR(.GSRelax)))
            End If
            If .MaxIterBetweenFlowChangeLowering <> mvarParentSolutionCtrl.MaxIterBetweenFlowChangeLowering Or DoFullFileWrite Then
                ' The key name does not follow the property name here.
                ' MaxIterBetweenFlowChangeLowering is stored under "AutoDetect", and
                ' UseAutoRelaxWhenFixed on the next entry is stored under "AutoRelax".
                mvarSettingsData.Add("AutoDetect", ToSTR(.MaxIterBetweenFlowChangeLowering))
            End If
            If .UseAutoRelaxWhenFixed <> mvarParentSolutionCtrl.UseAutoRelaxWhenFixed Or DoFullFileWrite Then
                mvarSettingsData.Add("AutoRelax", ToSTR(.UseAutoRelaxWhenFixed))
            End If
            If .NumHEXThermSections <> mvarParentSolutionCtrl.NumHEXThermSections Or DoFullFileWrite Then
                mvarSettingsData.Add("NumHEXThermSections", ToSTR(.NumHEXThermSections))
            End If
            If .CheckRelaxResistance <> mvarParentSolutionCtrl.CheckRelaxResistance Or DoFullFileWrite Then
                mvarSettingsData.Add("CheckRelaxResistance", ToSTR(.CheckRelaxResistance))
            End If
            If .ResistanceTol <> mvarParentSolutionCtrl.ResistanceTol Or DoFullFileWrite Then
                ' ResistanceTol and the entries that follow it, such as PressureMinAllowed and
                ' KnownCvxTTurbulentTolerance, are written with ToSTR alone. None of them pass
                ' through CDecimalWrite.
                mvarSettingsData.Add("ResistanceTol", ToSTR(.ResistanceTol))
            End If
            If .DisableEnthalpyMatchLogic <> mvarParentSolutionCtrl.DisableEnthalpyMatchLogic Or DoFullFileWrite Then
                mvarSettingsData.Add("DisableEnthalpyMatchLogic", ToSTR(.DisableEnthalpyMatchLogic))
            End If

            If .UseImprovedStagStaticMethod <> mvarParentSolutionCtrl.UseImprovedStagStaticMethod Or DoFullFileWrite Then
                mvarSettingsData.Add("UseImprovedStagStaticMethod", ToSTR(.UseImprovedStagStaticMethod))
            End If
            ' This and the next entry are the last in the collection. As with the rest of the
            ' block, they are added only when they differ from mvarParentSolutionCtrl or a full
            ' write is in force.
            If .PressureMinAllowed <> mvarParentSolutionCtrl.PressureMinAllowed Or DoFullFileWrite Then
                mvarSettingsData.Add("PressureMinAllowed", ToSTR(.PressureMinAllowed))
            End If
            If .KnownCvxTTurbulentTolerance <> mvarParentSolutionCtrl.KnownCvxTTurbulentTolerance Or DoFullFileWrite Then
                mvarSettingsData.Add("KnownCvxTTurbulentTolerance", ToSTR(.KnownCvxTTurbulentTolerance))
            End If

        End With


    End Sub

End Class
