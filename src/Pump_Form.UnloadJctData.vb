' Validates and commits the pump junction edited in this property window, and keeps the icons on
' its tab pages up to date. UnloadJctData runs a chain of checks and confirmations on the form's
' working junction, FormJctObj. Any of them can end the function early, leaving its default False,
' before anything is written back. Once all pass, the edited data goes into
' JctObj(CurrentJctIndex), and raw data links, takeoff links, undo history and pump configurations
' are brought in line with it. The tab-change handler then calls the Check*OnTab subs, which set
' or clear each tab page's ImageIndex from the current control state.
Option Compare Text

Imports SharedCode
Imports CommonCode
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports RENVEVIA

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm
	Implements Junction_Mod.iSpecWinCurveData
	Implements Junction_Mod.iCommonJunctionTransientform

    ''' <summary>
    ''' Its caption, with the "&amp;" mnemonic marker stripped, is quoted in the warning
    ''' UnloadJctData shows when efficiency data will be ignored.
    ''' </summary>
    Public WithEvents OPT_Thermal_FromEfficiencyData As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The tab-change handler compares this page's TabIndex with the selected index to decide when
    ''' to redraw the pump curve graph.
    ''' </summary>
    Public WithEvents TAB_PumpModel As RENVEVIATabPage

    ''' <summary>
    ''' Returns True only when every check passes and the edited junction has been written back to
    ''' JctObj(CurrentJctIndex); each Exit Function returns the default False instead. When
    ''' GlobalDeclarations.EXE_Mode is set, On Error Resume Next skips any failing statement and
    ''' carries on with the next one.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        Dim txt As String
        Dim BypassYesNoDialogBox As Boolean
        Dim Response As Integer
        Dim NewJctNumber As Integer
        Dim i As Integer
        Dim ScentoUpdate(ComponentData.ScenarioMgr.NumParentJcts) As Boolean
        Dim [Continue] As Boolean
        Dim DPump As Pump
        Dim TransientChecksPass As Boolean
        Dim message As String
        Dim TransientMessage As String
        Dim ExeMode As Boolean
        ExeMode = GlobalDeclarations.EXE_Mode

        If ExeMode Then On Error Resume Next

        [Continue] = True

        ' The warning applies only when the compression option is not 2 and the type option is 0,
        ' and only if the current configuration (index above 0) has efficiency data. The default
        ' button is No; answering Yes aborts so the user can change the option.
        If ((GetOption(FRM_CompressionThermodynamics, -1) <> 2) And GetOption(FRM_Type, -1) = 0) Then
            DPump = FormJctObj.JPump
            If DPump.CurrentConfig > 0 Then
                If DPump.PumpConfig(DPump.CurrentConfig).EfficiencyDataExists Then
                    message = "Efficiency/power data will be ignored because you have selected the Compression Process as"
                    If GetOption(FRM_CompressionThermodynamics, -1) = 0 Then
                        message = message & " isentropic."
                    ElseIf GetOption(FRM_CompressionThermodynamics, -1) = 1 Then
                        message = message & " polytropic."
                    End If

                    message = message & " To use the efficiency/power data you need to select the option '" & StripCharacter(OPT_Thermal_FromEfficiencyData.Text, "&") & "'."


                    message = message & vbCrLf & vbCrLf
                    message = message & "Would you like to return to the property window?"
                    Response = ShowMessage(message, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)

                    If Response = Windows.Forms.DialogResult.Yes Then
                        Exit Function
                    End If
                End If
            End If

            DPump = Nothing
        End If

        ' A zero result from DataOnCloseOK keeps the window open without saving.
        If DataOnCloseOK() = 0 Then
            Exit Function
        End If

        'stuff for checking clear output 
        'If user selects new jct No and on exit clicks OK, user results are erased
        If (FormUsage = specwinUsageEnum.specwinUsageNormal) Then
            ' A changed junction number clears [Continue], so the later clear-output check is
            ' skipped. If the user cancels, SuppressClearOutput and the saved state are restored
            ' and the function aborts. Otherwise the model is marked as needing its output erased.
            If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number AndAlso cCurrentJctIndex > 0 Then
                [Continue] = False
                SuppressClearOutput = False
                If UserCancelCheck(False, False) Then
                    SuppressClearOutput = True
                    ModelSavedStateAfterClose = ModelSavedFlag
                    Exit Function
                End If
                ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            End If
        End If

        Transfer_Pump_Data(True)

        'Check if Y is varying but X is constant for Transient data
        If (FormUsage = specwinUsageEnum.specwinUsageNormal) Then
            TransientChecksPass = True
            ' When GetAppNumber("") is 20, a blank or non-numeric speed skips the steady/transient
            ' consistency check entirely.
            If GetAppNumber("") = 20 Then
                If (String.IsNullOrEmpty(TXT_Speed.Text)) Or Not IsNumeric(TXT_Speed.Text) Then
                    TransientChecksPass = False
                End If
            End If

            If TransientChecksPass Then
                'Sanity check for transient data
                If Not FormJctObj.JPump.SteadyTransientConsistent(FormJctObj, TransientMessage, False) Then
                    ' Here Yes is the default button, and it aborts so the user can correct the
                    ' transient data.
                    Response = ShowMessage(TransientMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    If Response = Windows.Forms.DialogResult.Yes Then
                        Exit Function
                    End If
                End If
            End If
        End If

        'stuff for checking clear output
        If (FormUsage = specwinUsageEnum.specwinUsageNormal) And [Continue] Then
            ' -999 is the abort result from the clear-output check; the saved state is restored
            ' before returning False.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                Exit Function
            End If
        End If

        'Set graphics change when data type is changed between Y constant and Y varying
        If FormJctObj.JPump.TransientData(0).YDataVaries(1) <> JctObj(CurrentJctIndex).JPump.TransientData(0).YDataVaries(1) Then
            GraphicsChange = True
        End If
        If (FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize) And JctObj(CurrentJctIndex).Selected Then
            GraphicsChange = True
        End If


        'This section handles the takeoff pump linking
        If FormJctObj.JPump.PumpCategory = 2 Then
            ' A negative UpstreamJctForTakeoffCalcs means this pump is set up upstream of the
            ' takeoff, so the downstream selection is used; otherwise the upstream one is. A
            ' selection of 0 or less is passed as -1. Pumps of any category other than 2 have
            ' their takeoff links cleared.
            If FormJctObj.JPump.UpstreamJctForTakeoffCalcs < 0 Then
                If CMB_SelectDownstreamJct.RENVEVIAListSelectedValue > 0 Then
                    FormJctObj.JPump.SyncTakeoffPumps(pumptakeoffConfig.UpstreamOfTakeoff, FormJctObj, CMB_SelectDownstreamJct.RENVEVIAListSelectedValue, False)
                Else
                    FormJctObj.JPump.SyncTakeoffPumps(pumptakeoffConfig.UpstreamOfTakeoff, FormJctObj, -1, False)
                End If
            Else
                If CMB_SelectUpstreamJct.RENVEVIAListSelectedValue > 0 Then
                    FormJctObj.JPump.SyncTakeoffPumps(pumptakeoffConfig.DownStreamOfTakeoff, FormJctObj, CMB_SelectUpstreamJct.RENVEVIAListSelectedValue, False)
                Else
                    FormJctObj.JPump.SyncTakeoffPumps(pumptakeoffConfig.DownStreamOfTakeoff, FormJctObj, -1, False)
                End If
            End If
        Else
            FormJctObj.JPump.ClearPumpLinksForTakeoff(FormJctObj.Number)
        End If

        'If JctNumber has been changed, then add Jct Number track status into UndoRedo List
        NewJctNumber = CInteger(cTXT_JctNumber.Text, False)
        ' The undo action records the old number first and the new one second, and only when they
        ' differ.
        If FormJctObj.Number <> NewJctNumber Then
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If


        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)

        ' The final spec transfer runs only for the two normal usages, never for custom junction
        ' editing.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            Call Junction_Mod.DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If

        'update last elevation value used
        With JctObj(CurrentJctIndex)
            ' The elevation and its units are remembered only when ElevationSpecified is 2.
            If ComponentData.ParameterData.ElevationSpecified = 2 Then
                ComponentData.ParameterData.LastElevation = .Elevation
                ComponentData.ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With


        If (FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit) Then
            'Handle RawData related Stuff
            BypassYesNoDialogBox = False
            ' ScentoUpdate is dimensioned 0 to NumParentJcts and never set, so every element is
            ' False. A single raw data entry flagged 1 or -2 is enough for the scenario junction
            ' to be updated once.
            For i = 1 To NumTempRawData
                If mvarTempRawDataOverwrite(i) = 1 Or mvarTempRawDataOverwrite(i) = -2 Then
                    BypassYesNoDialogBox = True
                    Exit For
                End If
            Next i

            If BypassYesNoDialogBox Then
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, ScentoUpdate, False)
            End If
        End If

        With JctObj(CurrentJctIndex).JPump
            If (FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit) Then
                'Update Raw Data references
                For i = 1 To NumTempRawData
                    ' A config index of -1 marks a raw data link that was removed. Its reference
                    ' is dropped, and any display that named the old file is switched to "None".
                    If mvarRawDataConfigIndex(i) = -1 Then
                        If Not EmptyString(mvarRawDataFileName(i)) Then
                            ComponentData.RawDataManager.RemoveRawDataReference(mvarRawDataFileName(i), JctObj(CurrentJctIndex).Number, ComponentData.ScenarioMgr.CurrentNumber)
                            txt = "None"
                            'This is to handle the display of the raw data name in the property window
                            'when raw data is linked to other layer of other scenario and then you unlink its
                            'from this layer in that property window.
                            ComponentData.RawDataManager.ChangeRawDataRefsOnDataSetChange(JctObj(CurrentJctIndex).Number, 1, mvarRawDataFileName(i), txt)
                        End If
                    Else
                        .UpdateRawDataRefs(.PumpConfig(mvarRawDataConfigIndex(i)).RawDataFileName, JctObj(CurrentJctIndex).Number)

                        'This is to handle the display of Raw data name in the property window when
                        'its unlinked from this pump layer in another property window for different pump layer of
                        'the same scenario
                        If mvarRawDataFileName(i) <> .PumpConfig(mvarRawDataConfigIndex(i)).RawDataFileName Then
                            ComponentData.RawDataManager.ChangeRawDataRefsOnDataSetChange(JctObj(CurrentJctIndex).Number, 1, mvarRawDataFileName(i), .PumpConfig(mvarRawDataConfigIndex(i)).RawDataFileName)
                        End If
                    End If
                Next i
            End If
        End With

        With JctObj(CurrentJctIndex).JPump

            ' A PumpType other than 0 clears all configurations. With more than one configuration
            ' left, category 5 pumps are ordered by speed and every other category by impeller.
            If .PumpType <> 0 Then .ClearConfigs()

            If .NumConfigs > 1 Then
                If .PumpCategory = 5 Then
                    .SortConfigsBySpeed()
                Else
                    .SortConfigsByImpeller()
                End If
            End If

            .UpdateDensityDependentValues()

        End With

        Return True

    End Function


    ''' <summary>
    ''' Shows icon 4 on the Optional tab when any optional input differs from its default or the
    ''' efficiency grid has data; -1 removes the icon.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()

        Dim HasGridData As Boolean
        Dim ChangeOccurred As Boolean

        With TAB_Optional
            'Trim tab title
            .Text = TAB_Optional.Text.Trim

            ' And binds tighter than Or, so the pump count is tested only when the parallel-pumps
            ' option is 1 or more. For example, a design factor of "1" with both options at 0
            ' gives False.
            ChangeOccurred = TXT_DesignFactorJct.Text <> "1" Or GetOption(FRM_NumParallelPumps, -1) >= 1 And CMB_NumPumps.Text <> "1" Or GetOption(FRM_SpecialCondition, -1) >= 1

            HasGridData = GridHasData(GRD_EfficiencyData, 1, 1, 1, False)

            If ChangeOccurred Or HasGridData Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If


        End With

    End Sub

    ''' <summary>
    ''' Icon 3 marks the Design Alerts tab while at least one alert is checked.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()

        With TAB_DesignAlerts
            'Trim tab title
            .Text = TAB_DesignAlerts.Text.Trim

            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3

            Else
                .ImageIndex = -1

            End If
        End With

    End Sub


    ''' <summary>
    ''' While the workspace is still opening the spec window, pending events are processed and
    ''' nothing is refreshed. Otherwise the graph, the status list and all tab icons are updated
    ''' after every page change.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        Call DisableTabs(TAB_Specs)

        If FORMWorkspace.OpeningSpecWindow Then
            System.Windows.Forms.Application.DoEvents()
            Return
        End If

        If Not LoadFlag Then
            If TAB_Specs.SelectedIndex = TAB_PumpModel.TabIndex Then
                UpdatePumpCurveGraph(0)
            End If
        End If

        If TAB_Status.IsSelected Then
            LoadPumpDataList()
            UpdateStatusList()
        ElseIf TAB_Specs.TabPages(TAB_Specs.SelectedIndex).Text.Trim = "O&ptional" Then
            ToggleHighlightTwice()
        End If

        LoadTransientFirstRow(GRD_TransientData_FirstTransient)

        CheckVariableSpeedOnTab()
        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDeRatingOnTab()
        CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' Icon 11 marks the De-Rating tab whenever a derating method other than value 0 is selected.
    ''' </summary>
    Private Sub CheckDeRatingOnTab()

        With TAB_DeRating
            'trim tab title
            .Text = TAB_DeRating.Text.Trim

            If CMB_DeratingMethod.SelectedValue = 0 Then
                .ImageIndex = -1
            Else
                .ImageIndex = 11
            End If

        End With

    End Sub

 
End Class
