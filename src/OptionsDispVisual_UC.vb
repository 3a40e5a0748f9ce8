' A settings panel for display options: the visual theme, the tab, status bar, grid and toolbox
' styles, and where the scenario panel docks. Each change is written straight into shared state on
' FORMMDI, FORMMenus, MDPref and OutputData. On load the controls are filled from that state while
' LoadFlag is True, so the change events raised by the filling are ignored by every handler. After
' loading, each handler stores the user's choice and calls FORMMenus.SetStyles only when
' CHK_ShowRealTime is checked. The two dock radios and the auto-hide check combine into one of
' four ScenarioPanelDock values.
Imports DevExpress.LookAndFeel

Friend Class OptionsDispVisual_UC

    ''' <summary>
    ''' True only while the Load handler runs; every change handler tests it, so selections made in
    ''' code during loading neither write settings back nor reapply styles.
    ''' </summary>
    Private LoadFlag As Boolean
    Private devExprNames As New List(Of String)

    '*********************************************************************************************
    '*********************************************************************************************
    '*** FORM LOAD
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub OptionDispVisual_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetFonts(Me) 'Fix the fonts

        ' Must be set before LoadOptionsDisplayVisual, whose combo selection and radio/check
        ' assignments would otherwise run the handlers' save logic.
        LoadFlag = True
        LoadOptionsDisplayVisual()

        ' Stacks the panel-location group 10 pixels below the theme combo, and the real-time check
        ' 10 pixels below that group; for example, a combo at Top 20 with Height 21 puts the group
        ' at 51.
        FRM_QAPLocation.Top = CMB_VisualTheme.Top + CMB_VisualTheme.Height + 10
        CHK_ShowRealTime.Top = FRM_QAPLocation.Top + FRM_QAPLocation.Height + 10

        ' At complexity 100 or more the location group is hidden and the right radio is shown.
        ' LoadFlag is still True, so the right radio's handler skips its work and
        ' ScenarioPanelDock keeps its stored value. The check box then moves up into the space the
        ' group left.
        If ComplexityLevel >= 100 Then
            FRM_QAPLocation.Visible = False
            OPT_ScenarioPanelRight.Checked = True
            CHK_ShowRealTime.Top = CMB_VisualTheme.Top + CMB_VisualTheme.Height + 10
        End If

        ' Cleared last, so only edits made after loading reach the handlers' bodies.
        LoadFlag = False

    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** LOADS THE OPTIONS FORM WITH DISPLAY TOOLBAR DATA
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub LoadOptionsDisplayVisual()
        'Starts the loading process to speed things up
        CMB_VisualTheme.BindStart()

        ' Records whether the stored theme name is one of the known keys, so the selection can
        ' fall back to "Default" when it isn't.
        Dim currentThemeFound = False
        For Each name As String In AFTtoDevExprThemeNames.Keys
            ' "Default" is inserted at index 0, so it heads the list whatever the key order; every
            ' other name is appended in key order, each with the value -1.
            If name = "Default" Then
                CMB_VisualTheme.RENVEVIAListInsert(0, name, -1)
            Else
                CMB_VisualTheme.RENVEVIAListAdd(name, -1)
            End If
            If name = FORMMDI.currentTheme Then
                currentThemeFound = True
            End If
        Next

        'If the loading process finished then lets update the combobox
        CMB_VisualTheme.BindEnd()
        ' The selection is made after BindEnd, once the list is complete; at this point LoadFlag
        ' keeps the theme handler from reapplying the skin.
        If currentThemeFound Then
            CMB_VisualTheme.RENVEVIAListSetSelectedItem(FORMMDI.currentTheme, True)
        Else
            CMB_VisualTheme.RENVEVIAListSetSelectedItem("Default", True)
        End If

        ' Maps the four-way dock value onto side plus auto-hide. Any value not named below,
        ' including DockRight, shows as the right side without auto-hide.
        Select Case FORMMenus.ScenarioPanelDock
            Case MDI_Form.DockOptionsEnum.DockLeft
                OPT_ScenarioPanelLeft.Checked = True
                CHK_QAPAutoHide.Checked = False
            Case MDI_Form.DockOptionsEnum.DockLeftAutoHide
                OPT_ScenarioPanelLeft.Checked = True
                CHK_QAPAutoHide.Checked = True
            Case MDI_Form.DockOptionsEnum.DockRightAutoHide
                OPT_ScenarioPanelRight.Checked = True
                CHK_QAPAutoHide.Checked = True
            Case Else
                OPT_ScenarioPanelRight.Checked = True
                CHK_QAPAutoHide.Checked = False
        End Select

        ' Live preview starts switched on at each load, whatever it was before, so later changes
        ' apply at once unless the user unchecks it.
        CHK_ShowRealTime.Checked = True 'Always true, when done
    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** MAIN TAB COMBO CHANGE EVENT
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub CMB_MainLevelTabs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_MainLevelTabs.SelectedIndexChanged
        'Control tab alignment
        If Not LoadFlag Then
            ' Keeps the secondary tab combo at the same index as the main one, so both tab levels
            ' stay aligned.
            CMB_SecondaryTabs.SelectedIndex = CMB_MainLevelTabs.SelectedIndex
            If CHK_ShowRealTime.Checked = True Then FORMMenus.SetStyles()
        End If
    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** SECONDARY COMBO CHANGE EVENT
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub CMB_SecondaryTabs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SecondaryTabs.SelectedIndexChanged
        If Not LoadFlag Then
            If CHK_ShowRealTime.Checked = True Then FORMMenus.SetStyles()
        End If
    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** VISUAL THEME SELECT INDEX CHANGE EVENT
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub CMB_VisualTheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_VisualTheme.SelectedIndexChanged

        If Not LoadFlag Then
            ' Stores the display name shown in the combo, then looks that name up in
            ' AFTtoDevExprThemeNames to get the DevExpress skin applied to the default look and
            ' feel. The list was built from the same keys, so the lookup finds the name.
            FORMMDI.currentTheme = CMB_VisualTheme.RENVEVIAListSelectedNameText()
            UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames(CMB_VisualTheme.RENVEVIAListSelectedNameText()))
            Dim headerColor As Color
            Dim fixedColColor As Color
            ' The two local colors are passed to SetGridHeaderColorDefaults, and whatever they
            ' hold afterwards is copied into both MDPref and OutputData, so grid headers and fixed
            ' columns follow the new skin.
            ComponentData.SetGridHeaderColorDefaults(headerColor, fixedColColor)
            MDPref.HeaderColor = headerColor
            MDPref.FixedColColor = fixedColColor
            OutputData.HeaderColor = headerColor
            OutputData.FixedColColor = fixedColColor
            If CHK_ShowRealTime.Checked = True Then FORMMenus.SetStyles()
        End If

    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** STATUS BAR SELECT INDEX CHANGE EVENT
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub CMB_StatusBarStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_StatusBarStyle.SelectedIndexChanged
        If Not LoadFlag Then
            If CHK_ShowRealTime.Checked = True Then FORMMenus.SetStyles()
        End If
    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** GRID STYLE SELECT INDEX CHANGE EVENT
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub CMB_GridStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_GridStyle.SelectedIndexChanged
        If Not LoadFlag Then
            ' The selected item's value is cast to the C1FlexGrid VisualStyle enumeration and kept
            ' on FORMMenus for SetStyles to use.
            FORMMenus.GridStyle = CType(CMB_GridStyle.RENVEVIAListSelectedValue(), C1.Win.C1FlexGrid.VisualStyle)
            If CHK_ShowRealTime.Checked = True Then FORMMenus.SetStyles()
        End If
    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** TOOLBOX STYLE SELECT INDEX CHANGE EVENT
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub CMB_ToolboxStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ToolboxStyle.SelectedIndexChanged
        If Not LoadFlag Then
            ' The workspace toolstrip is restyled even when live preview is off; only the
            ' SetStyles call below depends on the check box.
            FORMMenus.WorkspaceToolBarStyle = CType(CMB_ToolboxStyle.RENVEVIAListSelectedValue(), AFTToolstripVisualStyle)
            FORMWorkspace.SetToolstripStyle()
            If CHK_ShowRealTime.Checked = True Then FORMMenus.SetStyles()
        End If
    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** SCENARIO PANEL ON RIGHT RADIO BUTTON CHECK CHANGED
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub OPT_ScenarioPanelRight_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ScenarioPanelRight.CheckedChanged
        ' The event fires both when this radio gains the check and when it loses it; acting only
        ' when checked means a side switch is written once, by the handler of the radio that
        ' became checked.
        If (Not LoadFlag) And (OPT_ScenarioPanelRight.Checked) Then
            If CHK_QAPAutoHide.Checked Then
                ' The auto-hide check picks between the auto-hide and plain forms of the
                ' right-side dock.
                FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockRightAutoHide
            Else
                FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockRight
            End If
            If CHK_ShowRealTime.Checked Then FORMMenus.SetStyles()
        End If
    End Sub


    '*********************************************************************************************
    '*********************************************************************************************
    '*** SCENARIO PANEL ON LEFT RADIO BUTTON CHECK CHANGED
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub OPT_ScenarioPanelLeft_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ScenarioPanelLeft.CheckedChanged
        ' Mirror of the right-side handler: only the newly checked radio stores a dock value.
        If (Not LoadFlag) And (OPT_ScenarioPanelLeft.Checked) Then
            If CHK_QAPAutoHide.Checked Then
                FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockLeftAutoHide
            Else
                FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockLeft
            End If
            If CHK_ShowRealTime.Checked Then FORMMenus.SetStyles()
        End If
    End Sub

    '*********************************************************************************************
    '*********************************************************************************************
    '*** AUTO HIDE SCENARIO PANEL CHECK CHANGED
    '*********************************************************************************************
    '*********************************************************************************************
    Private Sub CHK_ScenarioPanelAutoHide_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_QAPAutoHide.CheckedChanged
        ' Recomputes the dock value from both controls. Left with auto-hide checked gives
        ' DockLeftAutoHide; with auto-hide unchecked and left not checked it gives DockRight.
        ' Whenever the left radio is not checked, the right side is taken.
        If Not LoadFlag Then
            If CHK_QAPAutoHide.Checked Then
                If OPT_ScenarioPanelLeft.Checked Then
                    FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockLeftAutoHide
                Else
                    FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockRightAutoHide
                End If
            Else
                If OPT_ScenarioPanelLeft.Checked Then
                    FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockLeft
                Else
                    FORMMenus.ScenarioPanelDock = MDI_Form.DockOptionsEnum.DockRight
                End If
            End If
            ' Like the other handlers, the change is stored regardless and only shown at once when
            ' live preview is on.
            If CHK_ShowRealTime.Checked Then FORMMenus.SetStyles()
        End If
    End Sub

End Class
