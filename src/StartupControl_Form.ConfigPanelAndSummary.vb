' Builds the start-up form's preference summary and runs the panel where those preferences are
' edited. LoadModelPrefSummary reads ParameterData, WorkspacePref, GeneralPref and LanguageObj
' into one tagged string for a label. BTN_Modify calls LoadModelPrefPanel and then slides the
' panels with ArrangeFormForConfigPanel(True). BTN_RememberPreferences copies the edited controls
' back into those shared preference objects, writes them to INI files and rebuilds the summary. It
' then takes a new snapshot through SaveUnitConifg and SaveSomeParamData, which BTN_Discard later
' restores before sliding the panels back.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Report
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports EGIS.ShapeFileLib

Partial Class StartupControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one "&lt;b&gt;label:&lt;/b&gt; value" section per preference, with sections joined
    ''' by "&lt;br&gt;", and assigns the whole string to LBL_ModelPrefSummary at the end. Every
    ''' English phrase is passed to GetLangString as a lookup key, so changing any literal here also
    ''' changes which translation is found.
    ''' </summary>
    Private Sub LoadModelPrefSummary()
        Dim StringBuildUnits As String
        Dim UnitsText As String

        'build the units string
        StringBuildUnits = "<b>" & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Units", "", "", "", "", "", "") & ":</b>"
        ' Only the Common filter gets the "Common" wording; every other UnitFilter value falls
        ' into the "All" branch. UnitSystem 0 covers both systems, with SIDefault choosing which
        ' side supplies the defaults; 1 is US only and 2 is Metric only.
        If ParameterData.UnitFilter = Units_Mod.unitcommonlevelEnum.unitcommonlevelCommon Then
            Select Case ParameterData.UnitSystem
                Case 0
                    If ParameterData.SIDefault Then
                        UnitsText = "Common US and Metric units (Metric defaults)"
                    Else
                        UnitsText = "Common US and Metric units (US defaults)"
                    End If
                Case 1
                    UnitsText = "Common US units"
                Case 2
                    UnitsText = "Common Metric units"
            End Select
        Else
            Select Case ParameterData.UnitSystem
                Case 0
                    If ParameterData.SIDefault Then
                        UnitsText = "All US and Metric units (Metric defaults)"
                    Else
                        UnitsText = "All US and Metric units (US defaults)"
                    End If
                Case 1
                    UnitsText = "All US units"
                Case 2
                    UnitsText = "All Metric units"
            End Select
        End If
        StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, UnitsText, "", "", "", "", "", "")
        ' VB's And does not short-circuit, so UnitIndustries.Count is read even when the filter is
        ' not Common, and UnitIndustries must never be Nothing. For example, Common with 3
        ' industries gives "..., plus xxxx selected industries" with "3" passed as the first
        ' substitution argument.
        If ParameterData.UnitFilter = Units_Mod.unitcommonlevelEnum.unitcommonlevelCommon And ParameterData.UnitIndustries.Count = 1 Then
            StringBuildUnits = StringBuildUnits & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "plus 1 selected industry", "", "", "", "", "", "")
        ElseIf ParameterData.UnitFilter = Units_Mod.unitcommonlevelEnum.unitcommonlevelCommon And ParameterData.UnitIndustries.Count > 1 Then
            StringBuildUnits = StringBuildUnits & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "plus xxxx selected industries", CStr(ParameterData.UnitIndustries.Count), "", "", "", "", "")
        End If

        StringBuildUnits = StringBuildUnits & "<br>"
        StringBuildUnits = StringBuildUnits & "<b>" & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Language", "", "", "", "", "", "") & ":</b>"
        ' Language display names come from the MENUS group rather than STARTUP_CONTROL; any
        ' language without a case here is shown as the localized "Other".
        Select Case LanguageObj.OutputLanguage
            Case languageNames.English
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "English", "", "", "", "", "", "")
            Case languageNames.French
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "French", "", "", "", "", "", "")
            Case languageNames.Spanish
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "Spanish (Latin American)", "", "", "", "", "", "")
            Case languageNames.German
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "German", "", "", "", "", "", "")
            Case languageNames.Italian
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "Italian", "", "", "", "", "", "")
            Case languageNames.Portuguese
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "Portuguese", "", "", "", "", "", "")
            Case languageNames.Chinese
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "Chinese", "", "", "", "", "", "")
            Case languageNames.SpanishEuropean
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "Spanish (Iberian)", "", "", "", "", "", "")
            Case Else
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Other", "", "", "", "", "", "")
        End Select

        StringBuildUnits = StringBuildUnits & "<br>"
        StringBuildUnits = StringBuildUnits & "<b>" & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Interface", "", "", "", "", "", "") & ":</b>"
        ' Only Line, Isometric and Orthogonal add text, so any other draw mode leaves "Interface:"
        ' followed directly by the grid phrase.
        Select Case WorkspacePref.PipeDrawMode
            Case PipeDrawModeEnum.Line
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "2-D workspace", "", "", "", "", "", "")
            Case PipeDrawModeEnum.Isometric
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Isometric workspace", "", "", "", "", "", "")
            Case PipeDrawModeEnum.Orthogonal
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Orthogonal workspace", "", "", "", "", "", "")
        End Select
        If WorkspacePref.ShowGrid Then
            StringBuildUnits = StringBuildUnits & ", " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "grid shown", "", "", "", "", "", "")
        Else
            StringBuildUnits = StringBuildUnits & ", " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "grid not shown", "", "", "", "", "", "")
        End If

        'default material
        StringBuildUnits = StringBuildUnits & "<br>"
        StringBuildUnits = StringBuildUnits & "<b>" & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Default Pipe Material", "", "", "", "", "", "") & ":</b>"
        ' "(User Specified)" is the stored marker for no default material and is shown as the
        ' localized "None"; a real material name is shown as stored, without translation.
        If ParameterData.DefaultMaterial = "(User Specified)" Then
            StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "None", "", "", "", "", "", "")
        Else
            StringBuildUnits = StringBuildUnits & " " & ParameterData.DefaultMaterial
        End If

        ' The NFPA section is left out entirely when the access mode is 0; Ignore shows "disabled"
        ' and every other non-zero mode shows "active".
        If GeneralPref.NFPAAccessMode <> 0 Then
            StringBuildUnits = StringBuildUnits & "<br>"
            StringBuildUnits = StringBuildUnits & "<b>" & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA Settings", "", "", "", "", "", "") & ":</b>"
            If GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeIgnore Then
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA disabled", "", "", "", "", "", "")
            Else
                StringBuildUnits = StringBuildUnits & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "NFPA active", "", "", "", "", "", "")
            End If
        End If

        LBL_ModelPrefSummary.Text = StringBuildUnits

    End Sub
    ''' <summary>
    ''' The panel is filled before the units option is checked, so the fallback sees the values
    ''' LoadModelPrefPanel just set. With no industries selected, "Common plus industry" would mean
    ''' nothing more than "Common", so that option is switched to plain Common.
    ''' </summary>
    Private Sub BTN_Modify_Click(sender As Object, e As EventArgs) Handles BTN_Modify.Click
        pnlAlert.Visible = False
        LoadModelPrefPanel()
        If ParameterData.UnitIndustries.Count = 0 And OPT_UnitsCommonPlusIndustry.Checked Then
            OPT_UnitsCommon.Checked = True
        End If
        ArrangeFormForConfigPanel(True)
    End Sub

    ''' <summary>
    ''' Each branch runs two loops. The first moves the fast-track panel's left edge one pixel per
    ''' step, and the second changes its width four pixels per step, re-centring BTN_BuildModel
    ''' every time. Opening moves left towards 18 and narrows towards 318. A width of 400 steps 400,
    ''' 396 ... 320 and stops at 320, because 316 is past the limit. Closing moves left back to 309
    ''' and widens to 400, so 320 steps back up to exactly 400.
    ''' </summary>
    Private Sub ArrangeFormForConfigPanel(ShowConfig As Boolean)
        If ShowConfig Then
            PNL_OpenModelContainer.Visible = False
            BTN_Modify.Visible = False
            Dim StartLeft As Integer = PNL_FastTrackContainer.Left
            Dim StartWidth As Integer = PNL_FastTrackContainer.Width
            Dim StartTries As Integer = 18
            Dim EndTries As Integer = 318
            Dim MoveDirect As Integer = -1
            TVW_SampleUnits.SuspendLayout()
            For Iterator As Integer = StartLeft To StartTries Step MoveDirect
                PNL_FastTrackContainer.SetBounds(Iterator, PNL_FastTrackContainer.Top, StartWidth, PNL_FastTrackContainer.Height)
                ' Width / 2 is a floating division, and assigning it to Left rounds to the nearest
                ' integer with ties to even. For example, a panel of 320 and a button of 101 give
                ' 160 - 50.5 = 109.5, stored as 110.
                BTN_BuildModel.Left = (PNL_FastTrackContainer.Width / 2) - (BTN_BuildModel.Width / 2)
            Next Iterator
            For Iterator As Integer = StartWidth To EndTries Step MoveDirect * 4
                PNL_FastTrackContainer.SetBounds(PNL_FastTrackContainer.Left, PNL_FastTrackContainer.Top, Iterator, PNL_FastTrackContainer.Height)
                BTN_BuildModel.Left = (PNL_FastTrackContainer.Width / 2) - (BTN_BuildModel.Width / 2)
                ' Only the width loop invalidates the form; the position loop relies on SetBounds
                ' alone.
                Me.Invalidate()
            Next Iterator
            TVW_SampleUnits.ResumeLayout()

            ' The Units group is opened only when every group is collapsed, so a group the user
            ' already opened stays the only one open.
            If Not Me.NavBarUnits.Expanded Then
                ' check if any other Nav groups are expanded, if so, do not expand this one, if not expand..
                Dim anyExpanded As Boolean = False
                For Each NavGroup As NavBarGroup In NavBarControl1.Groups
                    If NavGroup.Expanded Then
                        anyExpanded = True
                        Exit For
                    End If
                Next
                If Not anyExpanded Then
                    Me.NavBarUnits.Expanded = True
                End If
            End If

            ' The preferences panel is placed 6 pixels right of the narrowed fast-track panel, so
            ' it has to be positioned after the animation has finished.
            PNL_ModelingPrefContainer.Visible = True
            PNL_ModelingPrefContainer.Left = PNL_FastTrackContainer.Left + PNL_FastTrackContainer.Width + 6
            PNL_ModelingPrefContainer.Top = 17
            ' FRM_Configuration is hidden and FRM_InitialValues moves up into its slot. The NFPA
            ' frame is then sized to end 10 pixels below InitialValues, and its nav group 13
            ' pixels beyond that, so the group fits the shortened frame.
            FRM_Configuration.Visible = False
            FRM_InitialValues.Top = FRM_Configuration.Top
            FRM_EnableNFPA.Height = FRM_InitialValues.Top + FRM_InitialValues.Height + 10
            NavBarGroupNFPA.Height = FRM_EnableNFPA.Height + 13
        Else
            ' The preferences panel is hidden before the fast-track panel slides back over the
            ' space it used.
            PNL_ModelingPrefContainer.Visible = False
            Dim StartLeft As Integer = PNL_FastTrackContainer.Left
            Dim StartWidth As Integer = PNL_FastTrackContainer.Width
            Dim StartTries As Integer = 309
            Dim EndTries As Integer = 400
            Dim MoveDirect As Integer = 1
            For Iterator As Integer = StartLeft To StartTries Step MoveDirect
                PNL_FastTrackContainer.SetBounds(Iterator, PNL_FastTrackContainer.Top, StartWidth, PNL_FastTrackContainer.Height)
                BTN_BuildModel.Left = (PNL_FastTrackContainer.Width / 2) - (BTN_BuildModel.Width / 2)
            Next Iterator
            For Iterator As Integer = StartWidth To EndTries Step MoveDirect * 4
                PNL_FastTrackContainer.SetBounds(PNL_FastTrackContainer.Left, PNL_FastTrackContainer.Top, Iterator, PNL_FastTrackContainer.Height)
                BTN_BuildModel.Left = (PNL_FastTrackContainer.Width / 2) - (BTN_BuildModel.Width / 2)
                Me.Invalidate()
            Next Iterator
            ' Fixed widths are restored once the panel is back to full size, so these numbers must
            ' follow any change to the 400-pixel end width.
            LBL_ModulesHeader.Width = 368
            LBL_WorkingFluidHeader.Width = 368
            LBL_ModelingPrefHeader.Width = 368
            LBL_ModelPrefSummary.Width = 348
            CMB_RecentFluids.Width = 326
            BTN_Modify.Visible = True
            PNL_OpenModelContainer.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Unit changes go through CheckForOutputControlUnitChange only when the unit system or
    ''' SIDefault differs from the saved SaveUnitSystem/SaveSIDefault. OtherSettingsChanged becomes -1 when
    ''' any other preference on the panel also differs from what is stored.
    ''' </summary>
    Private Sub BTN_Remember_Click(sender As Object, e As EventArgs) Handles BTN_RememberPreferences.Click
        Dim SaveDefaultLanguage As languageNames
        Dim ChangOkAlready As Boolean
        ' OtherSettingsChanged stays 0 unless a comparison below finds a difference, and is then
        ' passed to CheckForOutputControlUnitChange.
        If ParameterData.UnitSystem <> SaveUnitSystem Or ParameterData.SIDefault <> SaveSIDefault Then
            Dim OtherSettingsChanged As Integer = 0
            If LanguageObj.OutputLanguage <> LST_Lanquage.RENVEVIAListSelectedValue Then
                OtherSettingsChanged = -1
            End If
            ' Only the change between Line and Isometric counts; an Orthogonal diagram never sets
            ' the flag here.
            If FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line And OPT_DrawModeIsometric.Checked Then
                OtherSettingsChanged = -1
            ElseIf FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric And OPT_DrawMode2D.Checked Then
                OtherSettingsChanged = -1
            End If
            If CHK_ShowGrid.Checked <> WorkspacePref.ShowGrid Then
                OtherSettingsChanged = -1
            End If
            ' A selected value of -1 is the list entry for no default material, which matches the
            ' stored "(User Specified)" marker.
            If LST_DefaultMaterial.RENVEVIAListSelectedValue = -1 Then
                If ParameterData.DefaultMaterial <> "(User Specified)" Then OtherSettingsChanged = -1
            ElseIf ParameterData.DefaultMaterial <> LST_DefaultMaterial.RENVEVIAListSelectedNameText Then
                OtherSettingsChanged = -1
            End If
            If FRM_EnableNFPA.AFTCheckBox.Checked And GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeUnavailable Then
                OtherSettingsChanged = -1
            ElseIf FRM_EnableNFPA.AFTCheckBox.Checked = False And GeneralPref.NFPAAccessMode <> 0 Then
                OtherSettingsChanged = -1
            End If
            Dim DialogAnswer As Integer = CheckForOutputControlUnitChange(OtherSettingsChanged)
            ' -1 leaves the method before anything is saved, so the panel stays open with its
            ' edits. -2 restores the unit and parameter snapshot and then still saves every other
            ' preference below. 0 and 1 both update output control, write output preferences and
            ' refill the pressure and temperature unit lists; only 1 passes the saved unit system
            ' and SIDefault.
            Select Case DialogAnswer
                Case -2
                    RestoreUnitConfig()
                    RestoreSomeParamData()
                Case -1 ' stay on the current screen
                    Exit Sub
                Case 0
                    Output_Mod.ChangeOutputControl(False, False, False, 0, False, 0)
                    FileIO_Mod.Write_INI_OutputPref()
                    FillPressureUnits()
                    FillTemperatureUnits()
                Case 1
                    Output_Mod.ChangeOutputControl(False, True, False, SaveUnitSystem, SaveSIDefault, 0)
                    FileIO_Mod.Write_INI_OutputPref()
                    FillPressureUnits()
                    FillTemperatureUnits()
            End Select
        End If

        ' The language is applied only when it differs from the current one, inside a wait cursor,
        ' because UpdateLanguage and UpdateFormForLanguage re-translate the form.
        SaveDefaultLanguage = LST_Lanquage.RENVEVIAListSelectedValue
        If LanguageObj.OutputLanguage <> SaveDefaultLanguage Then
            ChangOkAlready = True
            LanguageObj.OutputLanguage = SaveDefaultLanguage
            Me.Cursor = Cursors.WaitCursor
            LanguageObj.UpdateLanguage(True, False)
            UpdateFormForLanguage()
            Me.Cursor = Cursors.Default
            LanguageObj.GiveUpdateMessage()
        End If

        ' Only two modes can come from this panel: anything other than the isometric option,
        ' including an orthogonal diagram, is saved as Line.
        If OPT_DrawModeIsometric.Checked Then
            FORMMDI.ChangePipeDrawMode(PipeDrawModeEnum.Isometric)
        Else
            FORMMDI.ChangePipeDrawMode(PipeDrawModeEnum.Line)
        End If

        ' The preference is stored first and then applied to the workspace, and UpdateViewSettings
        ' pushes the full WorkspacePref to the diagram after it.
        If CHK_ShowGrid.Checked Then
            WorkspacePref.ShowGrid = True
            Workspace_Mod.SetShowGrid(True, True)
        Else
            WorkspacePref.ShowGrid = False
            Workspace_Mod.SetShowGrid(False, True)
        End If
        Workspace_Mod.UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS, Nothing, False)

        If LST_DefaultMaterial.RENVEVIAListSelectedValue = -1 Then
            ParameterData.DefaultMaterial = "(User Specified)"
        Else
            ParameterData.DefaultMaterial = LST_DefaultMaterial.RENVEVIAListSelectedNameText
        End If

        ' Turning NFPA on always sets the Exhaustive mode. The Hazen-Williams text replaces the
        ' stored value only when it is numeric and greater than 0, so blank, "abc" or "0" silently
        ' keeps the previous value.
        If FRM_EnableNFPA.AFTCheckBox.Checked Then
            GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeExhaustive
            If TXT_HWValue.Text.Trim.Length > 0 Then
                If IsNumeric(TXT_HWValue.Text.Trim) Then
                    Dim DoubleValue As Single = CommonNumbers.CSingle(TXT_HWValue.Text.Trim, False, False)
                    If DoubleValue > 0 Then
                        GeneralPref.NFPAHWValue = DoubleValue
                    End If
                End If
            End If
            If TXT_AmbientPressure.Text.Trim.Length > 0 Then
                If IsNumeric(TXT_AmbientPressure.Text.Trim) Then
                    Dim SingleValue As Single = CommonNumbers.CSingle(TXT_AmbientPressure.Text.Trim, False, False)
                    ' The converted psia value is used only to check that the pressure is
                    ' positive. The stored pressure is the raw entry with its unit text, so 14.7
                    ' in psia is stored as 14.7 and "psia".
                    Dim ConvertCheckValue As Single = Units_Mod.ConvertPressure(SingleValue, CMB_AmbientPressureUnits.Text, "psia", -1)
                    If ConvertCheckValue > 0 Then
                        GeneralPref.NFPAAmbientPressure = SingleValue
                        GeneralPref.NFPAAmbientPressureUnits = CMB_AmbientPressureUnits.Text
                    End If
                End If
            End If
        Else
            GeneralPref.NFPAAccessMode = NFPAmodeEnum.NFPAmodeUnavailable
        End If

        ' The INI files are written only after all the in-memory preferences above have been
        ' updated, so each file holds the values just applied.
        Write_INI_GeneralPref()
        Write_INI_WorkspacePref()
        Write_INI_ParamPref()
        Write_INI_UnitPref()
        Write_INI_Language()

        ' The summary has to be rebuilt after the writes so it shows the new values. The snapshot
        ' is retaken next, so a later Discard returns to these saved settings rather than the
        ' older ones.
        LoadModelPrefSummary()
        SaveUnitConifg()
        SaveSomeParamData()
        ArrangeFormForConfigPanel(False)
    End Sub

    ''' <summary>
    ''' Discard writes nothing and only restores the snapshot from the last open or save, undoing
    ''' changes the panel had already pushed into ParameterData.
    ''' </summary>
    Private Sub BTN_Close_Click(sender As Object, e As EventArgs) Handles BTN_Discard.Click
        RestoreUnitConfig()
        RestoreSomeParamData()
        ArrangeFormForConfigPanel(False)
    End Sub

    Private Sub NavBarControl1_CustomDrawBackground(sender As Object, e As DevExpress.XtraNavBar.ViewInfo.CustomDrawObjectEventArgs) Handles NavBarControl1.CustomDrawBackground
    End Sub

    Private Sub NavBarControl1_CustomDrawGroupClientBackground(sender As Object, e As DevExpress.XtraNavBar.ViewInfo.CustomDrawObjectEventArgs) Handles NavBarControl1.CustomDrawGroupClientBackground
    End Sub

    ''' <summary>
    ''' Matches the nav bar group background to the preferences panel whenever that panel's colour
    ''' changes. UseBackColor must be set, or DevExpress ignores the assigned colour.
    ''' </summary>
    Private Sub PNL_AppConfig_BackColorChanged(sender As Object, e As EventArgs) Handles PNL_ModelingPref.BackColorChanged
        NavBarControl1.Appearance.GroupBackground.BackColor = PNL_ModelingPref.BackColor
        NavBarControl1.Appearance.GroupBackground.Options.UseBackColor = True
        NavBarControl1.Invalidate()
    End Sub

    ''' <summary>
    ''' Keeps at most one group open by collapsing every other group whenever one expands. The
    ''' shared collapsing flag makes any nested call return at once while this loop is changing
    ''' groups.
    ''' </summary>
    Private Sub NavBarControl1_GroupExpanded(sender As Object, e As DevExpress.XtraNavBar.NavBarGroupEventArgs) Handles NavBarControl1.GroupExpanded
        If collapsing Then Exit Sub
        collapsing = True
        For Each grp As DevExpress.XtraNavBar.NavBarGroup In NavBarControl1.Groups
            If e.Group Is grp Then Continue For
            grp.Expanded = False
        Next
        collapsing = False
    End Sub

    ''' <summary>
    ''' Showing the panel clears the tree and refills it each time, adding the unit types in the
    ''' listed order. The tree stays hidden while it is filled and expanded, then collapsed, to
    ''' avoid drawing each step. The filter frame and output-control checkbox are disabled while the
    ''' samples cover them.
    ''' </summary>
    Private Sub BTN_ShowSampleUnit_CheckedChanged(sender As Object, e As EventArgs) Handles BTN_ShowSampleUnit.CheckedChanged
        If BTN_ShowSampleUnit.Checked Then
            PNL_SampleUnits.Visible = True
            BTN_ShowSampleUnit.Text = "vv " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Hide Sample Units", "", "", "", "", "", "") & " vv"
            PNL_SampleUnits.BringToFront()
            TVW_SampleUnits.Visible = False
            TVW_SampleUnits.Nodes.Clear()
            LoadUnitTypeIntoTreeview(TVW_SampleUnits, Nothing, 6, True)
            LoadUnitTypeIntoTreeview(TVW_SampleUnits, Nothing, 5, True)
            LoadUnitTypeIntoTreeview(TVW_SampleUnits, Nothing, 4, True)
            LoadUnitTypeIntoTreeview(TVW_SampleUnits, Nothing, 0, True)
            LoadUnitTypeIntoTreeview(TVW_SampleUnits, Nothing, 10, True)
            LoadUnitTypeIntoTreeview(TVW_SampleUnits, Nothing, 8, True)
            TVW_SampleUnits.ExpandAll()
            TVW_SampleUnits.CollapseAll()
            PNL_SampleUnits.Top = FRM_UnitSystem.Top
            ' The sample panel starts at the unit-system frame and ends 7 pixels above the toggle
            ' button, so it tracks that button's position.
            PNL_SampleUnits.Height = BTN_ShowSampleUnit.Top - PNL_SampleUnits.Top - 7
            TVW_SampleUnits.Visible = True
            FRM_UnitFilter.Enabled = False
            FRM_UnitFilter.Enabled = False
            CHK_UpdateOutputControl.Enabled = False
            TVW_SampleUnits.Focus()
        Else
            PNL_SampleUnits.Visible = False
            FRM_UnitFilter.Enabled = True
            FRM_UnitFilter.Enabled = True
            CHK_UpdateOutputControl.Enabled = True
            BTN_ShowSampleUnit.Text = "^^ " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Show Sample Units", "", "", "", "", "", "") & " ^^"
        End If
    End Sub

    Private Sub BTN_CloseUnitTreeView_Click(sender As Object, e As EventArgs) Handles BTN_CloseUnitTreeView.Click
        ' Unchecking the toggle runs its CheckedChanged handler, which hides the panel and
        ' re-enables the controls; the close button never does that work directly.
        BTN_ShowSampleUnit.Checked = False
    End Sub

    ''' <summary>
    ''' Owner-draws every node on a white background, drawing top-level nodes in bold at their own
    ''' bounds. Child nodes are drawn at Indent × Level + 22 instead of their bounds, so an indent
    ''' of 19 at level 1 draws at x = 41.
    ''' </summary>
    Private Sub TVW_Units_DrawNode(sender As System.Object, e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles TVW_SampleUnits.DrawNode
        ' A bold font is created for every node drawn, and Using disposes it when drawing
        ' finishes.
        Using BoldFont As New System.Drawing.Font(TVW_SampleUnits.Font.FontFamily.Name, TVW_SampleUnits.Font.Size, FontStyle.Bold)
        e.Graphics.FillRectangle(Brushes.White, e.Bounds)
        If e.Node.Level = 0 Then
            Dim GroupText As String = e.Node.Text
            e.Graphics.DrawString(GroupText, BoldFont, Brushes.Black, e.Node.Bounds.Left, e.Node.Bounds.Top + 1)
        Else
            Dim XValue As Integer
            XValue = ((TVW_SampleUnits.Indent * e.Node.Level) + 22)
            e.Graphics.DrawString(e.Node.Text, TVW_SampleUnits.Font, Brushes.Black, XValue, e.Node.Bounds.Top + 1)
        End If
        End Using
    End Sub

End Class
