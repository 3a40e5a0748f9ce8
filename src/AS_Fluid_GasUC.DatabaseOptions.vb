' Reconfigures the fluid panel of this user control for whichever property database the user
' picks, and handles several smaller controls on the same panel. For each database, a radio
' handler clears the project fluid tree, reloads the available fluid list from a numbered source,
' and shows, hides, enables or disables the buttons and property controls that database supports.
' The database handlers act only when their own button becomes checked, so the event fired by the
' button being unchecked changes nothing. They share the flags EXE_Mode, LoadFlag, ChempakStatus
' and LastDatabaseChoice with the rest of the class. Option Compare Text makes every string
' comparison in the file case-insensitive, including the Select Case on menu item names.
Option Compare Text
Imports System.Text
Partial Class AS_Fluid_GasUC
    Inherits System.Windows.Forms.UserControl

    Private Enum formusageEnum
        formusageSystemProperties = 1
        formusagePipeProperties = 2

    End Enum


    ''' <summary>
    ''' Sets up the panel for list source 1 with the equation of state, enthalpy model and Z
    ''' controls shown and the alias controls hidden. When EXE_Mode is set, On Error Resume Next
    ''' lets the remaining steps run even if one of them fails.
    ''' </summary>
    Private Sub OPT_Database_AFTStandard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Database_AFTStandard.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If OPT_Database_AFTStandard.Checked Then
            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False
            BTN_EditMixture.Enabled = False
            BTN_LoadFromFile.Enabled = False
            BTN_AddToDatabase.Enabled = False


            LVW_AvailableFluids.Visible = True
            BTN_CreateMixture.Visible = True
            BTN_Add.Visible = True
            BTN_Search.Visible = False


            ' The tree is cleared before the list is reloaded so that fluids picked under the
            ' previous database do not stay in the project.
            TVW_ProjectFluids.Nodes.Clear()
            LoadFluidsIntoList(1, LVW_AvailableFluids, False, False)
            OPT_PropertyAccuracy_Standard.Checked = True
            OPT_SonicAccuracy_Standard.Checked = True

            ' The Standard options are checked before their frames are disabled, which locks this
            ' database to standard property and sonic accuracy.
            EnableControlsInContainer(Nothing, FRM_PropertyAccuracy, False, False, True)
            EnableControlsInContainer(Nothing, FRM_SonicAccuracy, False, False, True)
            EnableControlsInContainer(Nothing, FRM_MixFractionBasis, False, False, True)
            LBL_EqnofState.Visible = True
            CMB_EquationOfState.Visible = True
            LBL_EnthalpyModel.Visible = True
            CMB_EnthalpyModel.Visible = True
            LBL_Z.Visible = True
            TXT_Z.Visible = True
            BTN_EditFluids.Enabled = True


            BTN_AddToDatabase.Enabled = False
            LBL_Alias.Visible = False
            TXT_Alias.Visible = False
            BTN_ResetAlias.Visible = False
            TXT_Alias.Text = ""
            BTN_CreateMixture.Enabled = False
            LoadArrowFluidCombos()

        End If


    End Sub
    ''' <summary>
    ''' Skips the available-fluid list and puts one fixed steam entry straight into the project
    ''' tree, with the alias controls shown and the equation-of-state controls hidden.
    ''' </summary>
    Private Sub OPT_Database_ASME_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Database_ASME.CheckedChanged
        Dim aNode As TreeNode

        If EXE_Mode Then On Error Resume Next

        If OPT_Database_ASME.Checked Then

            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False
            BTN_EditMixture.Enabled = False
            BTN_LoadFromFile.Enabled = False
            BTN_AddToDatabase.Enabled = False


            LVW_AvailableFluids.Visible = True
            BTN_CreateMixture.Visible = True
            BTN_Add.Visible = True
            BTN_Search.Visible = False


            TVW_ProjectFluids.Nodes.Clear()

            ' The tree holds exactly one root node for this database, so the RefProp handler's
            ' warning, which needs more than one node, is never raised when leaving it.
            aNode = AddNodeToTreeView(TVW_ProjectFluids, "", "n1", "ASME '97 Steam", -1, Nothing)

            ' This overrides the Visible = True set a few lines above, so the list ends up hidden.
            LVW_AvailableFluids.Visible = False
            OPT_PropertyAccuracy_Standard.Checked = True
            OPT_SonicAccuracy_Standard.Checked = True

            EnableControlsInContainer(Nothing, FRM_PropertyAccuracy, False, False, True)
            EnableControlsInContainer(Nothing, FRM_SonicAccuracy, False, False, True)
            EnableControlsInContainer(Nothing, FRM_MixFractionBasis, False, False, True)

            LBL_EqnofState.Visible = False
            CMB_EquationOfState.Visible = False
            LBL_EnthalpyModel.Visible = False
            CMB_EnthalpyModel.Visible = False
            LBL_Z.Visible = False
            TXT_Z.Visible = False

            BTN_EditFluids.Enabled = False


            BTN_AddToDatabase.Enabled = False
            LBL_Alias.Visible = True
            TXT_Alias.Visible = True
            BTN_ResetAlias.Visible = True

            TXT_Alias.Text = ""
            ' These overrides leave Create Mixture and Add hidden, because the steam entry is
            ' already the only project fluid.
            BTN_CreateMixture.Visible = False
            BTN_Add.Visible = False


        End If

    End Sub

    ''' <summary>
    ''' Shows a "looking" label while Chempak availability is checked, then enables buttons
    ''' according to ChempakStatus and loads list source 2. Debug lines are written only when
    ''' GeneralDebugFlag equals gendebugCPLoad.
    ''' </summary>
    Private Sub OPT_Database_Chempak_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Database_Chempak.CheckedChanged


        If EXE_Mode Then On Error Resume Next
        Dim msg As String
        Dim title As String


        If OPT_Database_Chempak.Checked Then

            If (GeneralDebugFlag = gendebugEnum.gendebugCPLoad) Then
                msg = "CP option clicked"
                Call WriteDebugLineToFile(msg, 0, "", 8, 0, False)
            End If

            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False
            BTN_EditMixture.Enabled = False
            BTN_LoadFromFile.Enabled = False
            BTN_AddToDatabase.Enabled = False


            LVW_AvailableFluids.Visible = True
            BTN_CreateMixture.Visible = True
            BTN_Add.Visible = True
            BTN_Search.Visible = False
            LBL_Looking.Visible = True
            ' DoEvents lets the label paint before the availability check runs, so the user sees
            ' it while the check is in progress.
            System.Windows.Forms.Application.DoEvents()

            If (GeneralDebugFlag = gendebugEnum.gendebugCPLoad) Then
                title = "Calling CheckChempakAvailability"
                Call WriteDebugLineToFile(title, 0, "", 8, 0, False)
            End If
            RightsManagement_Mod.CheckChempakAvailability()

            LBL_Looking.Visible = False
            If (GeneralDebugFlag = gendebugEnum.gendebugCPLoad) Then
                msg = "Back from CheckChempakAvailability"
                Call WriteDebugLineToFile(msg, 0, "", 8, 0, False)
            End If

            ' A status of 0 turns off Add along with the mixture and file buttons. Any other value
            ' enables Create Mixture and Load From File, and Add stays enabled from the earlier
            ' step.
            If ChempakStatus = 0 Then
                BTN_Add.Enabled = False
                BTN_CreateMixture.Enabled = False
                BTN_EditMixture.Enabled = False
                BTN_LoadFromFile.Enabled = False
            Else
                BTN_CreateMixture.Enabled = True
                BTN_LoadFromFile.Enabled = True

            End If
            If (GeneralDebugFlag = gendebugEnum.gendebugCPLoad) Then
                title = "Calling from LoadFluidsIntoList"
                Call WriteDebugLineToFile(title, 0, "", 8, 0, False)
            End If
            TVW_ProjectFluids.Nodes.Clear()
            LoadFluidsIntoList(2, LVW_AvailableFluids, False, False)
            If (GeneralDebugFlag = gendebugEnum.gendebugCPLoad) Then
                msg = "Back from LoadFluidsIntoList"
                Call WriteDebugLineToFile(msg, 0, "", 8, 0, False)
            End If
            ' Unlike the other databases, the accuracy and mix-fraction frames are enabled here
            ' and the accuracy options are not reset to Standard.
            EnableControlsInContainer(Nothing, FRM_PropertyAccuracy, True, False, True)
            EnableControlsInContainer(Nothing, FRM_SonicAccuracy, True, False, True)
            EnableControlsInContainer(Nothing, FRM_MixFractionBasis, True, False, True)
            LBL_EqnofState.Visible = False
            CMB_EquationOfState.Visible = False
            LBL_EnthalpyModel.Visible = False
            CMB_EnthalpyModel.Visible = False
            LBL_Z.Visible = False
            TXT_Z.Visible = False
            BTN_EditFluids.Enabled = False
            BTN_AddToDatabase.Enabled = False
            LBL_Alias.Visible = True
            TXT_Alias.Visible = True
            BTN_ResetAlias.Visible = True
            TXT_Alias.Text = ""
            ' This overrides the earlier Visible = False, so Search is shown for this database.
            BTN_Search.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Taking the ratio from the database empties and disables the user text box and enables the
    ''' gamma accuracy frame. The User option's handler below does the reverse. Neither handler
    ''' tests Checked, so each runs on both state changes of its button.
    ''' </summary>
    Private Sub OPT_SpecificHeatRatioSource_Database_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_SpecificHeatRatioSource_Database.CheckedChanged
        LBL_SpecificHeatRatio.Enabled = False
        TXT_SpecificHeatRatio.Text = ""
        EnableTextBox(TXT_SpecificHeatRatio, False, False, False)


        EnableControlsInContainer(Nothing, FRM_GammaAccuracy, True, False, True)

    End Sub

    Private Sub OPT_SpecificHeatRatioSource_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_SpecificHeatRatioSource_User.CheckedChanged
        LBL_SpecificHeatRatio.Enabled = True
        EnableTextBox(TXT_SpecificHeatRatio, True, False, False)

        EnableControlsInContainer(Nothing, FRM_GammaAccuracy, False, False, True)
        ' Focus moves to the text box only outside loading, and only if the box is visible and
        ' enabled, so loading saved data does not move focus.
        If (LoadFlag) = False Then
            With TXT_SpecificHeatRatio
                If .Visible And .Enabled Then .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' The ampersand in the label text marks G as the keyboard access key for the label.
    ''' </summary>
    Private Sub OPT_AccerelerationType_Gravitational_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AccerelerationType_Gravitational.CheckedChanged
        LBL_Gravity.Text = "&Gravitational Acceleration (g's):"
        LBL_AccelerationComment.Text = "With the gravitational acceleration option, all junction elevations are vertical with respect to the direction of the gravity force."


    End Sub

    ''' <summary>
    ''' Relabels the same input as a rotation rate, so the value's meaning depends on which
    ''' acceleration option is checked.
    ''' </summary>
    Private Sub OPT_AccerelerationType_Rotational_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AccerelerationType_Rotational.CheckedChanged
        LBL_Gravity.Text = "&Rotation Rate (rpm):"
        LBL_AccelerationComment.Text = "With the rotational option, all junction elevations are the radial distance with respect to the rotation centerline, and gravity effects are ignored."

    End Sub

    ''' <summary>
    ''' Copies system property data from the parent scenario into the current scenario, picking the
    ''' block from the clicked menu item, then clears the tree and reloads so the copied values
    ''' appear. An item that matches no case copies nothing, but the reload still runs.
    ''' </summary>
    Private Sub cmData_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmData.ItemClicked
        Me.Cursor = Cursors.WaitCursor
        Select Case e.ClickedItem.Name
            Case mFluidData.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(CInt(SystemPropertiesDataBlock.Fluid))
            Case mSystemData.Name()
                ' The System item passes the literal 3, not a member of SystemPropertiesDataBlock.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(3)
            Case mAllData.Name()
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(CInt(SystemPropertiesDataBlock.All))
        End Select
        TVW_ProjectFluids.Nodes.Clear()
        Call Load_SystemData()
        Me.Cursor = Cursors.Default
    End Sub



    ''' <summary>
    ''' Warns before a database switch discards a project tree with more than one root node.
    ''' Answering No restores Chempak silently; otherwise it loads list source 6 and records 6 in
    ''' LastDatabaseChoice.
    ''' </summary>
    Private Sub OPT_Database_RefProp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Database_RefProp.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        Dim msg As String
        Dim ansr As System.Windows.Forms.DialogResult
        If OPT_Database_RefProp.Checked Then
            ' Only root nodes are counted. For example, a two-fluid mixture gives Count = 2 and
            ' raises the prompt, while the single ASME steam node gives 1 and does not. The prompt
            ' is skipped entirely while LoadFlag is set.
            If TVW_ProjectFluids.Nodes.Count > 1 And (LoadFlag = False) Then


                msg = "If you switch databases the mixture information will be lost. Do you still want to change databases?"
                ' Button2 makes No the default, so pressing Enter keeps the current database.
                ansr = ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
                If ansr = DialogResult.No Then

                    ' Answering No checks Chempak again (of the other databases, the only one whose
                    ' tree holds more than one fluid) with its CheckedChanged handler held off, so
                    ' the panel and the mixture in the project tree stay as they were.
                    RemoveHandler OPT_Database_Chempak.CheckedChanged, AddressOf OPT_Database_Chempak_CheckedChanged
                    OPT_Database_Chempak.Checked = True
                    AddHandler OPT_Database_Chempak.CheckedChanged, AddressOf OPT_Database_Chempak_CheckedChanged
                    If OPT_Database_Chempak.Enabled And OPT_Database_Chempak.Visible Then OPT_Database_Chempak.Focus()
                    Exit Sub
                End If
            End If

            CMB_EquationOfState.Visible = False
            CMB_EnthalpyModel.Visible = False
            LBL_EnthalpyModel.Visible = False
            LBL_EqnofState.Visible = False
            TXT_Z.Visible = False

            BTN_ResetAlias.Visible = True
            LBL_Alias.Visible = True
            TXT_Alias.Visible = True
            BTN_EditMixture.Enabled = True
            BTN_EditFluids.Enabled = True
            BTN_AddToDatabase.Enabled = True

            BTN_Add.Visible = True
            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False
            TXT_Alias.Text = ""
            LVW_AvailableFluids.Visible = True
            LVW_AvailableFluids.Enabled = True
            LVW_AvailableFluids.Items.Clear()

            TVW_ProjectFluids.Nodes.Clear()
            BTN_Search.Visible = True
            BTN_CreateMixture.Visible = True
            ' The tree was cleared just above, so Count is 0 here and Create Mixture is always
            ' enabled.
            If TVW_ProjectFluids.Nodes.Count = 0 Then
                BTN_CreateMixture.Enabled = True
            Else
                BTN_CreateMixture.Enabled = False
            End If

            LoadFluidsIntoList(6, LVW_AvailableFluids, False, False)
            ' This overrides the earlier Enabled = True, so Edit Fluids ends up disabled for this
            ' database.
            BTN_EditFluids.Enabled = False


            EnableControlsInContainer(Nothing, FRM_SonicAccuracy, False, False, True)
            EnableControlsInContainer(Nothing, FRM_PropertyAccuracy, False, False, True)
            OPT_PropertyAccuracy_Standard.Checked = True
            OPT_SonicAccuracy_Standard.Checked = True

            ' Only the mix-fraction basis frame stays editable. Property and sonic accuracy are
            ' locked to Standard by the disable-then-check steps above.
            EnableControlsInContainer(Nothing, FRM_MixFractionBasis, True, False, True)


            ' Of the database handlers in this file, only this one records its choice in
            ' LastDatabaseChoice.
            LastDatabaseChoice = 6
        End If

    End Sub

    ''' <summary>
    ''' Matches the AFTStandard setup except that Create Mixture is hidden and LoadFluidsIntoList
    ''' gets True as its last argument.
    ''' </summary>
    Private Sub OPT_Database_UserLib_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Database_UserLib.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If OPT_Database_UserLib.Checked Then
            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False
            BTN_EditMixture.Enabled = False
            BTN_LoadFromFile.Enabled = False
            BTN_AddToDatabase.Enabled = False


            LVW_AvailableFluids.Visible = True
            BTN_CreateMixture.Visible = False
            BTN_Add.Visible = True
            BTN_Search.Visible = False


            TVW_ProjectFluids.Nodes.Clear()
            LoadFluidsIntoList(1, LVW_AvailableFluids, False, True)
            OPT_PropertyAccuracy_Standard.Checked = True
            OPT_SonicAccuracy_Standard.Checked = True

            EnableControlsInContainer(Nothing, FRM_PropertyAccuracy, False, False, True)
            EnableControlsInContainer(Nothing, FRM_SonicAccuracy, False, False, True)
            EnableControlsInContainer(Nothing, FRM_MixFractionBasis, False, False, True)
            LBL_EqnofState.Visible = True
            CMB_EquationOfState.Visible = True
            LBL_EnthalpyModel.Visible = True
            CMB_EnthalpyModel.Visible = True
            LBL_Z.Visible = True
            TXT_Z.Visible = True
            BTN_EditFluids.Enabled = True


            BTN_AddToDatabase.Enabled = False
            LBL_Alias.Visible = False
            TXT_Alias.Visible = False
            BTN_ResetAlias.Visible = False
            TXT_Alias.Text = ""
            BTN_CreateMixture.Enabled = False
            LoadArrowFluidCombos()

        End If

    End Sub

    ''' <summary>
    ''' The two AppendLine calls end the first sentence and then leave one blank line before the
    ''' second paragraph. The message box is shown with no owner and is tied to the
    ''' FluidAccuracySettings help topic.
    ''' </summary>
    Private Sub BTN_AccuracyHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AccuracyHelp.Click
        Dim sb As StringBuilder

        sb = New StringBuilder
        sb.Append("High accuracy options will provide results closer to physical reality, but may result in substantially longer runtimes (up to 10x for high Sonic Velocity Accuracy).")
        sb.AppendLine()
        sb.AppendLine()
        sb.Append("Please consult the Help System for detailed information on these accuracy settings and Standard/High accuracy modes for each type.")
        ShowMessage(sb, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing, HelpSource.HelpEnum.FluidAccuracySettings, MessageBoxDefaultButton.Button1, "Fluid Accuracy Settings Help")

    End Sub

    ''' <summary>
    ''' Unchecking collapses the accuracy frame to 22 pixels, leaving only its header, and checking
    ''' expands it back to 221 pixels to show the options.
    ''' </summary>
    Private Sub CHK_FluidAccuracySettings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_FluidAccuracySettings.CheckedChanged


        If CHK_FluidAccuracySettings.Checked Then
            FRM_Accuracy.Height = 221
        Else
            FRM_Accuracy.Height = 22
        End If

    End Sub

    ''' <summary>
    ''' Selects the fluid tab before hiding the system tab, so the selection never rests on a hidden
    ''' tab.
    ''' </summary>
    Friend Sub SetupFluidForAnalysisSetupForm()
        SSTab.SelectedTab = SSTab_FluidData
        SSTab_FluidData.TabVisible = True
        SSTab_SystemData.TabVisible = False
    End Sub

    ''' <summary>
    ''' Shows only the system tab, hides Edit Fluids and moves Same As Parent into its place, then
    ''' gives the tab control a fixed 435 by 415 size.
    ''' </summary>
    Friend Sub SetupEnvironmentalPropertiesForAnalysisSetupForm()
        SSTab.SelectedTab = SSTab_SystemData
        SSTab_FluidData.TabVisible = False
        SSTab_SystemData.TabVisible = True

        BTN_EditFluids.Visible = False
        BTN_SameAsParent.Left = BTN_EditFluids.Left
        SSTab.Width = 435
        SSTab.Height = 415

    End Sub

    ''' <summary>
    ''' The cmData handler passes members of this enum to SetSysPropsSameAsParent_Arrow through
    ''' CInt. EnvironmentalProperties is not used there.
    ''' </summary>
    Friend Enum SystemPropertiesDataBlock As Integer
        All = 0
        Fluid = 1
        EnvironmentalProperties = 2
    End Enum

End Class
