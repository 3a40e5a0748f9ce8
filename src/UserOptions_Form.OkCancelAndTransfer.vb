Option Strict Off
Option Explicit On

Partial Friend Class UserOptions_Form
    Inherits System.Windows.Forms.Form

    'Arrow - Modified 2011-09-06 to fix bug 1021


    Private Sub UserOptionsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Nd1, Nd2 As TreeNode
        Dim TreeNodes() As TreeNode
        Dim GenFont As Font

        'arrow - new, if local set to true, the enter key will cause this form to close
        If GeneralPref.EnterToCloseForm Then
            ' With an AcceptButton set, Enter clicks OK and saves, instead of moving focus.
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        Call SetFonts(Me)


        With Me.TVW_Options
            '
            'Create fonts for nodes
            '
            GenFont = New Font(Me.TVW_Options.Font.FontFamily, 12.0!, System.Drawing.FontStyle.Bold) '(NOT MS SANS SERIF AS IN EARLIER VERSIONS!! CAUSES DUPLICATION OF FONTS IN THE COLLECTION!! 11/02/00)
            '
            '  Configure tree nodes
            '
            .Nodes.Clear()
            '---------------------------------------------------------------------------
            '   A. GENERAL TOP-KEY
            '---------------------------------------------------------------------------
            Nd1 = .Nodes.Add("GeneralTopKey", "General (global)")
            ' The Tag repeats the key. The child calls below pass it as the parent key, and OK
            ' stores it as LastUserOptionSelected.
            Nd1.Tag = "GeneralTopKey"
            '      General: Show
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "GeneralShowKey", "Show", -1, Nothing)
            '      General: Visual Options
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "DisplayVisualKey", "Visual Options", -1, Nothing)
            '      General: Other
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "GeneralOtherKey", "Other", -1, Nothing)

            '---------------------------------------------------------------------------
            '   B. UNIT SYSTEM TOP-KEY
            '---------------------------------------------------------------------------
            Nd1 = .Nodes.Add("UnitsTopKey", "Unit System")
            Nd1.Tag = "UnitsTopKey"
            '      Unit System: Preferred Units
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "UnitsSystemKey", "Preferred Units", -1, Nothing)
            '      Unit System: Show/Hide Unit Items
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "UnitsItemsKey", "Show/Hide Unit Items", -1, Nothing)
            '      Unit System: Edit Custom Unit Names
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "UnitsCustomKey", "Edit Custom Unit Names", -1, Nothing)

            '---------------------------------------------------------------------------
            '   C. WORKSPACE TOP-KEY
            '---------------------------------------------------------------------------
            Nd1 = .Nodes.Add("WorkspaceTopKey", "Workspace")
            Nd1.Tag = "WorkspaceTopKey"
            '      WORKSPACE: Grid
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "WorkspaceGridKey", "Grid", -1, Nothing)
            '      WORKSPACE: Pipes
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "WorkspacePipesKey", "Pipes", -1, Nothing)
            '      WORKSPACE: Junctions
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "WorkspaceJunctionsKey", "Junctions", -1, Nothing)
            '      WORKSPACE: Labels
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "WorkspaceLabelsKey", "Labels", -1, Nothing)
            '      WORKSPACE: Colors and Fonts
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "WorkspaceColorFontKey", "Colors and Fonts", -1, Nothing)
            '      WORKSPACE: Other
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "WorkspaceOtherKey", "Other", -1, Nothing)

            '---------------------------------------------------------------------------
            '   D. PARAMETERS TOP-KEY
            '---------------------------------------------------------------------------
            Nd1 = .Nodes.Add("ParametersTopKey", "Parameters")
            Nd1.Tag = "ParametersTopKey"
            '      PARAMETERS: Pipes and Junctions
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "ParametersPipeJctKey", "Pipes and Junctions", -1, Nothing)
            '		PARAMETERS: Graphs from Workspace
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "ParametersGraphsKey", "Graphs from Workspace", -1, Nothing)

            '---------------------------------------------------------------------------
            '   E. FILE LOCATIONS TOP-KEY
            '---------------------------------------------------------------------------
            Nd1 = .Nodes.Add("FilesTopKey", "Files (global)")
            Nd1.Tag = "FilesTopKey"
            '      FILES: File Locations
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "FilesLocationKey", "File Locations", -1, Nothing)
            '      FILES: Backup and Encoding
            Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "FilesBackupKey", "Backup and Encoding", -1, Nothing)

            '---------------------------------------------------------------------------
            '   F. SIZING PREFERENCES TOP-KEY
            '---------------------------------------------------------------------------
            If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
                Nd1 = .Nodes.Add("SizingTopKey", "Sizing Preferences")
                Nd1.Tag = "SizingTopKey"
                '       SIZING: Sizing Window
                Nd2 = CommonControls.AddNodeToTreeView(Me.TVW_Options, Nd1.Tag.ToString, "SizingWindowKey", "Sizing Window", -1, Nothing)
            End If
        End With

        ' The reset captions use AppName, so they follow the application's name.
        Me.BTN_AppDefaults.Text = "Reset All to " & AppName & " Defaults"
        Me.BTN_PageAppDefaults.Text = "Reset Page to " & AppName & " Defaults"

        '
        '   Save initial preferences (in case they're canceled later)
        '
        Call Me.CurrentWorkspacePref.CopyMeFrom(WorkspacePref)
        ' Cancel puts this value back into GeneralPref by plain assignment, the same way it was
        ' taken.
        Me.CurrentGeneralPref = GeneralPref
        Call Me.CurrentParamterPref.Initialize()
        Me.CurrentParamterPref = ComponentData.ParameterData
        ' The unit configuration snapshot is paired with RestoreUnitConfig in Cancel.
        Call SaveUnitConifg()
        ' False saves the MDI style; Cancel calls it with True to restore it.
        Call FORMMenus.SaveRestoreMDIStyle(False)

        'arrow - revise so if no selected node then show all
        If Not CommonStrings.EmptyString(LastUserOptionSelected) Then
            ' Find matches node keys at any depth. On OK the value is saved from the selected
            ' node's Tag, so a page is found again only when its Tag equals its key, as the
            ' top-level nodes set it.
            TreeNodes = Me.TVW_Options.Nodes.Find(LastUserOptionSelected, True)
            ' Assigning SelectedNode raises AfterSelect, so the remembered page is built here
            ' without a click. When no key matches, nothing is selected and the tree is not
            ' expanded either, so the panel stays empty.
            If Not TreeNodes Is Nothing AndAlso TreeNodes.Length > 0 Then Me.TVW_Options.SelectedNode = TreeNodes(0)
        Else
            ' With no remembered page, the whole tree is expanded so every page is visible.
            Call CommonControls.ExpandEntireTree(True, Me.TVW_Options)
        End If

    End Sub

    ''' <summary>
    ''' Call this before a new page is created, so that only one page sits in the panel. Nulling the
    ''' fields makes the next selection construct fresh instances.
    ''' </summary>
    Private Sub ResetUserControls()
        '---------------------------------------------------------------------------
        'The Page_Load() routine reloads references to user controls each time it's run.
        'At the beginning, each user must create a new instance of the class, thereby
        'creating an event handler.  On Layer Dialog property pages, subsequent
        'property pages overlay preceding ones.  An event handler will remain even
        'though the child control is not visible.
        '
        'The Tree View on the right of each dialog responds to clicking events and
        '   1.	Dynamically creates pages from class Instances
        '   2.	Overlays previous pages (if any)
        '
        'Furthermore, there is no "Remove Child Control" method for handling previous children.
        'This private routine addresses this concern when TVW_Options_AfterSelect()
        'dynamically creates pages on the right.
        '---------------------------------------------------------------------------

        '
        'Remove user controls from their container panel:
        '
        ' The pages nulled below are disposed; the graphs page is kept and reused.
        For Each Page As Control In New Control() {UCGenShow, UCGenOther, UCUnitSystem, UCUnitItems, UCUnitCustom, UCDispVisual, UCDispToolbars,
                UCWkspGrid, UCWkspPipe, UCWkspJcts, UCWkspLabels, UCWkspColors, UCWkspOther, UCParamPipeJct, UCParamTypes, UCFileLocation, UCFileBackup, UCWaterhammer, UCSizingPrefs}
            If Page IsNot Nothing Then Page.Dispose()
        Next
        Me.PNL_UserOptionControlFrame.Controls.Clear()
        '
        'Render all child user controls to nothing
        '
        Me.UCGenShow = Nothing
        Me.UCGenOther = Nothing
        Me.UCUnitSystem = Nothing
        Me.UCUnitItems = Nothing
        Me.UCUnitCustom = Nothing

        Me.UCDispVisual = Nothing
        Me.UCDispToolbars = Nothing

        Me.UCWkspGrid = Nothing
        Me.UCWkspPipe = Nothing
        Me.UCWkspJcts = Nothing
        Me.UCWkspLabels = Nothing
        Me.UCWkspColors = Nothing
        Me.UCWkspOther = Nothing

        Me.UCParamPipeJct = Nothing
        Me.UCParamTypes = Nothing

        Me.UCFileLocation = Nothing
        Me.UCFileBackup = Nothing

        Me.UCWaterhammer = Nothing

        Me.UCSizingPrefs = Nothing

    End Sub


    ''' <summary>
    ''' Undoes the session: workspace and general preferences, parameter data, MDI styles and unit
    ''' configuration go back to the values captured in Load.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        Dim IsEqualUnitSystem As Boolean

        '
        'Restore to previous preferences if the user clicks on Cancel
        '
        Call WorkspacePref.CopyMeFrom(Me.CurrentWorkspacePref)
        GeneralPref = Me.CurrentGeneralPref

        '
        'Restore to previous preferences if the user clicks on Cancel Save State
        'and Unit System
        '
        'Arrow - Next block modified 2011-09-06 to fix bug 1021
        Call ParameterData.Initialize()

        'Check to see if units have changed.
        IsEqualUnitSystem = True
        ' Layer parameters are rebuilt only when UnitSystem or SIDefault differs from the snapshot
        ' taken in Load.
        If ParameterData.UnitSystem <> Me.CurrentParamterPref.UnitSystem Then IsEqualUnitSystem = False
        If ParameterData.SIDefault <> Me.CurrentParamterPref.SIDefault Then IsEqualUnitSystem = False

        ParameterData = Me.CurrentParamterPref
        ' This runs after ParameterData holds the snapshot again, so the layer update sees the
        ' restored unit system.
        If Not IsEqualUnitSystem Then Call UpdateAllLayerParametersOnUnitsysChange()

        ' The saved style must be restored before SetStyles applies it.
        FORMMenus.SaveRestoreMDIStyle(True)
        FORMMenus.SetStyles()


        '
        'Restore original unit configurations.
        '
        Call RestoreUnitConfig()

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

        ' Repaints the main window with the restored preferences after the dialog closes.
        FORMMDI.Invalidate()

    End Sub

    ''' <summary>
    ''' Copies every page's values into the global structures. It runs before CheckForUnitProblems,
    ''' so a failed check leaves these values in place.
    ''' </summary>
    Private Sub TransferOptionsToStructures()
        '---------------------------------------------------------------------------
        'Move data from user frames to structures
        '---------------------------------------------------------------------------


        '---------------------------------------------------------------------------
        '   Tab A: General: Show
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_General_Show()

        '---------------------------------------------------------------------------
        '   Tab B: General: Visual Options
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_General_VisualOptions()


        '---------------------------------------------------------------------------
        '   Tab C: General: Other
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_General_Other()


        '---------------------------------------------------------------------------
        '   Tab G: Workspace: Grid
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Workspace_Grid()


        '---------------------------------------------------------------------------
        '   Tab H: Workspace: Pipe & Open Channel Channels
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Workspace_Pipe()


        '---------------------------------------------------------------------------
        '   Tab I: Workspace: Junctions
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Workspace_Jct()


        '---------------------------------------------------------------------------
        '   Tab J: Workspace: Labels
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Workspace_Labels()


        '---------------------------------------------------------------------------
        '   Tab K: Workspace: Colors and Font
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Workspace_ColorsAndFonts()

        '---------------------------------------------------------------------------
        '   Tab K: Workspace: Other
        '---------------------------------------------------------------------------

        Call TransferOptionsToStructures_Workspace_Other()
        '---------------------------------------------------------------------------
        '   Parameters: Pipes and Junctions
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Parameters_PipesAndJcts()
        '---------------------------------------------------------------------------
        '   Parameters: Parameter Types
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Parameters_ParamTypes()

        ' The graph selection is handed over with the other parameter pages.
        Call GraphParameters.CopyData(Me.CurrentGraphParamPref)

        '---------------------------------------------------------------------------
        '   Files: Location
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_File_Locations()

        '---------------------------------------------------------------------------
        '   Files: Auto-backup
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_File_AutoBackup()


        '---------------------------------------------------------------------------
        '   Waterhammer
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Waterhammer()

        '---------------------------------------------------------------------------
        'Sizing Preferences:
        '---------------------------------------------------------------------------
        Call TransferOptionsToStructures_Sizing_Preferences()

    End Sub

    ''' <summary>
    ''' Copies each symbol row of UCWkspOther.GRD_Symbols into WorkspacePref. An unchecked row
    ''' stores a space; a checked row stores the first character of its text cell. UCWkspOther must
    ''' be loaded, because ResetUserControls sets it to Nothing. The row numbers come from
    ''' WorkspacePref, not from the grid.
    ''' </summary>
    Private Sub TransferWorkspaceSymbols()
        Dim RowNbr As Integer

        With WorkspacePref
            '
            'Closed Junction Symbol
            '
            RowNbr = WorkspacePref.ClosedJctSymbolRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .ClosedJctSymbol = " "C
            Else
                .ClosedJctSymbol = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            '
            'Closed Pipe Symbol
            '
            RowNbr = WorkspacePref.ClosedPipeSymbolRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .ClosedPipeSymbol = " "C
            Else
                .ClosedPipeSymbol = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            '
            'Fitting Symbol
            '
            RowNbr = WorkspacePref.FittingRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .PipeFittingSymbol = " "C
            Else
                .PipeFittingSymbol = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            '
            'Transient Exists
            '
            RowNbr = WorkspacePref.TransientExistsRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .TransientExistsSymbol = " "C
            Else
                .TransientExistsSymbol = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            '
            'Transient Spec Conditions
            '
            RowNbr = WorkspacePref.TransientSpecCondRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .TransientSpecialConditionSymbol = " "C
            Else
                .TransientSpecialConditionSymbol = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            '
            'GSC Model
            '
            RowNbr = WorkspacePref.GSCModelRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .GSCVariable = " "C
            Else
                .GSCVariable = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            '
            'Goal Seek Conditions
            '
            RowNbr = WorkspacePref.GoalSeekConditionRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .GSCGoal = " "C
            Else
                .GSCGoal = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            RowNbr = WorkspacePref.InflowRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .InflowSymbol = " "C
            Else
                .InflowSymbol = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

            RowNbr = WorkspacePref.OutflowRow
            If UCWkspOther.GRD_Symbols.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNbr, CLMN_CHECK) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                .OutflowSymbol = " "C
            Else
                .OutflowSymbol = CChar(UCWkspOther.GRD_Symbols.TextMatrix(RowNbr, CLMN_CHARTER))
            End If

        End With

    End Sub


    ''' <summary>
    ''' Order matters here. The optional clear of outputs comes first, then the transfer to globals,
    ''' then the unit check, then the INI writes and the network rebuild. A failed step exits before
    ''' the later ones run.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        '---------------------------------------------------------------------------
        'Move changes from charm to globals
        '---------------------------------------------------------------------------
        '
        '  CHECK FOR CHANGES AFFECTING CALCULATIONS IN FORMGRAPHDATA LISTS. (8/6/02)
        '

        '3/4/2008 - BUG 4764.
        If Me.CalculationDependentOptionChanged Then

            'Instead of updating the networks, simply clear the projects before making the change.
            Dim blnCancelChange As Boolean

            Call ClearOutputWindows(False, True, True, blnCancelChange, False)

            ' A declined clear leaves before any page value is copied, so the globals stay
            ' unchanged and the dialog stays open.
            If blnCancelChange Then Exit Sub

        End If

        Call TransferOptionsToStructures()

        ' On a unit problem the dialog stays open, but TransferOptionsToStructures has already
        ' written the page values into the globals. Output windows may also already be cleared.
        If CheckForUnitProblems() Then Exit Sub

        ' The key saved here is what Load searches for to reopen this page. It is saved only when
        ' a node is selected, and that node needs a Tag.
        If Not TVW_Options.SelectedNode Is Nothing Then LastUserOptionSelected = TVW_Options.SelectedNode.Tag.ToString

        ' Preferences reach the INI only after the unit check passes.
        Call Write_INI_GeneralPref()
        Call Write_INI_VisualStyle()

        Call GraphParameters.CopyData(Me.CurrentGraphParamPref)

        Call FORMMDI.MNU_OptionsHighlight(False)

        Call FORMMDI.MNU_OptionsHighlight(False)


        'Force network to be recomputed every time with new options. (01/02/02)
        Call FORMGraphData.Init()
        Call FORMGraphData.ReInit(False)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()


        ' Repaints the main window so the new workspace options show at once.
        FORMMDI.Invalidate()

        'arrow. 2014.02.05.  bug 5578
        Select Case GeneralPref.NFPAAccessMode
            Case NFPAmodeEnum.NFPAmodeUnavailable, NFPAmodeEnum.NFPAmodeIgnore
                FORMMDI.NFPAMode = NFPAmodeEnum.NFPAmodeIgnore
            Case NFPAmodeEnum.NFPAmodeExhaustive
                FORMMDI.NFPAMode = NFPAmodeEnum.NFPAmodeExhaustive
            Case NFPAmodeEnum.NFPAmodeQuickEasy
                FORMMDI.NFPAMode = NFPAmodeEnum.NFPAmodeQuickEasy
        End Select
    End Sub
    '--------------------------------------------------------------------------------------
    '   Expand the tree:
    '--------------------------------------------------------------------------------------
    Private Sub BTN_ExpandTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ExpandTree.Click

        If EXE_Mode Then On Error GoTo 0

        Call CommonControls.ExpandEntireTree(True, Me.TVW_Options)

    End Sub

    Private Sub BTN_ExpandNode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ExpandNode.Click

        If EXE_Mode Then On Error GoTo 0

        Call CommonControls.ExpandTreeView(True, Me.TVW_Options)

    End Sub

    Private Sub BTN_CollapseTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CollapseTree.Click

        If EXE_Mode Then On Error GoTo 0

        Call CommonControls.ExpandEntireTree(False, Me.TVW_Options)

    End Sub

End Class
