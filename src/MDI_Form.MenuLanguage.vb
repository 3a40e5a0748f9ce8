' Refreshes the captions and tooltips of the main form's menus, toolbar items, scenario manager
' entries and workspace toolbox into the current output language, and leaves early when that
' language is already applied. Each custom bar item's English caption is kept in its UserData and
' used as the lookup key, so later runs translate from the source text rather than from an earlier
' translation. Items whose translation needs a fixed key, a trailing "...", or extra text such as
' the app name get explicit assignments after the loop. Ribbon links and a few captions use a
' small dictionary that pairs each caption's source key with the last caption written. The
' parametric study drop-down and the run button's tooltip and icon are rebuilt on each pass, so
' this routine also reflects parametric and model-ready state.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1Ribbon
Imports C1.Win.C1Report
Imports System.Web
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Utils.Menu
Imports DevExpress.Spreadsheet.Functions
Imports System.Configuration
Imports System.Drawing.Imaging

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

#Region "Language Translation"
    'January 2022
    Friend Sub UpdateMenuTextAndLanguage(Optional ForceUpdate As Boolean = False)
        'This is a lot quicker than the old routine where every form/control was scanned for translation from immediate window for some reason - the standard routine does a full doevents when translating.
        If Not ForceUpdate AndAlso (MenuLanguageLoaded = LanguageObj.OutputLanguage) And InitialLoaded = True Then
            ' Leaves without changes only when the call is not forced, the language is unchanged
            ' since the last pass and at least one pass has finished; a forced call always
            ' rebuilds.
            Exit Sub
        End If
        ' Both flags are set before any translation, so the early-exit test above sees this pass
        ' as done even though the rest of the routine is still running.
        MenuLanguageLoaded = LanguageObj.OutputLanguage
        InitialLoaded = True

        ' Each bar item in the manager is visited once per pass; the type test below passes over
        ' all items that are not of the custom type.
        For Each itm As DevExpress.XtraBars.BarItem In BarManager1.Items
            Dim renveviaItem As AFTBarItem
            If TypeOf itm Is AFTBarItem Then
                ' Only RENVEVIABarItem instances take part in this loop. Other bar items keep their
                ' captions and are handled by the fixed assignments further down, if at all.
                renveviaItem = itm
            Else
                Continue For
            End If
            ' True when UserData is not a string, or when it is text that parses as a number once
            ' "&" is removed; false means UserData holds a plain caption to translate.
            Dim n As Boolean
            'Welcome to different ways to do the same thing.
            If renveviaItem.UserData Is Nothing OrElse String.IsNullOrEmpty(renveviaItem.UserData.ToString) OrElse renveviaItem Is tb_P_CreateForceSet Then
                'Exception for Create Force Set which needs the "..." as it's always the same command angardless of force set type.
                renveviaItem.UserData = renveviaItem.Text
            End If

            ' Example: a junction editing item whose UserData is the integer 5 gives "5", which
            ' parses, so n is True; UserData "&Print" does not parse, so n is False.
            n = (Not TypeOf renveviaItem.UserData Is String) OrElse Double.TryParse(renveviaItem.UserData.ToString.Replace("&", ""), 0) 'not a string or a number
            If n Then
                Dim HasTranslate As Boolean = False
                ' HasTranslate is True only when the displayed caption no longer matches the key,
                ' such as a numeric UserData "5" behind a caption like "Pumps...".
                If renveviaItem.Text = renveviaItem.UserData.ToString Then
                    HasTranslate = False
                Else
                    HasTranslate = True
                End If
                ' For a numeric key, this chain runs only when the caption differs from the key's
                ' text.
                If HasTranslate OrElse (Not Double.TryParse(renveviaItem.UserData.ToString.Replace("&", ""), 0)) Then 'not number
                    'Try the form?
                    Dim j As Boolean = True
                    ' Both segment-arrangement items share one fixed key. The non-short-circuit Or
                    ' only evaluates two reference checks.
                    If j = (renveviaItem Is ts_sm_Arrange_Segments) Or j = (renveviaItem Is ts_P_Arrange_Segments) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Add/Remove &Segments")
                    ElseIf j = (renveviaItem Is TB_ARRANGE_SEGMENTPIPE_ADD_ONE) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Add Segment")
                    ElseIf j = (renveviaItem Is TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Remove Segment")
                    ElseIf j = (renveviaItem Is TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Remove All Segments")
                    ElseIf j = (renveviaItem Is TB_ARRANGE_SEGMENTPIPE_REMOVE) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Remove &One")
                    ElseIf j = (renveviaItem Is TB_ARRANGE_SEGMENTPIPE_ADD) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Add")
                    ElseIf j = (renveviaItem Is tb_View_ZoomNormal) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Normal Size")
                    ElseIf j = (renveviaItem Is tb_View_Zoom75) OrElse j = (renveviaItem Is tb_View_Zoom50) OrElse j = (renveviaItem Is tb_View_Zoom25) Then
                        'Skip format string
                    ElseIf j = (renveviaItem Is TB_EDIT_GLOBALJCTCOMMON) Then
                        ' The "..." is appended after lookup, so the translation table holds the
                        ' key without the ellipsis.
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "C&ommon Data") & "..."
                    ElseIf j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTAIR_VALVE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTAREA_CHANGE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTBRANCH) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTCHECK_VALVE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTCOMMON) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTCONTROL_VALVE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTDEAD_END) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTELBOW) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTFLOW_KNOWN) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTGENCOMP) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTHEAT_EXCH) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTJET_PUMP) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTORIFICE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTPRESSURE_KNOWN) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTPUMP) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTRELIEF_VALVE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTRESERVOIR) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTSCREEN_LOSS) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTSEPARATOR) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTSPRAY) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTSURGE_TANK) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTTEE_AND_WYE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTTHREEWAY_VALVE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTVALVE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTVENTURI) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTVOLUME_BALANCE) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTWEIR) OrElse j = (renveviaItem Is FORMMenus.TB_EDIT_GLOBALJCTTURBINE) Then
                        ' Example: UserData 5 goes through CInt, then JunctionTypeText(5) gives
                        ' the type's English name, which is translated and gets "..." appended. A
                        ' UserData that cannot be converted by CInt would throw here.
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(CInt(renveviaItem.UserData))) & "..."
                    ElseIf j = (renveviaItem Is TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT) Then
                        renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Currentl&y Selected") & "..."
                    Else
                    End If
                End If
            Else
                'Handle overrides...
                Dim opTexts As Boolean = True
                If opTexts = (renveviaItem Is FORMMenus.tb_Help_ChangeDemoOption) Then
                    ' The current DemoType value is inserted in parentheses after the translated
                    ' text on every pass.
                    FORMMenus.tb_Help_ChangeDemoOption.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Change &Demo Option") & " (" & DemoType & ")..."
                ElseIf opTexts = (renveviaItem Is FORMMenus.tb_File_Previous1) OrElse opTexts = (renveviaItem Is FORMMenus.tb_File_Previous2) OrElse opTexts = (renveviaItem Is FORMMenus.tb_File_Previous3) OrElse opTexts = (renveviaItem Is FORMMenus.tb_File_Previous4) Then
                    ' The recent-file items skip all translation, so their captions stay exactly
                    ' as they were set elsewhere.
                    Continue For 'We know name is correct, this is a filepath most likely
                ElseIf TypeOf renveviaItem.UserData Is String AndAlso renveviaItem.UserData.Contains("...") Then
                    ' Drops the last three characters before lookup and adds "..." back after it.
                    ' Example: "&Open..." gives key "&Open", then the translation plus "...".
                    Dim capA As String = renveviaItem.UserData.ToString.Substring(0, renveviaItem.UserData.Length - 3)
                    renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, capA) & "..."
                ElseIf TypeOf renveviaItem.UserData Is String Then
                    ' Here UserData is passed directly as the key, so the "&" access-key markers
                    ' stay part of the lookup text.
                    renveviaItem.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, renveviaItem.UserData)
                End If
            End If
        Next

        'Do most of the regular options first...
        FORMMenus.tb_Help_About.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&About " & AFTAppName) & "..."
        ' The app name and version are part of the lookup text, so a translation entry must match
        ' that whole composite string.
        FORMMenus.tb_WhatsNew.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "What's New In " & AFTAppName & " " & GetAppVersion)
        FORMMenus.tb_Help_HowtoOrder.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&How to Order " & AppName) & "..."
        FORMMenus.tb_Help_WebLatest_Release.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Latest Release") & "..."
        FORMMenus.tb_Help_WebHome.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Mimerix &Home Page") & "..."
        FORMMenus.tb_Help_WebSupport.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Send Email to &Support") & "..."
        FORMMenus.tb_Help_UserGuides_Quick_Start_English.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&English Units") & "..."
        FORMMenus.tb_Help_UserGuides_Standard_English.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&English Units") & "..."
        FORMMenus.tb_Help_UserGuides_Modules_English.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&English Units") & "..."
        FORMMenus.tb_Help_UserGuides_SlurryModules_English.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&English Units") & "..."
        FORMMenus.tb_Help_UserGuides_Quick_Start_SI.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Metric Units") & "..."
        FORMMenus.tb_Help_QuickStartVideoSI.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Metric Units") & "..."
        FORMMenus.tb_help_webSubscriptions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "RENVEVIA &Notifications") & "..."
        ' Captions from here to the tooltips below use fixed English keys, so they come out the
        ' same whatever UserData those items hold.
        FORMMenus.tb_File_ImportModel.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Import Piping Layout From")
        FORMMenus.tb_File_ExportModel.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Export Piping Layout To")
        FORMMenus.tb_File_ExportExcelNow.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Export Now")
        FORMMenus.tb_tools_ExcelExportManager.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Open") & "..."
        FORMMenus.tb_File_Import_GIS.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "GIS Shapefile (.shp)") & "..."
        FORMMenus.tb_Analysis_ExtendedOpt.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Extended Options") & "..."
        FORMMenus.tb_Analysis_GoalSeekControl.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Goal Seek && Control")
        FORMMenus.ts_sm_Analysis_PFA.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Pulsation Frequency Analysis")
        FORMMenus.tb_Analysis_PFA_Ignore.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Ignore")
        FORMMenus.tb_Analysis_PFA_Use.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Use")
        FORMMenus.tb_Edit_CustomIcon.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Customi&ze Icon") & "..."
        FORMMenus.tb_WindowHorz2.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Two &Horizontal Panes")
        FORMMenus.TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Pipe &Segments")
        FORMMenus.tb_Arrange_WorkspaceDrawMode.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Pipe Drawing Mode")
        FORMMenus.tb_Arrange_2D.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "2D &Freeform")
        FORMMenus.tb_Arrange_Orthogonal.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "2D &Orthogonal")
        FORMMenus.tb_Arrange_Isometric.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Isometric")

        ' These three items are the choices under the Automated Sizing submenu captioned below.
        FORMMenus.tb_Analysis_AutoSize_NotUsed.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Not Used")
        FORMMenus.tb_Analysis_AutoSize_SinglePipeline.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Single Pipeline")
        FORMMenus.tb_Analysis_AutoSize_Network.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Network")


        '-- Analysis menu stuff 
        FORMMenus.tb_Analysis_Slurry.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Slurry Modeling")
        FORMMenus.ts_sm_Analysis_AutoSize.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Automated Sizing")

        '-- Common Menu Stuff
        FORMMenus.tb_Common_Open.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Open")
        ' Only the tooltips of these common toolbar buttons are set; their captions are left
        ' alone.
        FORMMenus.tb_Common_Print.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Print")
        FORMMenus.tb_Common_ScenarioManager.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Scenario Manager")

        'Parametric drop down translations. 
        TB_ParaRepoItemComboBox.Items.Clear()
        TB_ParaRepoItemComboBox.Items.Add("None")
        ' With no studies, the list holds only "None".
        For i As Integer = 0 To ComponentData.SolutionUtilitiesData.ParametricStudyManager.Studies.Count - 1
            TB_ParaRepoItemComboBox.Items.Add(ComponentData.SolutionUtilitiesData.ParametricStudyManager.Studies(i))
        Next

        ' The run button's tooltip and icon depend on the parametric run flag and on ModelReady.
        ' The "undefined" icon is shown when the model is not ready, or when a parametric run has
        ' no defined study.
        If ComponentData.SolutionUtilitiesData.ParametricStudyManager.RunParametric Then
            FORMMenus.tb_Common_Run.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Run Parametric")
            If ModelReady AndAlso ComponentData.SolutionUtilitiesData.ParametricStudyManager.IsDefined Then
                tb_Common_Run.Image = My.Resources.FastForwardRun
            Else
                tb_Common_Run.Image = My.Resources.FastForwardRunUndefined
            End If
            ' The combo shows the manager's selected study only in parametric mode.
            TB_ParaComboEditItem.EditValue = ComponentData.SolutionUtilitiesData.ParametricStudyManager.SelectedStudy
        Else
            FORMMenus.tb_Common_Run.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Run Model")
            If ModelReady Then
                tb_Common_Run.Image = My.Resources.Run16
            Else
                tb_Common_Run.Image = My.Resources.Run16Undefined
            End If
            TB_ParaComboEditItem.EditValue = "None"
        End If

        ' From here on the toolbar and output tooltips are all set from fixed keys.
        FORMMenus.tsbPoint.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Selection Tool") 'Selection Tool
        FORMMenus.tsbPan.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Workspace Pan") 'Workspace Pan
        FORMMenus.tb_Workspace_Find.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Find")
        FORMMenus.tb_Workspace_ListUndefinedObjects.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "List Undefined Objects")

        FORMMenus.tb_modelData.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Model Data Control")
        FORMMenus.tb_ModelDataPrint.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Model Data Print Content")
        FORMMenus.tb_ModelDataCopy.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Copy")
        FORMMenus.tb_Output_OutputControl.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Output Control")
        FORMMenus.tb_Output_PrintFormatOutput.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Output Print Settings")
        FORMMenus.tb_Output_SortOutput.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Sort Table By")
        FORMMenus.tb_Output_SuggestPump.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Suggest Compressor/Fan")
        FORMMenus.tb_Output_GenerateOptimizedScenario.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Generate Disconnected Scenario")
        FORMMenus.tb_VR_Control.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Visual Report Control")


        ' The folder captions set on the next lines are replaced on this same pass by the graph
        ' captions further down, so tb_Gr_Rename, tb_gr_delete, tb_gr_GraphSetCopy and
        ' tb_gr_GraphMoveUp/Down end up with the graph wording.
        FORMMenus.tb_Gr_Rename.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Rename Folder") & "..."
        FORMMenus.tb_gr_delete.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Delete Folder")
        FORMMenus.tb_gr_GraphSetCopy.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Copy Graph") & "..."
        FORMMenus.tb_gr_GraphMoveUp.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Folder Up")
        FORMMenus.tb_gr_GraphMoveDown.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Folder Down")
        FORMMenus.tb_Gr_Rename.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Rename Graph") & "..."
        FORMMenus.tb_gr_delete.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Delete Graph")
        FORMMenus.tb_gr_save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Save Graph")
        FORMMenus.tb_gr_MovetoGroup.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move To Folder")
        FORMMenus.tb_gr_GraphMoveUp.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Graph Up")
        FORMMenus.tb_gr_GraphMoveDown.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Graph Down")
        FORMMenus.tb_gr_GraphSetCopy.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Duplicate Graph") & "..."
        FORMMenus.tb_GR_SelectGraphData.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Select &Graph Parameters") & "..."
        ' tb_gr_save is also set a second time; this later assignment is the one that stays.
        FORMMenus.tb_gr_save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Update Current Graph in List")
        FORMMenus.tb_gr_FormatQuick.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Quick Graph Formatting") & "..."

        ' The NFPA options below reuse the same "&Use" and "&Ignore" keys as the pulsation
        ' frequency items above.
        FORMMenus.tb_Tools_NFPAOptions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Select NFPA Group") & "..."
        FORMMenus.ts_sm_Analysis_NFPAConfig.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "NFPA Configuration")
        FORMMenus.tb_Analysis_NFPAConfig_Exhaustive.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Use")
        FORMMenus.tb_Analysis_NFPAConfig_Disabled.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Ignore")
        ' These captions belong to the embedded scenario manager control, including its context
        ' menu entries.
        ScenarioMgrControl1.tsLoad.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Load Scenario")
        ScenarioMgrControl1.tsb_CreateChild.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Create Child") & "..."
        ScenarioMgrControl1.ContextMenuStrip1.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "More Options")
        ScenarioMgrControl1.tsb_CreateChildNoOutput.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Create Child with No Output") & "..."
        ScenarioMgrControl1.mRename.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Rename") & "..."
        ScenarioMgrControl1.mDeleteAllChildren.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Delete All Children")
        ScenarioMgrControl1.mCloneWithoutChildren.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Clone Without Children")
        ScenarioMgrControl1.mCloneWithChildren.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Clone With Children")
        ScenarioMgrControl1.mSaveScenarioToFileWithChildren.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Save Scenario to File With Children") & "..."
        ScenarioMgrControl1.mSaveScenarioToFileWithoutChildren.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Save Scenario to File Without Children") & "..."

        ScenarioMgrControl1.mSaveTreeToFile.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Save Scenario Names To File")
        ' Output language 0 looks up the longer key while any other language looks up the shorter
        ' one, so the two need different table entries.
        ScenarioMgrControl1.mSaveTreeNameToFile.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, If(LanguageObj.OutputLanguage = 0, "Save Scenario Names Only to File", "Scenario Names Only")) & "..."
        ScenarioMgrControl1.mSaveTreeFullPathToFile.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, If(LanguageObj.OutputLanguage = 0, "Save Full Scenario Paths to File", "Full Scenario Path")) & "..."

        FORMMenus.tb_Sizing_LockAllSizing.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Lock All Panels")
        FORMMenus.tb_Tools_SizingLockCurrent.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Lock Panel")
        FORMMenus.tb_Tools_UnlockSizing.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Unlock All Panels")

        FORMMenus.tb_Optimization_ColorLinks.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Colo&r Common Size Groups")
        FORMMenus.tb_View_ColorDRs.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Colo&r Design Requirements")

        ' Same pattern: language 0 uses the visual report specific wording as the key and other
        ' languages reuse the workspace keys.
        FORMMenus.tsbPanVR.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, If(LanguageObj.OutputLanguage = 0, "Visual Report Pan", "Workspace Pan"))
        FORMMenus.tsbPointVR.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, If(LanguageObj.OutputLanguage = 0, "Select Objects", "Selection Tool"))

        'New Graph Menus for Test Rig
        UpdateGraphMenus(FORMGraph)

        'Items whose captions/tooltips vary with Solution Mode
        TB_EDIT_GLOBALJCTPUMP.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Com&pressors/Fans") & "..."
        ' These three fixed keys are set after the UserData loop, so they replace any caption that
        ' loop wrote for the same items.
        tb_Analysis_Cost_PumpEnergy.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Com&pressor/Fan Energy Only")
        TB_EDIT_GLOBALJCTRESERVOIR.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Tanks") & "..."
        ' The key is the caption first seen, kept while the caption still shows the last
        ' translation made from it.
        Dim setupKey As String = MenuLangKey(tb_Analysis_AnalysisSetup, tb_Analysis_AnalysisSetup.Text)
        ' Example: first pass with caption "Analysis Setup" stores {"Analysis Setup", T}. The next
        ' pass sees caption T, gets back the key "Analysis Setup" and translates from the source
        ' text again rather than from T.
        tb_Analysis_AnalysisSetup.Text = RememberMenuCaption(tb_Analysis_AnalysisSetup, setupKey, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, setupKey))

        ' Each link's first seen caption is its lookup key, kept while the caption still shows
        ' the last translation made from it.
        For Each barItem As BarItemLink In ts_Analysis.ItemLinks
            ' If other code has changed the link's caption since the last pass, the new caption no
            ' longer matches the stored one and becomes the new key.
            Dim linkKey As String = MenuLangKey(barItem, barItem.Caption)
            barItem.Caption = RememberMenuCaption(barItem, linkKey, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, linkKey)) 'Translation file contains file number which pulls the first non blank string from the list. Changing from langstring to langstringtoignore in this case returns empty string if there is no translation
        Next
        ' The stored key keeps its "&" markers, but the lookup itself strips them.
        Dim dbKey As String = MenuLangKey(ts_Database, ts_Database.Caption)
        ts_Database.Caption = RememberMenuCaption(ts_Database, dbKey, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, dbKey.Replace("&", "")))
        For Each barItem As BarItemLink In ts_Database.ItemLinks
            Dim linkKey As String = MenuLangKey(barItem, barItem.Caption)
            ' Any link whose key starts with "Edit Fittings" is looked up under one fixed key,
            ' where "&&" is an escaped literal ampersand. The remembered key is still the link's
            ' own caption.
            If linkKey.StartsWith("Edit Fittings") Then
                barItem.Caption = RememberMenuCaption(barItem, linkKey, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Edit Fittings && Losses...")) 'Translation file contains file number which pulls the first non blank string from the list. Changing from langstring to langstringtoignore in this case returns empty string if there is no translation
            Else
                ' Ordinary links are looked up with "&" removed from the key.
                barItem.Caption = RememberMenuCaption(barItem, linkKey, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, linkKey.Replace("&", ""))) 'Translation file contains file number which pulls the first non blank string from the list. Changing from langstring to langstringtoignore in this case returns empty string if there is no translation
            End If
        Next

        For Each barItem As BarItemLink In tb_Configure.ItemLinks
            Dim linkKey As String = MenuLangKey(barItem, barItem.Caption)
            ' A "Model Diag" prefix maps to a fixed key, with "..." added after translation.
            If linkKey.StartsWith("Model Diag") Then
                barItem.Caption = RememberMenuCaption(barItem, linkKey, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Model Diagnostics") & "...") 'Translation file contains file number which pulls the first non blank string from the list. Changing from langstring to langstringtoignore in this case returns empty string if there is no translation
            Else
                barItem.Caption = RememberMenuCaption(barItem, linkKey, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, linkKey.Replace("&", ""))) 'Translation file contains file number which pulls the first non blank string from the list. Changing from langstring to langstringtoignore in this case returns empty string if there is no translation
            End If
        Next

        ' ToolBox
        FORMWorkspace.ToolboxAnnotation.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Annotation Tool")
        FORMWorkspace.ToolboxPipe.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe Drawing Tool")
        ' The toolbox images must exist before IMG_Toolbox is indexed below, so it is initialized
        ' here if needed.
        If Not FORMWorkspace.ToolboxInitialized Then FORMWorkspace.initializeToolbox()
        ' Indices 1 through 29 are junction type numbers. Types that IsJctTypeValidForApp rejects
        ' keep whatever tooltip they already have.
        For i As Integer = 1 To 29
            If IsJctTypeValidForApp(i) Then
                FORMWorkspace.IMG_Toolbox(i).ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(i))
            End If
        Next
        'Other items cannot currently change captions/tooltips e.g. AutoSize, Annotation, after a startup so can just be translated once on startup
    End Sub

    ''' <summary>
    ''' Maps each caption owner (a bar item or link) to a two-element array: index 0 is the
    ''' source-language key and index 1 is the last caption written. Entries are never removed, so
    ''' they persist for the life of the form.
    ''' </summary>
    Private ReadOnly menuCaptionKeys As New Dictionary(Of Object, String())

    ''' <summary>
    ''' Returns the stored key only while the owner's current caption still equals the last
    ''' translated caption stored for it. Otherwise, including the first visit, the current caption
    ''' itself becomes the key. This keeps repeated passes from using translated text as a lookup
    ''' key.
    ''' </summary>
    Private Function MenuLangKey(owner As Object, current As String) As String
        Dim entry As String() = Nothing
        If menuCaptionKeys.TryGetValue(owner, entry) AndAlso entry(1) = current Then Return entry(0)
        Return current
    End Function

    ''' <summary>
    ''' Records or overwrites the owner's entry with the key and the caption about to be shown, then
    ''' returns that caption so the caller can assign it in one statement. It must run on every pass
    ''' so the next MenuLangKey comparison matches what is displayed.
    ''' </summary>
    Private Function RememberMenuCaption(owner As Object, key As String, caption As String) As String
        menuCaptionKeys(owner) = New String() {key, caption}
        Return caption
    End Function
#End Region

End Class
