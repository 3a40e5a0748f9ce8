' Backs the per-page buttons of the options dialog: save the page as the user default, reset it to
' user defaults, reset it to built-in defaults, and open help. Each of the first three asks a
' Yes/No question with No preselected, then uses the Tag string of the selected options tree node
' to pick that page's routine. Saving moves the page's control values into the preference
' structures and then writes every preference group to INI storage. The two reset paths clear the
' controls, load values for the page, and then re-run the tree's selection handler so the page is
' drawn again from the reloaded values.
#Region "Options"
Option Strict Off
Option Explicit On

#End Region

Imports DevExpress.XtraEditors
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors.Repository
Imports Northwoods.Go.Draw
Imports Northwoods.Go.Layout

Partial Friend Class UserOptions_Form
    Inherits System.Windows.Forms.Form

#Region "User Graph Parameter Preferences"
#End Region

#Region "Waterhammer Page"
    ''' <summary>
    ''' Built-in waterhammer values go straight into the shared GeneralPref structure, so the page
    ''' shows them only after the caller re-runs the tree selection handler.
    ''' </summary>
    Friend Sub LoadDefaultPrefs_Waterhammer()
        With GeneralPref
            .WaterhammerAssistantEachRun = True
            .ExtrapolateData = False
            .CavitationPressureType = StagStaticTypeEnum.StagnationType
        End With
    End Sub

    ''' <summary>
    ''' The ambient pressure number and its unit string are set together, so the value 1 is read as
    ''' one "atm" and not in some other unit.
    ''' </summary>
    Friend Sub LoadDefaultPrefs_Inteface_NFPSConfig()
        With GeneralPref
            .NFPAAccessMode = NFPAmodeEnum.NFPAmodeUnavailable
            .NFPAHWValue = 120
            .NFPAAmbientPressure = 1
            .NFPAAmbientPressureUnits = "atm"
        End With
    End Sub
#End Region

#Region "Sizing Section"
    ''' <summary>
    ''' Unlike the other loaders, this one resets the sizing preferences held on ComponentData
    ''' itself instead of setting fields in GeneralPref.
    ''' </summary>
    Friend Sub LoadDefaultPrefs_Sizing_Preferences()
        ComponentData.SizingPrefs.LoadDefaults()
    End Sub
