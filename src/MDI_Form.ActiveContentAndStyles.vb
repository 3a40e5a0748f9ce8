' Keeps the main window's side panel in step with whichever document form becomes active, and
' applies, saves, loads and restores the window's look settings. ActiveContentChanged passes each
' activation to WindowPrimary, then shows or hides the side tab pages and picks the selected one,
' using LastActiveSideTab to return to the page the user last had. The look settings live in the
' properties declared here: ReadMDIStyle and SetMDIStyleDefaults fill them, SetStyles pushes them
' onto the dock panel, tab views and forms, and WriteMDIStyle stores them as "Key= value" lines.
' SaveRestoreMDIStyle snapshots the same values so a change can be undone, and needs a call with
' False before a call with True. Option Compare Text makes every string "=" here case-insensitive,
' including the "Tools" and "Sizing" checks.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraBars

Partial Friend Class MDI_Form
    Inherits Form

    '-- Flag to indicate which window currently has the 'Focus'. 

    '-- Used to track which Secondary Tab was active in the Scenario Panel
    '-- when the DockTabControl consisted of 5 primary tabs.

    '-- Used to save the DevExpress theme name.

    Private Sub RibbonButton1_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the two diagram windows get a "Fit" zoom; when any other primary window is active
        ' the click does nothing.
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                FORMMenus.DoZoom("Fit", FORMVisual.DiagramVR)
        End Select
    End Sub

    ''' <summary>
    ''' Handles a change of the active document form. Helper forms are deactivated first, even when
    ''' the call is then ignored for FORMMDIControls, so activating the side-panel form itself
    ''' changes neither the primary window nor the tabs. The outer Try swallows every exception, so
    ''' a failure part way leaves the tabs as far as they got.
    ''' </summary>
    Friend Sub ActiveContentChanged(ByVal frm As Form)
        If ApplicationExiting Then Exit Sub
        FORMMDI.DeactivateHelperForms(False)
        If frm Is FORMMDIControls Then Exit Sub
        Try
            ' Each of the five document forms maps to one primary window. The tool window named
            ' "Tools" is shown only with the Workspace and hidden with the other four. For any
            ' form outside this set the tool window is left as it is.
            If frm Is FORMWorkspace Or frm Is FORMInput Or frm Is FORMOutput Or frm Is FORMVisual Or frm Is FormGraphTabber Then
                If Not frm Is FORMWorkspace Then
                    Try
                        Dim FormTemp As Form
                        ' Forms are matched by Name, and any error in the loop is ignored so the
                        ' tab update still runs.
                        For Each FormTemp In My.Application.OpenForms
                            If FormTemp.Name = "Tools" Then
                                FormTemp.Hide()
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        Dim FormTemp As Form
                        For Each FormTemp In My.Application.OpenForms
                            If FormTemp.Name = "Tools" Then
                                FormTemp.Show()
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                End If

                Select Case True
                    Case frm Is FORMWorkspace
                        WindowPrimary(PrimaryWindowEnum.WORKSPACE_WINDOW)
                    Case frm Is FORMInput
                        WindowPrimary(PrimaryWindowEnum.MODEL_DATA_WINDOW)
                    Case frm Is FORMOutput
                        WindowPrimary(PrimaryWindowEnum.OUTPUT_WINDOW)
                    Case frm Is FORMVisual
                        WindowPrimary(PrimaryWindowEnum.VISUAL_REPORT_WINDOW)
                    Case frm Is FormGraphTabber
                        WindowPrimary(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW)
                End Select
            ElseIf frm.Text = "Sizing" Then '-- Sizing control was docked
                FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceSizingGotFocus)
                WindowPrimary(PrimaryWindowEnum.SIZING_WINDOW)
            End If
            ' For graph results, the graph list is the only page shown besides the scenario page,
            ' and it is selected. The layer setup dialog is closed and its reference cleared here
            ' and in every branch except the Workspace one, so the dialog stays open only while
            ' the Workspace is active.
            If frm Is FormGraphTabber Then
                FORMMDIControls.tbGraphList.PageVisible = True
                FORMMDIControls.tbTransientObject.PageVisible = False
                FORMMDIControls.tbPipeAnimation.PageVisible = False
                FORMMDIControls.tbProperties.PageVisible = False
                FORMMDIControls.tbLayers.PageVisible = False

                FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbGraphList

                If FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup IsNot Nothing Then
                    FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup.Close()
                    FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup = Nothing
                End If
            ElseIf frm Is FORMWorkspace Then
                FORMMDIControls.tbProperties.PageVisible = True
                FORMMDIControls.tbLayers.PageVisible = True
                ' On the Workspace the graph list page appears only while at least one graph
                ' annotation is selected. In that case it is selected instead of the remembered
                ' page, and its first custom header button is hidden.
                If NumGraphAnnotationsSelected() > 0 Then
                    FORMMDIControls.tbGraphList.Visible = True
                    FORMMDIControls.tbGraphList.PageVisible = True
                    FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbGraphList
                    FORMMDIControls.MdiControlsGraph1.gp1.CustomHeaderButtons(0).Properties.Visible = False
                    FORMMDI.GraphList.Enabled = True
                Else
                    FORMMDIControls.tbGraphList.PageVisible = False
                End If
                FORMMDIControls.tbTransientObject.PageVisible = False
                FORMMDIControls.tbPipeAnimation.PageVisible = False
                ' Returns to the remembered side page if it is still visible, and falls back to
                ' the scenario page otherwise. With no remembered page, the current selection is
                ' kept.
                If LastActiveSideTab Is Nothing Then
                Else
                    If LastActiveSideTab.PageVisible Then
                        FORMMDIControls.tabTop.SelectedTabPage = LastActiveSideTab
                    Else
                        FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
                    End If
                End If

            ElseIf frm Is FORMVisual Then
                '-- Make sure there are results and the animation option has been selected
                If ComponentData.OutputData.IsThereOutput And FORMVisual.ContentExists And VisualOutput.AnimateOn Then
                    FORMMDIControls.tbPipeAnimation.PageVisible = True
                    FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbPipeAnimation
                Else
                    FORMMDIControls.tbPipeAnimation.PageVisible = False
                    If LastActiveSideTab Is Nothing Then
                    Else
                        If LastActiveSideTab.PageVisible Then
                            FORMMDIControls.tabTop.SelectedTabPage = LastActiveSideTab
                        Else
                            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
                        End If
                    End If
                End If
                FORMMDIControls.tbGraphList.PageVisible = False
                FORMMDIControls.tbProperties.PageVisible = False
                FORMMDIControls.tbLayers.PageVisible = False
                FORMMDIControls.tbTransientObject.PageVisible = False
                If FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup IsNot Nothing Then
                    FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup.Close()
                    FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup = Nothing
                End If
            Else
                ' For every other form, including the sizing panel, a remembered page that is the
                ' scenario, properties or layers page, or tabTop itself, is reset to the scenario
                ' page and selected. For example, after Properties was last used on the Workspace,
                ' Model Data opens on Scenario, and so does a later return to the Workspace. A
                ' remembered page outside these four leaves both the memory and the selection
                ' unchanged.
                If LastActiveSideTab Is Nothing Then
                    LastActiveSideTab = FORMMDIControls.tbScenario
                    FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
                ElseIf LastActiveSideTab Is FORMMDIControls.tbScenario Then
                    LastActiveSideTab = FORMMDIControls.tbScenario
                    FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
                ElseIf LastActiveSideTab Is FORMMDIControls.tbProperties Then
                    LastActiveSideTab = FORMMDIControls.tbScenario
                    FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
                ElseIf LastActiveSideTab Is FORMMDIControls.tbLayers Then
                    LastActiveSideTab = FORMMDIControls.tbScenario
                    FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
                ElseIf LastActiveSideTab Is FORMMDIControls.tabTop Then
                    LastActiveSideTab = FORMMDIControls.tbScenario
                    FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
                End If

                FORMMDIControls.tbGraphList.PageVisible = False
                FORMMDIControls.tbTransientObject.PageVisible = False
                FORMMDIControls.tbProperties.PageVisible = False
                FORMMDIControls.tbLayers.PageVisible = False
                FORMMDIControls.tbPipeAnimation.PageVisible = False
                If FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup IsNot Nothing Then
                    FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup.Close()
                    FORMMDI.WorkspaceLayers.frmWorkspaceLayersSetup = Nothing
                End If
            End If
            ' This is made visible for every form and may be hidden again just below, so the order
            ' of these two steps decides the final state.
            FORMMDIControls.tbScenario.PageVisible = True


            ' At ComplexityLevel 100 or more the scenario page and all tab headers are hidden. For
            ' Model Data, Output and Visual Report, the properties page hidden above is shown
            ' again and relabelled as that window, with the window's document image, a hint text
            ' and a button for its control. Graph results change nothing more, and the Workspace
            ' clears the status bar object info and resets the hint.
            If ComplexityLevel >= 100 Then
                FORMMDIControls.tbScenario.PageVisible = False
                FORMMDIControls.tabTop.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

                Select Case True
                    Case frm Is FormGraphTabber
                    Case frm Is FORMWorkspace
                        LastCaption = ""
                        UpdateStatusBarObjectInfo(False, False)
                        WrkspaceObjProps1.lblInfo.Text = "Select an object on the Workspace to see properties here."
                        WrkspaceObjProps1.btnInfo.Visible = False
                    Case frm Is FORMInput
                        FORMMDIControls.tbProperties.PageVisible = True
                        WrkspaceObjProps1.HideData()
                        FORMMDIControls.tbProperties.Image = DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Image
                        FORMMDIControls.tbProperties.Text = "Model Data"
                        FORMMDI.DockLayer.DockPanelScenario.Text = "Model Data"
                        WrkspaceObjProps1.lblInfo.Text = "To customize the model data select ""Model Data Control"" from the Tools menu or click here:"
                        WrkspaceObjProps1.btnInfo.Image = FORMMDI.tb_View_ModelDataControl.Image
                        WrkspaceObjProps1.btnInfo.Text = "Model Data Control"
                        WrkspaceObjProps1.btnInfo.Visible = True
                    Case frm Is FORMOutput
                        FORMMDIControls.tbProperties.PageVisible = True
                        WrkspaceObjProps1.HideData()
                        FORMMDIControls.tbProperties.Image = DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Image
                        FORMMDIControls.tbProperties.Text = "Output"
                        FORMMDI.DockLayer.DockPanelScenario.Text = "Output"
                        WrkspaceObjProps1.lblInfo.Text = "To customize the output select ""Output Control"" from the Tools menu or click here:"
                        WrkspaceObjProps1.btnInfo.Image = FORMMDI.tb_View_OutputControl.Image
                        WrkspaceObjProps1.btnInfo.Text = "Output Control"
                        WrkspaceObjProps1.btnInfo.Visible = True
                    Case frm Is FORMVisual
                        FORMMDIControls.tbProperties.PageVisible = True
                        WrkspaceObjProps1.HideData()
                        FORMMDIControls.tbProperties.Image = DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Image
                        FORMMDIControls.tbProperties.Text = "Visual Report"
                        FORMMDI.DockLayer.DockPanelScenario.Text = "Visual Report"
                        WrkspaceObjProps1.lblInfo.Text = "To customize the Visual Report select ""Visual Report Control"" from the Tools menu or click here:"
                        WrkspaceObjProps1.btnInfo.Image = FORMMDI.tb_View_VisualReportControl.Image
                        WrkspaceObjProps1.btnInfo.Text = "Visual Report Control"
                        WrkspaceObjProps1.btnInfo.Visible = True
                End Select
            End If
        Catch exp As Exception
        End Try
    End Sub

    Private Sub RibbonButton1_Click_1(ByVal sender As Object, ByVal e As EventArgs)
        FORMMDI.WindowsSet(ArrangeWindowsEnum.Horizontal2)
    End Sub

    Private Sub RibbonButton2_Click(ByVal sender As Object, ByVal e As EventArgs)
        FORMMDI.WindowsSet(ArrangeWindowsEnum.Tile4)
    End Sub

    ''' <summary>
    ''' Base colour for the work area and the source of the light and dark shades computed in
    ''' SetStyles. A value equal to KnownColor.Control is replaced by a fixed grey when it is loaded
    ''' or applied.
    ''' </summary>
    Friend Property MDIBackColor As Color

    ''' <summary>
    ''' Derived in SetStyles as a lighter shade with factor 0.75 rather than stored, since
    ''' WriteMDIStyle does not write it.
    ''' </summary>
    Friend Property MDIBackColorLight As Color

    '-- Flag to determine if the window title is shown, i.e. most maximized form name is displayed
    Friend Property MDIShowTitles As Boolean

    ''' <summary>
    ''' Written to the style file as its integer value and read back from that integer by
    ''' ReadMDIStyle.
    ''' </summary>
    Friend Property WorkspaceToolBarStyle As AFTToolstripVisualStyle

    ''' <summary>
    ''' Written by WriteMDIStyle, kept in the save/restore snapshot and reset to Office2010Silver by
    ''' SetMDIStyleDefaults.
    ''' </summary>
    Friend Property GridStyle As C1.Win.C1FlexGrid.VisualStyle

    '-- Storage for enabled options on the Scenario Panel Dock option
    Friend Property ScenarioPanelDock As DockOptionsEnum

    '-- Sub to set all of the Layout options
    Friend Sub SetStyles()

        '-- Set Scenario Panel Dock Mode
        FORMMDI.DockLayer.DockPanelScenario.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
        ' A value with no case here (Unknown, the default 0, or any other) leaves the panel visible
        ' at its current side.
        Select Case ScenarioPanelDock
            ' Each option sets side and visibility together: the plain options keep the panel
            ' open, and the AutoHide ones collapse it to a tab on that side.
            Case DockOptionsEnum.DockLeft
                FORMMDI.DockLayer.DockPanelScenario.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
                FORMMDI.DockLayer.DockPanelScenario.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            Case DockOptionsEnum.DockLeftAutoHide
                FORMMDI.DockLayer.DockPanelScenario.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
                FORMMDI.DockLayer.DockPanelScenario.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
            Case DockOptionsEnum.DockRight
                FORMMDI.DockLayer.DockPanelScenario.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
                FORMMDI.DockLayer.DockPanelScenario.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            Case DockOptionsEnum.DockRightAutoHide
                FORMMDI.DockLayer.DockPanelScenario.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
                FORMMDI.DockLayer.DockPanelScenario.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        End Select

        '-- Set the Background color for the WorkArea
        If MDIBackColor = Color.FromKnownColor(KnownColor.Control) Then
            ' Color equality compares known-colour identity as well as the ARGB value, so only a
            ' colour that is KnownColor.Control itself is swapped for this grey.
            MDIBackColor = Color.FromArgb(227, 230, 232)
        Else 'If MDIBackColor is "Default" then nothing to do as the System color is generated by the Windows OS Settings for "Display"

        End If


        FORMWorkspace.SetToolstripStyle()


        '-- Set the colors for the header bars
        MDIBackColorLight = ControlPaint.Light(FORMMenus.MDIBackColor, 0.75)

        ' Gives the graph tabber's document manager the same bar and docking controller as the
        ' main dock layer, so both take their docking look from one controller.
        FormGraphTabber.DocumentManager1.BarAndDockingController = DockLayer.BarAndDockingController1


        ' The main tab view uses a gradient from a darker shade of the base colour to the light
        ' shade. The graph tabber below uses the base colour itself, so its strip is lighter.
        FORMMDI.DockLayer.TabbedView1.Appearance.BackColor2 = FORMMenus.MDIBackColorLight
        FORMMDI.DockLayer.TabbedView1.Appearance.BackColor = ControlPaint.Dark(FORMMenus.MDIBackColor)

        FormGraphTabber.TabbedView1.Appearance.BackColor2 = FORMMenus.MDIBackColorLight
        FormGraphTabber.TabbedView1.Appearance.BackColor = FORMMenus.MDIBackColor

        ' The MDI form gets the light shade, and the graph list gets the base colour.
        FORMMDI.BackColor = MDIBackColorLight
        FORMMDI.GraphList.BackColor = FORMMenus.MDIBackColor


        '-- Set the Trace activity color
        Try

        Catch ex As Exception

        End Try

        ''-- Set the DrawingSpace colors for the Graph Format Form
        ''-- These controls have 3 colors and are not using up to date theme color choices
        ''-- these controls have a white frame
        FORMGraphFormatting.BackColor = Color.White

        ''-- Set the DrawingSpace colors for the Graph Data Form
        ''-- These controls have 3 colors and are not using up to date theme color choices
        ''-- these controls have a white frame
        FORMGraphData.BackColor = Color.White

        SetFormStyles(FORMInput, 0)
        SetFormStyles(FORMOutput, 0)

        ' Re-runs the resize handler with no sender or arguments so the layout is recalculated
        ' after the dock and colour changes. DoEvents then lets pending repaints run before the
        ' caller continues.
        MDI_Form_Resize(Nothing, Nothing)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes one "Key= value" line per setting, and MainTabStyle, SecondaryTabStyle and
    ''' StatusBarStyle are always written as 0. Enum values joined with &amp; come out as their
    ''' number; for example ScenarioPanelDock is stored numerically and converted back to the enum
    ''' by ReadMDIStyle.
    ''' </summary>
    Friend Sub WriteMDIStyle(ByRef StreamWriter As System.IO.StreamWriter)
        With FORMMenus

            StreamWriter.WriteLine("VisualTheme= " & currentTheme)
            StreamWriter.WriteLine("MainTabStyle= " & 0)
            StreamWriter.WriteLine("SecondaryTabStyle= " & 0)
            StreamWriter.WriteLine("GridStyle= " & .GridStyle)
            StreamWriter.WriteLine("StatusBarStyle= " & CStr(0))
            ' The Boolean is written as the text True or False, which ReadMDIStyle parses back
            ' with CBoolean.
            StreamWriter.WriteLine("ShowWindowTitles= " & .MDIShowTitles)
            ' ToOle turns the colour into an integer, and ReadMDIStyle reverses this with FromOle.
            StreamWriter.WriteLine("MenuBackColor= " & ColorTranslator.ToOle(.MDIBackColor))
            StreamWriter.WriteLine("ScenarioPanelDock= " & .ScenarioPanelDock)
        End With

        StreamWriter.WriteLine("ToolboxStyle= " & CInt(FORMMenus.WorkspaceToolBarStyle).ToString())

    End Sub

    ''' <summary>
    ''' GetInputLine fills i and txt for each key, and the code treats i = 0 as a key that is
    ''' absent. When AllRequired is nonzero, the first absent key ends the read, leaving later
    ''' settings untouched and ErrLocation as GetInputLine left it. Otherwise absent keys keep their
    ''' current values.
    ''' </summary>
    Friend Sub ReadMDIStyle(ByRef AllRequired As Integer, ByRef ErrLocation As String)

        Dim i As Integer
        Dim txt As String

        i = 0
        ErrLocation = ""

        With FORMMenus

            GetInputLine("VisualTheme", i, txt, ErrLocation)
            If i = 0 And AllRequired Then
                Exit Sub
            Else
                ' The theme is applied at once. An empty or unknown name falls back to "Default",
                ' so after this step currentTheme is a key of AFTtoDevExprThemeNames.
                If Not String.IsNullOrEmpty(txt) Then
                    If AFTtoDevExprThemeNames.ContainsKey(txt) Then
                        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames(txt))
                        currentTheme = txt
                    Else
                        'Else not a valid Theme Name, so set it to the default.
                        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames("Default"))
                        currentTheme = "Default"
                    End If
                Else
                    'Null or Empty String, no theme was saved, which is the default.
                    DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames("Default"))
                    currentTheme = "Default"
                End If
            End If

            GetInputLine("ShowWindowTitles", i, txt, ErrLocation)
            If i = 0 And AllRequired Then
                Exit Sub
            Else
                ' Only a found key overwrites the setting; an absent one keeps the value already
                ' in memory.
                If i > 0 Then
                    .MDIShowTitles = CBoolean(txt)
                End If
            End If

            GetInputLine("MenuBackColor", i, txt, ErrLocation)
            If i = 0 And AllRequired Then
                Exit Sub
            Else
                If i > 0 Then
                    .MDIBackColor = ColorTranslator.FromOle(CInteger(txt, False))
                End If
                ' The same substitution as in SetStyles, applied even when the key was absent, so
                ' the colour is normalised at load time as well.
                If MDIBackColor = Color.FromKnownColor(KnownColor.Control) Then
                    MDIBackColor = Color.FromArgb(227, 230, 232)
                End If
            End If

            GetInputLine("ScenarioPanelDock", i, txt, ErrLocation)
            If i = 0 And AllRequired Then
                Exit Sub
            Else
                If i > 0 Then
                    ' The numeric text written by WriteMDIStyle becomes the enum through the
                    ' implicit conversion that Option Strict Off allows.
                    .ScenarioPanelDock = txt
                End If
            End If

        End With

        GetInputLine("ToolboxStyle", i, txt, ErrLocation)
        If i = 0 And AllRequired Then
            Exit Sub
        Else
            If i > 0 Then
                FORMMenus.WorkspaceToolBarStyle = CInteger(txt, False)
            End If
        End If

        ' Clearing ErrLocation when keys are optional keeps an absent optional key from being
        ' reported to the caller.
        If Not AllRequired Then
            ErrLocation = ""
        End If
    End Sub

    '-- variables  to store the color settings

    Friend Sub SaveRestoreMDIStyle(ByRef RestoreFlag As Boolean)

        '-- If the RestorFlag is false, then save the current values.
        If Not RestoreFlag Then
            ' Snapshots the theme, the main-window style values, and the header and fixed-column
            ' colours of output and model data. Nothing records whether a snapshot exists, so a
            ' restore before any save brings back whatever the Save fields hold.
            previousTheme = currentTheme
            SaveMDIBackColor = MDIBackColor
            SaveMDIShowTitles = MDIShowTitles
            SaveWorkspaceToolBarStyle = WorkspaceToolBarStyle
            SaveGridStyle = GridStyle
            SaveScenarioPanelDock = ScenarioPanelDock
            SaveOutputHeaderColor = ComponentData.OutputData.HeaderColor
            SaveOutputFixedColor = ComponentData.OutputData.FixedColColor
            SaveMDHeaderColor = ComponentData.MDPref.HeaderColor
            SaveMDFixedColor = ComponentData.MDPref.FixedColColor
        Else '-- if the RestorFlag = True
            ' The restore reapplies the skin at once, but the dock panel and colours change on
            ' screen only when SetStyles runs again. previousTheme has to be a key of
            ' AFTtoDevExprThemeNames for this lookup.
            currentTheme = previousTheme
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames(currentTheme))
            MDIBackColor = SaveMDIBackColor
            MDIShowTitles = SaveMDIShowTitles
            WorkspaceToolBarStyle = SaveWorkspaceToolBarStyle
            GridStyle = SaveGridStyle
            ScenarioPanelDock = SaveScenarioPanelDock
            ComponentData.OutputData.HeaderColor = SaveOutputHeaderColor
            ComponentData.OutputData.FixedColColor = SaveOutputFixedColor
            ComponentData.MDPref.HeaderColor = SaveMDHeaderColor
            ComponentData.MDPref.FixedColColor = SaveMDFixedColor
        End If
    End Sub

    ''' <summary>
    ''' Resets the theme, back colour, titles, toolbar style and grid style, while ScenarioPanelDock
    ''' and the grid header colours keep their values. previousTheme records the theme that was in
    ''' use before the reset.
    ''' </summary>
    Friend Sub SetMDIStyleDefaults()

        previousTheme = currentTheme
        currentTheme = "Default"
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames(currentTheme))

        ' The same grey that replaces KnownColor.Control in SetStyles and ReadMDIStyle.
        MDIBackColor = Color.FromArgb(227, 230, 232)
        MDIShowTitles = True
        WorkspaceToolBarStyle = AFTToolstripVisualStyle.Office2010Silver
        GridStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
    End Sub

    Private Sub tsbgotfocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


End Class
