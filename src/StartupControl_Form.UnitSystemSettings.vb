Imports CodeBase.CommonStrings
Imports CodeBase.CommonFiles
Imports CodeBase.Common_Mod
Imports CodeBase.Units_Mod
Imports CodeBase.WorkspaceSupport_Mod
Imports CodeBase.GlobalDeclarations
Imports CodeBase.ComponentData
Imports CodeBase.Output_Mod
Imports CodeBase.CommonControls

Partial Friend Class StartupControl_Form
    Inherits System.Windows.Forms.Form

#Region "Local Vars and Objects"

    Friend Structure FastTrackFlags

        Dim UseXTS As Boolean
        Dim UseGSC As Boolean
        Dim UseSSL As Boolean
        Dim UsePFA As Boolean
        Dim UseAPS As Boolean
        Dim UseANS As Boolean
        Dim UnitType As Integer
        Dim MetricDefaults As Boolean
        Dim SetUnitDefault As Boolean
        Dim WorkingFluidOption As Integer
        Dim WorkingFluidDB As Integer
        Dim WorkingFluidName As String
        Dim WorkingFluidIndex As Integer
        Dim FluidTemperature As Single
        Dim FluidTemperatureUnits As String
        Dim FluidPressure As Single
        Dim FluidPressureUnits As String
        Dim ModelHeatTransfer As Boolean

    End Structure

    Friend Enum ReleaseStatuses As Integer
        ContactingInternet
        UpdateFailed
        Latest
        NewerAvailable
    End Enum

    Friend Enum FormExitOptions As Integer
        startupWorkspace
        startupOpenModel
        startupFastTrackModel
        startupUserSetup
        startupLatestRelease
        startupHelpGuides
    End Enum

#End Region