#End Region

    ''' <summary>
    ''' A node must be selected in TVW_Options, because its Tag is read without a check.
    ''' </summary>
    Private Sub BTN_PageSetAsDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PageSetAsDefault.Click
        Dim Result As DialogResult
        Dim Prompt As String

        Prompt = "Setting preferences as the default for this page will erase previous user default settings. Are you sure you want to change the user defaults?"
        ' Button2 is the default button, so pressing Enter answers No and leaves the stored
        ' defaults unchanged.
        Result = ShowMessage(Prompt, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)
        If Result <> MsgBoxResult.Yes Then Exit Sub

        ' The three units keys match here but run nothing. For them, the writes below save
        ' whatever the structures already hold. A Tag that matches no case also reaches those
        ' writes.
        Select Case CStr(TVW_Options.SelectedNode.Tag)
            Case "GeneralShowKey"
                TransferOptionsToStructures_General_Show()
            Case "GeneralOtherKey"
                TransferOptionsToStructures_General_Other()
            Case "UnitsSystemKey", "UnitsItemsKey", "UnitsCustomKey"
            Case "DisplayVisualKey"
                TransferOptionsToStructures_General_VisualOptions()
            Case "WorkspaceGridKey"
                TransferOptionsToStructures_Workspace_Grid()
            Case "WorkspacePipesKey"
                TransferOptionsToStructures_Workspace_Pipe()
            Case "WorkspaceJunctionsKey"
                TransferOptionsToStructures_Workspace_Jct()
            Case "WorkspaceLabelsKey"
                TransferOptionsToStructures_Workspace_Labels()
            Case "WorkspaceColorFontKey"
                TransferOptionsToStructures_Workspace_ColorsAndFonts()
            Case "WorkspaceOtherKey"
                TransferOptionsToStructures_Workspace_Other()
            Case "ParametersPipeJctKey"
                TransferOptionsToStructures_Parameters_PipesAndJcts()
            Case "ParametersGraphsKey"
                ' Graph settings are kept in CurrentGraphParamPref and not in the page's controls,
                ' so saving is a copy of that object into ComponentData.GraphParameters.
                ComponentData.GraphParameters.CopyData(CurrentGraphParamPref)
            Case "ParametersTypesKey"
                TransferOptionsToStructures_Parameters_ParamTypes()
            Case "FilesLocationKey"
                TransferOptionsToStructures_File_Locations()
            Case "FilesBackupKey"
                TransferOptionsToStructures_File_AutoBackup()
            Case "WaterhammerOptionsKey"
                TransferOptionsToStructures_Waterhammer()
            Case "SizingWindowKey"
                TransferOptionsToStructures_Sizing_Preferences()
        End Select

        ' Every preference group is written, not only the selected page's group. Values changed on
        ' other pages that were already moved into the structures are therefore saved as defaults
        ' too.
        Write_INI_GeneralPref()
        Write_INI_WorkspacePref()
        Write_INI_ParamPref()
        Write_INI_GraphParamPref()
        Write_INI_UnitPref()
        Write_INI_VisualStyle()
        ' Sizing preferences are written only when automated sizing is used somewhere or the main
        ' form's sizing mode is None. Because this is Or and not OrElse, both tests are always
        ' evaluated.
        If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
            ComponentData.SizingPrefs.Write_INI()
        End If

    End Sub

    ''' <summary>
    ''' This reloads the selected page from the saved user defaults. The dialog's other pages keep
    ''' their current values.
    ''' </summary>
    Private Sub BTN_PageUserDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PageUserDefaults.Click
        Dim Result As DialogResult
        Dim Prompt As String

        Prompt = "This will reset all options on this page to your user defaults. Do you want to reset all page options?"
        Result = ShowMessage(Prompt, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)

        If Result <> MsgBoxResult.Yes Then Exit Sub

        ' The controls are cleared before any loader runs, so a loader fills a blank page instead
        ' of merging with leftover entries.
        ResetUserControls()

        ' Unlike saving, reset sends the system and items keys to one loader and the custom units
        ' key to another.
        Select Case CStr(TVW_Options.SelectedNode.Tag)
            Case "GeneralShowKey"
                LoadUserOptions_General_Show()
            Case "GeneralOtherKey"
                LoadUserOptions_General_Other()
            Case "UnitsSystemKey", "UnitsItemsKey"
                LoadUserOptions_PrefUnits()
            Case "UnitsCustomKey"
                LoadUserOptions_CustomUnits()
            Case "DisplayVisualKey"
                LoadUserOptions_General_VisualOptions()
            Case "WorkspaceGridKey"
                LoadUserOptions_Workspace_Grid()
            Case "WorkspacePipesKey"
                LoadUserOptions_Workspace_Pipe()
            Case "WorkspaceJunctionsKey"
                LoadUserOptions_Workspace_Jct()
            Case "WorkspaceLabelsKey"
                LoadUserOptions_Workspace_Labels()
            Case "WorkspaceColorFontKey"
                LoadUserOptions_Workspace_ColorsAndFonts()
            Case "WorkspaceOtherKey"
                LoadUserOptions_Workspace_Other()
            Case "ParametersPipeJctKey"
                LoadUserOptions_Parameters_PipesAndJcts()
            Case "ParametersGraphsKey"
                ' Graph settings are restored in the CurrentGraphParamPref object first. The graph
                ' control is then rebuilt from that object, because the object holds the values
                ' the control displays.
                CurrentGraphParamPref.ReadTransferUserDefaults()
                UCParamGraphs.RepopulateSelectedOptions()
            Case "ParametersTypesKey"
                LoadUserOptions_Parameters_ParamTypes()
            Case "FilesLocationKey"
                LoadUserOptions_File_Locations()
            Case "FilesBackupKey"
                LoadUserOptions_File_AutoBackup()
            Case "WaterhammerOptionsKey"
                LoadUserOptions_Waterhammer()
            Case "SizingWindowKey"
                LoadUserOptions_Sizing_Preferences()
        End Select

        ' The tree's selection handler is called directly, with Nothing for both sender and event
        ' args, so the selected page is shown again with the values just loaded.
        Call TVW_Options_AfterSelect(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Same flow as the user-default reset, but the routines called fill the page from built-in
    ''' values instead of the saved user defaults.
    ''' </summary>
    Private Sub BTN_PageAppDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PageAppDefaults.Click
        Dim Result As DialogResult
        Dim Prompt As String

        ' The application name is joined into the prompt so the message names whose defaults will
        ' be applied.
        Prompt = "This will reset all options on this page to " & AFTAppName & " defaults. Do you want to reset all page options?"
        Result = ShowMessage(Prompt, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)

        If Result <> MsgBoxResult.Yes Then Exit Sub

        ResetUserControls()

        Select Case CStr(TVW_Options.SelectedNode.Tag)
            Case "GeneralShowKey"
                LoadDefaultPrefs_General_Show()
            Case "GeneralOtherKey"
                LoadDefaultPrefs_General_Other()
            Case "UnitsSystemKey", "UnitsItemsKey"
                LoadDefaultPrefs_PrefUnits()
            Case "UnitsCustomKey"
                LoadDefaultPrefs_CustomUnits()
            Case "DisplayVisualKey"
                LoadDefaultPrefs_General_VisualOptions()
            Case "WorkspaceGridKey"
                LoadDefaultPrefs_Workspace_Grid()
            Case "WorkspacePipesKey"
                LoadDefaultPrefs_Workspace_Pipe()
            Case "WorkspaceJunctionsKey"
                LoadDefaultPrefs_Workspace_Jct()
            Case "WorkspaceLabelsKey"
                LoadDefaultPrefs_Workspace_Labels()
            Case "WorkspaceColorFontKey"
                LoadDefaultPrefs_Workspace_ColorsAndFonts()
            Case "WorkspaceOtherKey"
                LoadDefaultPrefs_Workspace_Other()
            Case "ParametersPipeJctKey"
                LoadDefaultPrefs_Parameters_PipesAndJcts()
            Case "ParametersGraphsKey"
                ' The graph object loads its own built-in values, and the control is then rebuilt
                ' from it, just as in the user-default reset.
                CurrentGraphParamPref.LoadAppDefaults(False)
                UCParamGraphs.RepopulateSelectedOptions()
            Case "ParametersTypesKey"
                LoadDefaultPrefs_Parameters_ParamTypes()
            Case "FilesLocationKey"
                LoadDefaultPrefs_File_Locations()
            Case "FilesBackupKey"
                LoadDefaultPrefs_File_AutoBackup()
            Case "WaterhammerOptionsKey"
                LoadDefaultPrefs_Waterhammer()
            Case "SizingWindowKey"
                LoadDefaultPrefs_Sizing_Preferences()
        End Select

        Call TVW_Options_AfterSelect(Nothing, Nothing)

    End Sub

    Private Sub BTN_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Help.Click

        ' Overview is the fallback section. Tags that match no case below, such as
        ' "ParametersGraphsKey", "UnitsCustomKey" or "WorkspaceOtherKey", open the overview help.
        Dim helpsection As HelpEnum = HelpEnum.UserOptions_Overview
        ' The Tag is compared as an Object without CStr. Under Option Strict Off, each Case string
        ' is compared to it at run time.
        Select Case TVW_Options.SelectedNode.Tag

            'General Page
            Case "GeneralShowKey", "GeneralOtherKey"
                helpsection = HelpEnum.UserOptions_Overview

                'Units Page
            Case "UnitsSystemKey", "UnitsItemsKey"
                helpsection = HelpEnum.UserOptions_Units

            'Display Page
            Case "DisplayVisualKey", "DisplayToolbarsKey"
                helpsection = HelpEnum.UserOptions_Overview

                'Workspace Page
            Case "WorkspaceGridKey", "WorkspacePipesKey", "WorkspaceJunctionsKey", "WorkspaceLabelsKey", "WorkspaceColorFontKey"
                helpsection = HelpEnum.UserOptions_WorkSpace

                'Parameters Page
            Case "ParametersPipeJctKey", "ParametersTypesKey"
                helpsection = HelpEnum.UserOptions_Parameters

                'Files
            Case "FilesLocationKey", "FilesBackupKey"
                helpsection = HelpEnum.UserOptions_Files

                'Waterhammer page
            Case "WaterhammerOptionsKey"
                helpsection = HelpEnum.UserOptions_WaterHammer

            Case "SizingWindowKey"
                helpsection = HelpEnum.UserOptions_Sizing_Preferences

        End Select
        ' The chosen HelpEnum value indexes HelpLinks, and that entry opens the help file at its
        ' section.
        HelpLinks(helpsection).OpenHelpFile()

    End Sub


End Class
