Option Strict On

Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports DevExpress.xtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports CodeBase.OptimizationHDMIntegration
Imports DevExpress.Office.DrawingML
Imports DevExpress.XtraEditors.ModifyKeysForm
Imports DevExpress.XtraEditors
Imports DevExpress.ClipboardSource.SpreadsheetML

Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents TBS_DatabaseObjectType As TabControl
    Public WithEvents GRD_DBAssignments As RENVEVIAGrid
    Public WithEvents GRD_DBModify As RENVEVIAGrid
    Public WithEvents OPT_SetDBModify_All As RadioButton
    Public WithEvents OPT_SetDBModify_CollapseAll As RadioButton
    Friend WithEvents AftPanel1 As AFTPanel
    Public WithEvents BTN_AddEDB As Button
    Public WithEvents BTN_DBManager As Button
    Public WithEvents BTN_AddCDB As Button

    Private Sub SetOptButtonIconImages()

        ' The order of adding sets image indexes 0 to 3, which the TabPages.Add calls below rely
        ' on. Reordering these lines swaps the tab icons.
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PipeParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PumpParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_ControlValveParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_GeneralJunctionParameters)

    End Sub

    Private Sub SizingCostDatabaseUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Stays True until the end of Load so handlers called during setup can tell they run
        ' inside the load.
        LoadFlag = True

        PNL_AssignDB.Visible = False
        PNL_ModifyDB.Visible = False

        ' Initialize tabpage placement
        Dim ParentTabCtrlWidth As Integer = 10
        ' Counts the absent tabs that come before the most recent type's tab. The width starts at
        ' 10 and grows by each added tab's width, so all four tabs give 10+61+98+106+122 = 397.
        Dim NrMissingTabs As Integer = 0

        CommonControls.SetFonts(Me)

        ' Initialize form scaleable objects
        Me.TT_DisableInfo.Active = False


        'Formatting objects for lock functionality, Should be in same format, just looks unique
        If OptimizationData.PanelLockStatus(PanelTypeEnum.costDB) Then
            CHK_Lock.Checked = True
        Else
            ' Setting Checked raises CheckedChanged only when the value changes. The handler is
            ' called directly so the unlocked formatting is still applied.
            CHK_Lock_CheckedChanged(Nothing, Nothing)
        End If

        FORMSizingPanel.SetNavBarLockText(OptimizationData.PanelLockStatus(PanelTypeEnum.costDB))

        With Me.TBS_DatabaseObjectType
            'Clear default tabpages
            .TabPages.Clear()
            ' Set the tabappearance to buttons
            .Appearance = TabAppearance.Buttons

            ' Set the button icons
            Call SetOptButtonIconImages()

            ' Assign image list
            .ImageList = OptimizationButtonIcons

            ' Populate dBase Object TabPages
            If ApplicableObjectsExist(dbObjectTypeEnum.dbPipes) Then
                ' Pipes Tab Page
                ParentTabCtrlWidth = ParentTabCtrlWidth + 61

                .TabPages.Add("TAB_Pipes", "Pipes", 0)
                .TabPages("TAB_Pipes").ToolTipText = "Pipe Cost Parameters"

            Else
                ' Pipes is type 0, so a missing Pipes tab shifts the selected index only when the
                ' most recent type lies after it. For example, most recent type 2 with no pipes
                ' gives SelectedIndex 1.
                If FORMSizingPanel.mostRecentCostDBObjectType > 0 Then NrMissingTabs += 1
            End If

            If ApplicableObjectsExist(dbObjectTypeEnum.dbPumps) Then

                ' Pumps Tab Page
                ParentTabCtrlWidth = ParentTabCtrlWidth + 98

                .TabPages.Add("TAB_Pumps", "Comp./Fans", 1)
                .TabPages("TAB_Pumps").ToolTipText = "Compressor/Fan Cost Parameters"

            Else
                If FORMSizingPanel.mostRecentCostDBObjectType > 1 Then NrMissingTabs += 1
            End If

            If ApplicableObjectsExist(dbObjectTypeEnum.dbCVs) Then
                ' Control Valves Tab Page
                ParentTabCtrlWidth = ParentTabCtrlWidth + 106

                .TabPages.Add("TAB_ControlValves", "Control Valves", 2)
                .TabPages("TAB_ControlValves").ToolTipText = "Control Valve Cost Parameters"

            Else
                If FORMSizingPanel.mostRecentCostDBObjectType > 2 Then NrMissingTabs += 1
            End If

            ' No count is kept here because General Junctions is the last tab, so its absence
            ' never shifts an earlier tab's index.
            If ApplicableObjectsExist(dbObjectTypeEnum.dbJcts) Then
                ' General Junctions Tab Page
                ParentTabCtrlWidth = ParentTabCtrlWidth + 122

                .TabPages.Add("TAB_GeneralJunctions", "General Junctions", 3)
                .TabPages("TAB_GeneralJunctions").ToolTipText = "General Junction Cost Parameters"

            End If

            ' Set wdith of TabControl
            .Width = ParentTabCtrlWidth

            ' Align check box to top right of tabcontrol
            CHK_Lock.Left = .Right

            If .TabCount = 0 Then

                Me.MinimizeModifyGrid = False

                ' No cost params can be assigned
                PNL_AssignDB.Caption = "To start assigning cost libraries, place an object on the workspace and include it in the cost report on the 'Size/Cost Assignments' panel."

                noObjsFlag = True

                ' Set panel to collapsed state
                PNL_AssignDB.IsExpanded = False
                ' Disabled as well as collapsed so the user cannot expand an empty panel.
                PNL_AssignDB.Enabled = False

                ' Remove graphics from xpand panel as there are no items to show
                PNL_AssignDB.ExpandedImage = Nothing
                PNL_AssignDB.CollapsedImage = Nothing

                ' Turn off grid and modify panel
                GRD_DBAssignments.Visible = False
                PNL_ModifyDB.Visible = False

                ' Change duration and mulitplier buttons to invisible
                Me.BTN_DurationUnits.Visible = False
                Me.BTN_MultipliersUnits.Visible = False

                ' Make assign panel visible
                PNL_AssignDB.Visible = True

                ' Exit the sub format code
                LoadFlag = False
                Exit Sub

            Else
                ' Set the selected tab to the current workspace Object

                .SelectedIndex = CInt(FORMSizingPanel.mostRecentCostDBObjectType) - NrMissingTabs

                selectedTab = CType(.SelectedIndex, dbObjectTypeEnum)

                ' Setting SelectedIndex to the value it already holds raises no event, so the
                ' handler is called directly to fill the grids for the first tab.
                Call TBS_DatabaseObjectType_SelectedIndexChanged(Me.TBS_DatabaseObjectType, Nothing)

            End If

            ' --------------------------------------------------

        End With

        Me.BTN_AddCDB.Image = My.Resources.aft16_Database_Tick
        Me.BTN_AddEDB.Image = My.Resources.OptSumry_EnergyCost
        Me.BTN_DBManager.Image = My.Resources.aft16_Database_Options

        ' Matches the SplitPosition of 200 set below.
        previousSplitterPosition = 200

        ' Buttons for duration units and multipliers
        Me.BTN_DurationUnits.Visible = False 'we shouldn't need to able to edit the duration units after running the simulation
        Me.BTN_MultipliersUnits.Image = My.Resources.aft16_settings

        ' When minimized, the modify panel is collapsed instead and keeps its splitter position.
        If MinimizeModifyGrid Then
            PNL_ModifyDB.IsExpanded = False
        Else
            SPL.SplitPosition = 200
        End If

        ' Runs after the grids and buttons are set up so the lock state applies to their final
        ' state.
        Call LockStatusChanged()

        ' Set the assign panel and modfiy table to visible
        PNL_AssignDB.Visible = True

        ' Stays hidden when minimized, matching the collapsed state set above.
        If Not MinimizeModifyGrid Then PNL_ModifyDB.Visible = True

        ' Bold the two labels
        PNL_AssignDB.Command.Font = New System.Drawing.Font(PNL_AssignDB.Command.Font.Name, PNL_AssignDB.Command.Font.Size, FontStyle.Bold)
        ' A new Font is built because Font properties are read-only. Only the style changes to
        ' bold; name and size are kept.
        PNL_ModifyDB.Command.Font = New System.Drawing.Font(PNL_ModifyDB.Command.Font.Name, PNL_ModifyDB.Command.Font.Size, FontStyle.Bold)

        LoadFlag = False

    End Sub

End Class