#Region "SetUnits Methods"

    ''' <summary>
    ''' Loads the unit, language, drawing, material and fire-protection settings into the panel.
    ''' Both snapshots must be taken before any control is set, because setting the radio buttons
    ''' and checkboxes below fires their handlers, which change ParameterData and the shared
    ''' UnitFamily array.
    ''' </summary>
    Private Sub LoadModelPrefPanel()

        '=================================================================================
        ' Load data for Units SetUp option of Options form
        '=================================================================================

        '1.) Save old units information, to be used in case user bails out of this option
        SaveUnitConifg()

        '2.) Save some parameter data
        SaveSomeParamData()

        '3.) Set appropriate unit system option
        Select Case ParameterData.UnitSystem
            Case Units_Mod.unitsystemEnum.unitsystemEnglish
                OPT_UnitSystem_US.Checked = True
            Case Units_Mod.unitsystemEnum.unitsystemSI
                OPT_UnitSystem_Metric.Checked = True
            Case Units_Mod.unitsystemEnum.unitsystemBoth
                ' "Both" is split over two buttons by SIDefault.
                If ParameterData.SIDefault = True Then
                    OPT_UnitSystem_BothMetric.Checked = True
                Else
                    OPT_UnitSystem_BothUS.Checked = True
                End If
        End Select

        '4.) Set appropriate units level option
        If ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelCommon Then
            ' A common filter with a non-empty industry list is shown as "common plus industry".
            ' Step 4 runs before step 5 so the industry frame is already enabled when the boxes
            ' are set.
            If ParameterData.UnitIndustries.Count = 0 Then
                OPT_UnitsCommon.Checked = True
            Else
                OPT_UnitsCommonPlusIndustry.Checked = True
            End If
        Else
            OPT_UnitsAll.Checked = True
        End If

        '5.) Set appropriate unit type options
        If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeLubricatnts) Then
            CHK_UnitsPetroleum.Checked = True
        Else
            CHK_UnitsPetroleum.Checked = False
        End If
        If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeCivil) Then
            CHK_UnitsCivil.Checked = True
        Else
            CHK_UnitsCivil.Checked = False
        End If
        If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypePipeline) Then
            CHK_UnitsPipeline.Checked = True
        Else
            CHK_UnitsPipeline.Checked = False
        End If
        If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeducting) Then
            CHK_UnitsDucting.Checked = True
        Else
            CHK_UnitsDucting.Checked = False
        End If
        If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeslurry) Then
            CHK_UnitsSlurry.Checked = True
        Else
            CHK_UnitsSlurry.Checked = False
        End If
        If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeCompressedAir) Then
            CHK_UnitCompressedAir.Checked = True
        Else
            CHK_UnitCompressedAir.Checked = False
        End If

        'Default option for sample unit is OFF
        BTN_ShowSampleUnit.Checked = False

        'Load language object items
        LST_Lanquage.BindStart()
        LST_Lanquage.RENVEVIAListAdd(LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "English", "", "", "", "", "", ""), 0)
        Dim Lang As String

        Dim E As Integer
        Dim FullName As String

        Dim Count As Integer
        ' A language is listed only if its file exists. English is 0, these are 1 to 7, and a user
        ' language file is 99.
        For Count = 1 To 7
            Select Case Count
                Case 1
                    FullName = "FRENCH.XML"
                    Lang = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "French", "", "", "", "", "", "")
                Case 2
                    FullName = "SPANISH LATIN.XML"
                    Lang = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Spanish (Latin American)", "", "", "", "", "", "")
                Case 3
                    FullName = "GERMAN.XML"
                    Lang = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "German", "", "", "", "", "", "")
                Case 4
                    FullName = "ITALIAN.XML"
                    Lang = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Italian", "", "", "", "", "", "")
                Case 5
                    FullName = "PORTUGUESE.XML"
                    Lang = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Portuguese", "", "", "", "", "", "")
                Case 6
                    FullName = "CHINESE.XML"
                    Lang = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Chinese", "", "", "", "", "", "")
                Case 7
                    FullName = "SPANISH IBERIAN.XML"
                    Lang = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Spanish (Iberian)", "", "", "", "", "", "")
            End Select

            FullName = BuildFilePath(FullName, 1, 0)
            E = FileExists(FullName)
            ' FileExists returns 0 when the file is missing.
            If E = 0 Then Continue For
            LST_Lanquage.RENVEVIAListAdd(Lang, Count)
        Next

        If Not String.IsNullOrEmpty(LanguageObj.UserFileName) Then
            FullName = BuildFilePath(LanguageObj.UserFileName, 1, 0)
            E = FileExists(FullName)
            If E <> 0 Then
                Lang = LanguageObj.GetUserLanguage()
                LST_Lanquage.RENVEVIAListAdd(Lang, 99)
            End If
        End If
        LST_Lanquage.BindEnd()
        ' Runs after BindEnd so every available language is in the list.
        LST_Lanquage.RENVEVIAListSetSelectedItem(LanguageObj.OutputLanguage, True)

        'load workspace preferences
        If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric Then
            OPT_DrawModeIsometric.Checked = True
        Else
            OPT_DrawMode2D.Checked = True
        End If
        If WorkspacePref.ShowGrid Then
            CHK_ShowGrid.Checked = True
        Else
            CHK_ShowGrid.Checked = False
        End If

        Dim NumMat As Integer
        With LST_DefaultMaterial
            .BindStart()
            .RENVEVIAListAdd("(" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "None", "", "", "", "", "", "") & ")", -1)
            NumMat = NumberOfPipeMaterials
            ' PipeMaterialList is read from 1 to NumberOfPipeMaterials here.
            For Count = 1 To NumMat
                .RENVEVIAListAdd(PipeMaterialList(Count).Name, Count)
            Next
            .BindEnd()
        End With
        LST_DefaultMaterial.SelectedIndex = 0

        ' Load default pipe material
        If Not EmptyString(ParameterData.DefaultMaterial) Then
            LST_DefaultMaterial.RENVEVIAListSetSelectedItem(ParameterData.DefaultMaterial, True)
        End If

        Load_PressureAbsolute_Units(CMB_AmbientPressureUnits)
        With GeneralPref
            Select Case .NFPAAccessMode
                Case NFPAmodeEnum.disabled
                    FRM_EnableNFPA.AFTCheckAndInitialize = False
                Case Else
                    FRM_EnableNFPA.AFTCheckAndInitialize = True
                    ' A stored value of zero or less falls back to 120.
                    If .NFPAHWValue > 0 Then
                        TXT_HWValue.Text = .NFPAHWValue.ToString()
                    Else
                        TXT_HWValue.Text = "120"
                    End If
                    ' If the saved units are not in the combo, the pressure resets to 1 atm so the
                    ' value and its units agree.
                    Dim success As Boolean = Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, .NFPAAmbientPressureUnits.Trim, False, False, False)
                    If success Then
                        TXT_AmbientPressure.Text = ToSTR(.NFPAAmbientPressure)
                    Else
                        TXT_AmbientPressure.Text = "1"
                        Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, "atm", False, False, False)
                    End If
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Keeps the settings the unit handlers change, so RestoreSomeParamData can undo them on
    ''' cancel.
    ''' </summary>
    Private Sub SaveSomeParamData()

        SaveUnitSystem = ParameterData.UnitSystem
        SaveSIDefault = ParameterData.SIDefault
        SaveUnitFilter = ParameterData.UnitFilter
        CopyListToList(ParameterData.UnitIndustries, SaveUnitIndustries)

    End Sub

    Private Sub RestoreSomeParamData()

        ParameterData.UnitSystem = SaveUnitSystem
        ParameterData.SIDefault = SaveSIDefault
        ParameterData.UnitFilter = SaveUnitFilter
        CopyListToList(SaveUnitIndustries, ParameterData.UnitIndustries)

    End Sub

    ''' <summary>
    ''' Snapshot of the 45 unit families and preferred units, used by RestoreUnitConfig when the
    ''' user cancels.
    ''' </summary>
    Private Sub SaveUnitConifg()

        '=================================================================================
        'Save old unit information, to be used in case user bails out of this option
        '=================================================================================

        If EXE_Mode = True Then On Error Resume Next
        Dim Count As Integer

        ' Upper bound 44 gives elements 0 to 44.
        ReDim mvarSaveUnitFamily(44)

        For Count = 0 To NUM_UNITS
            ' New objects are used here. Keeping the shared references would make the snapshot
            ' change along with UnitFamily.
            mvarSaveUnitFamily(Count) = New UnitFamily_Cls
            mvarSaveUnitFamily(Count).CopyMeFrom(UnitFamily(Count)) 'UnitFamily is a shared variable
        Next 'Count

        For Count = 0 To NUM_UNITS
            mvarSavePreferredUnits(Count) = ParameterData.PreferredUnits(Count)
        Next 'Count

    End Sub

    Private Sub RestoreUnitConfig()

        '=================================================================================
        'Restore unit information if user bailed out of this option
        '=================================================================================

        If EXE_Mode = True Then On Error Resume Next
        Dim Count As Integer

        ' Copies back into the existing UnitFamily objects, so any code holding those references
        ' sees the restored values.
        For Count = 0 To NUM_UNITS
            UnitFamily(Count).CopyMeFrom(mvarSaveUnitFamily(Count))
            ParameterData.PreferredUnits(Count) = mvarSavePreferredUnits(Count)
        Next 'Count

    End Sub

    Private Sub OPT_UnitSystem_US_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_US.CheckedChanged

        ' CheckedChanged fires on both the button losing the check and the one gaining it. Only
        ' the newly checked one acts.
        If OPT_UnitSystem_US.Checked = False Then Exit Sub
        ResetUnitSystem(unitsystemEnum.unitsystemEnglish, False)
        ' The current filter and industries are reapplied to the freshly reset system.
        FilterUnits(ParameterData.UnitFilter)
        AddIndustryUnitTypes(ParameterData.UnitIndustries)
        'Make sure preferred unit will not be 'Deleted' if they were changed on Units Setup Form
        If LoadFlag Or PreviousUnitSystemOption = 3 Then ResetPreferredUnits()
        PreviousUnitSystemOption = 1

    End Sub

    Private Sub OPT_UnitSystem_Metric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_Metric.CheckedChanged

        If OPT_UnitSystem_Metric.Checked = False Then Exit Sub
        ResetUnitSystem(unitsystemEnum.unitsystemSI, True)
        FilterUnits(ParameterData.UnitFilter)
        AddIndustryUnitTypes(ParameterData.UnitIndustries)
        'Make sure preferred unit will not be 'Deleted' if they were changed on Units Setup Form
        If LoadFlag Or PreviousUnitSystemOption = 4 Then ResetPreferredUnits()
        PreviousUnitSystemOption = 2

    End Sub

    Private Sub OPT_UnitSystem_BothUS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_BothUS.CheckedChanged

        If OPT_UnitSystem_BothUS.Checked = False Then Exit Sub
        ResetUnitSystem(unitsystemEnum.unitsystemBoth, False)
        FilterUnits(ParameterData.UnitFilter)
        AddIndustryUnitTypes(ParameterData.UnitIndustries)
        'Make sure preferred unit will not be 'Deleted' if they were changed on Units Setup Form
        If LoadFlag Or PreviousUnitSystemOption = 1 Then ResetPreferredUnits()
        PreviousUnitSystemOption = 3

    End Sub


    Private Sub OPT_UnitSystem_BothMetric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitSystem_BothMetric.CheckedChanged

        If OPT_UnitSystem_BothMetric.Checked = False Then Exit Sub
        ResetUnitSystem(unitsystemEnum.unitsystemBoth, True)
        FilterUnits(ParameterData.UnitFilter)
        AddIndustryUnitTypes(ParameterData.UnitIndustries)
        'Make sure preferred unit will not be 'Deleted' if they were changed on Units Setup Form
        If LoadFlag Or PreviousUnitSystemOption = 2 Then ResetPreferredUnits()
        PreviousUnitSystemOption = 4

    End Sub

    Private Sub OPT_UnitsComplete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitsAll.CheckedChanged

        '=================================================================================
        'Display all units
        '=================================================================================

        If OPT_UnitsAll.Checked = False Then Exit Sub
        ' UnitFilter must be set before ClearAllUnitIndustries. Each checkbox handler it fires
        ' refilters using ParameterData.UnitFilter.
        ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelComplete
        FilterUnits(unitcommonlevelEnum.unitcommonlevelComplete)
        ClearAllUnitIndustries()
        ' Industry units apply only to the common-plus-industry option.
        FRM_UnitIndustry.Enabled = False

    End Sub

    Private Sub OPT_UnitsCommon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_UnitsCommon.CheckedChanged

        '=================================================================================
        'Display common units
        '=================================================================================

        If OPT_UnitsCommon.Checked = False Then Exit Sub
        ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelCommon
        FilterUnits(unitcommonlevelEnum.unitcommonlevelCommon)
        ClearAllUnitIndustries()
        FRM_UnitIndustry.Enabled = False

    End Sub

    Private Sub OPT_UnitsCommonPlusIndustry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UnitsCommonPlusIndustry.CheckedChanged

        '=================================================================================
        'Display common units plus industry units
        '=================================================================================

        If OPT_UnitsCommonPlusIndustry.Checked = False Then Exit Sub
        ' Industry units are added on top of the common set, so the list is filtered first and the
        ' industries are added after.
        ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelCommon

        FilterUnits(unitcommonlevelEnum.unitcommonlevelCommon)
        AddIndustryUnitTypes(ParameterData.UnitIndustries)
        FRM_UnitIndustry.Enabled = True

    End Sub

    Private Sub CHK_UnitsPetroleum_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsPetroleum.CheckedChanged

        '=================================================================================
        'Include Porcessing petroleum units in addition to common units
        '=================================================================================

        If CHK_UnitsPetroleum.Checked = True Then
            ' The Contains checks keep the list free of duplicates. They also make the handler do
            ' nothing when the load sets a box to match the list.
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeLubricatnts) = False Then
                'Lubricants = 0
                ParameterData.UnitIndustries.Add(unittypeEnum.unittypeLubricatnts)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeLubricatnts) = True Then
                ParameterData.UnitIndustries.Remove(unittypeEnum.unittypeLubricatnts)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

    End Sub

    Private Sub CHK_UnitsCivil_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsCivil.CheckedChanged

        '=================================================================================
        'Include Civil units in addition to common units
        '=================================================================================

        If CHK_UnitsCivil.Checked = True Then
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeCivil) = False Then
                'Civil = 1
                ParameterData.UnitIndustries.Add(unittypeEnum.unittypeCivil)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeCivil) = True Then
                ParameterData.UnitIndustries.Remove(unittypeEnum.unittypeCivil)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

    End Sub

    Private Sub CHK_UnitCompressedAir_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitCompressedAir.CheckedChanged

        '=================================================================================
        'Include Compressed Air units in addition to common units
        '=================================================================================

        If CHK_UnitCompressedAir.Checked = True Then
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeCompressedAir) = False Then
                'CompressedAir = 5
                ParameterData.UnitIndustries.Add(unittypeEnum.unittypeCompressedAir)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeCompressedAir) = True Then
                ParameterData.UnitIndustries.Remove(unittypeEnum.unittypeCompressedAir)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

    End Sub

    Private Sub CHK_UnitsPipeline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsPipeline.CheckedChanged

        '=================================================================================
        'Include Pipeline units in addition to common units
        '=================================================================================

        If CHK_UnitsPipeline.Checked = True Then
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypePipeline) = False Then
                'Pipeline = 2
                ParameterData.UnitIndustries.Add(unittypeEnum.unittypePipeline)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypePipeline) = True Then
                ParameterData.UnitIndustries.Remove(unittypeEnum.unittypePipeline)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

    End Sub

    Private Sub CHK_UnitsDucting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsDucting.CheckedChanged

        '=================================================================================
        'Include Ducting units in addition to common units
        '=================================================================================

        If CHK_UnitsDucting.Checked = True Then
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeducting) = False Then
                'unittypeducting = 3
                ParameterData.UnitIndustries.Add(unittypeEnum.unittypeducting)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeducting) = True Then
                ParameterData.UnitIndustries.Remove(unittypeEnum.unittypeducting)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

    End Sub

    Private Sub CHK_UnitsSlurry_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_UnitsSlurry.CheckedChanged

        '=================================================================================
        'Include Slurry units in addition to common units
        '=================================================================================

        If CHK_UnitsSlurry.Checked = True Then
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeslurry) = False Then
                'unittypeslurry = 4
                ParameterData.UnitIndustries.Add(unittypeEnum.unittypeslurry)
                AddIndustryUnitTypes(ParameterData.UnitIndustries)
            End If
        Else
            If ParameterData.UnitIndustries.Contains(unittypeEnum.unittypeslurry) = True Then
                ParameterData.UnitIndustries.Remove(unittypeEnum.unittypeslurry)
                FilterUnits(ParameterData.UnitFilter)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unchecking each box fires its handler, which removes that industry. The final Clear also
    ''' empties entries no box here covers.
    ''' </summary>
    Private Sub ClearAllUnitIndustries()

        '=================================================================================
        'Clear industry specific units by resetting unit industry array
        '=================================================================================

        CHK_UnitsPetroleum.Checked = False
        CHK_UnitsPipeline.Checked = False
        CHK_UnitsCivil.Checked = False
        CHK_UnitsDucting.Checked = False
        CHK_UnitsSlurry.Checked = False
        CHK_UnitCompressedAir.Checked = False

        ParameterData.UnitIndustries.Clear()

    End Sub

    ''' <summary>
    ''' Returns 0 or 1 straight from ChangeOutputControl, or when no report unit order is saved. 1
    ''' means continue, -1 means go back (also when the dialog is closed without OK), and -2 means
    ''' discard the unit changes.
    ''' </summary>
    Private Function CheckForOutputControlUnitChange(ByVal OtherSettingsChanged As Integer) As Integer

        '=================================================================================
        'The user has previously set units in output control that are no longer available in
        'the new unit system.  Ask if they want to overwrite those or go back and change
        '=================================================================================

        Dim LineString As New System.Text.StringBuilder(128)
        Dim LL As Integer
        Dim Response As Integer
        Dim INIStr As String = INI_FileName
        Dim Form As General_RadioButtons_Form
        Dim DR As System.Windows.Forms.DialogResult
        Dim QueryString As String

        'Determine if output by unit is selected in Output Control 
        LL = GetPrivateProfileString("OUTPUT PREFERENCES", "Pipe Data Order", "", LineString, LineString.Capacity, INIStr)
        ' An empty value or a zero character count both mean no pipe data order is saved, so there
        ' is nothing to check.
        If LineString.Length = 0 Or LL = 0 Then
            CheckForOutputControlUnitChange = 0
            Exit Function
        End If

        'Check if any previously chosen units are not available in new unit system
        ChangeOutputControl(False, True, True, SaveUnitSystem, SaveSIDefault, Response)

        'Check if user bailed or if no issue is detected
        If Response = 0 Or Response = 1 Then
            ' Any other response means some saved units are no longer available, and the dialog
            ' below asks the user what to do.
            CheckForOutputControlUnitChange = Response
            Exit Function
        End If

        Form = New General_RadioButtons_Form() With {
            .Text = "Confirm Unit Preference Changes",
            .ShowCancel = True,
            .ShowRemember = False,
            .ShowHelp = False,
            .HelpID = -1
        }

        QueryString = "You have previously configured units in Output Control that are no longer avaiable. If you continue, these will be reset to the default units for the unit system you selected here. What do you want to do?"

        With Form
            .LBL_GeneralOptions.Text = QueryString
            ' A nonzero value adds a third option that drops the unit changes while keeping the
            ' other preferences.
            If OtherSettingsChanged Then
                .NumOptions = 3
                .OPT_GeneralOptions_Option1.Text = "Continue with these unit preference changes"
                .OPT_GeneralOptions_Option2.Text = "Go back and let me select again"
                .OPT_GeneralOptions_Option3.Text = "Discard my unit preference changes and use my previously configured units (other Modeling Preferences not related to units will be applied)"
                ' The third option's text is longer, so its height is raised before ArrangeForm
                ' lays out the dialog. For example, 20 becomes 32.
                .OPT_GeneralOptions_Option3.Height *= 1.6
                .OPT_GeneralOptions_Option1.Checked = True
            Else
                .NumOptions = 2
                .OPT_GeneralOptions_Option1.Text = "Continue with these unit preference changes"
                .OPT_GeneralOptions_Option2.Text = "Go back and let me select again"
                .OPT_GeneralOptions_Option1.Checked = True
            End If
            .ArrangeForm(False)
        End With
        ' Restores the normal pointer before the modal dialog.
        Cursor.Current = Cursors.Default
        DR = Form.ShowDialog()
        ' Cancelling or closing the dialog is treated like "go back".
        If DR <> Windows.Forms.DialogResult.OK Then
            CheckForOutputControlUnitChange = -1
            Form.Dispose()
            Exit Function
        End If

        ' OptChosen is zero-based, so 0 is the first option shown.
        Select Case Form.OptChosen
            Case 0
                'Continue with these unit preference changes
                CheckForOutputControlUnitChange = 1
            Case 1
                'Go back and let me select again
                CheckForOutputControlUnitChange = -1
            Case 2
                'Discard my unit preference changes and use my previously configured units
                Form.Dispose()
                Return -2
        End Select
        Form.Dispose()

    End Function

    Private Sub ResetPreferredUnits()

        'Reason: Preferred Units might have changed (an example can be create with an industry unit having the same conversion factor 
        'and different unit name to a pipe unit). So the unit name has to match the preferred unit in the database. We only have to check
        'preferred due to the possibility of duplicate conversion factors. The preferred unit is also looked down via for in AddCustomUnitType, 
        'the duplicate unit is deleted and the preferred unit is mapped to the only remaining unit. 

        ' 1.) Ensure that preferred unit name is not changed if a common or industrial unit that appears in both units system shares the same conversion factor as a common or industrial unit that is system specific. If this is the case the preferred unit has to be matched to the preferred unit name, not the duplicate unit name.

        Dim UnitName As String 'Preferred unit abbreviation before Unit Settup file opens, used for CIP 2464
        Dim Index As Integer 'Preferred unit index before Unit Settup file opens

        ' Runs after the unit lists are rebuilt, because ResetUnitSystem and AddIndustryUnitTypes
        ' can change the preferred names. The bound 44 must match the 45 families saved in
        ' SaveUnitConifg.
        For TypeCount As Integer = 0 To NUM_UNITS
            UnitName = mvarSavePreferredUnits(TypeCount)
            Index = UnitFamily(TypeCount).GetCustomIndex(UnitName)
            ' Only a positive index counts as a match. Otherwise the preferred unit stays as the
            ' rebuild left it.
            If Index > 0 Then
                If UnitFamily(TypeCount).UnitType(Index).Status = statusEnum.statusUsed Then            'Make sure the preferred unit is not "deleted"
                    ' The saved name is kept when its unit belongs to the selected system. In
                    ' "Both" mode it is also kept when it belongs to the non-default system.
                    ' Otherwise the rebuilt preferred unit is left in place.
                    If UnitFamily(TypeCount).UnitType(Index).UnitSystem = ParameterData.UnitSystem Then
                        ParameterData.PreferredUnits(TypeCount) = UnitName
                    ElseIf UnitFamily(TypeCount).UnitType(Index).UnitSystem = unitsystemEnum.unitsystemSI And ParameterData.UnitSystem = unitsystemEnum.unitsystemBoth And ParameterData.SIDefault = False Then
                        'Both US default and the preferred unit is a SI unit. Set it to SI even if default is US
                        ParameterData.PreferredUnits(TypeCount) = UnitName
                    ElseIf UnitFamily(TypeCount).UnitType(Index).UnitSystem = unitsystemEnum.unitsystemEnglish And ParameterData.UnitSystem = unitsystemEnum.unitsystemBoth And ParameterData.SIDefault = True Then
                        'Both SI default and the preferred unit is a US unit. Set it to US even if default is SI
                        ParameterData.PreferredUnits(TypeCount) = UnitName
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub BTN_LoadUnitCSV_Click(sender As System.Object, e As System.EventArgs) Handles BTN_LoadUnitCSV.Click

        Dim DR As DialogResult = Common_Mod.DisplayOpenFileDialog("Load Custom Unit Name List", "CSV (*.csv)|*.csv", "csv", "", Nothing, Nothing)
        ' Only on OK. The chosen path is then read from FORMMDI.CMDialogOpen.
        If DR = DialogResult.OK Then
            ReadCustomUnitCSV(FORMMDI.CMDialogOpen.FileName)
        End If
    End Sub

#End Region

End Class
