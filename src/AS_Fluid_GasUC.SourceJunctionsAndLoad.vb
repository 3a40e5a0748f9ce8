' Lets the user pick and manage project fluids and fluid settings, keeps every junction's fluid
' name in step with the project fluid list, and fills the controls from SystemData when the
' control loads. The Load handler hides the control, applies styles and units, then calls
' Load_SystemData. Load_SystemData takes a snapshot of SystemData into SaveSystemData and copies
' its values into the controls while LoadFlag is True. The CMB_EquationOfState handler checks
' LoadFlag so that loading does not move focus or overwrite TXT_Z. ChangeAllSourceJunctions walks
' JctObj from 1 to MaxJctIndex, rewrites fluid names by the project fluid count, and then updates
' the model's defined status.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RENVEVIA

Partial Friend Class AS_Fluid_GasUC
    Inherits System.Windows.Forms.UserControl

    Private Sub BTN_SameAsParent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click
        ' Opens cmData just below the clicked button: x offset 0 and y offset equal to the
        ' button's height, relative to the button.
        cmData.Show(eventSender, 0, CType(eventSender, Button).Height)
    End Sub

    Private Sub BTN_Search_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Search.Click
        ' Errors are skipped only in EXE_Mode; in other modes they propagate. Focus then moves to
        ' the list so the results can be browsed at once.
        If EXE_Mode Then On Error Resume Next
        SearchChempak(LVW_AvailableFluids)
        LVW_AvailableFluids.Focus()

    End Sub

    Private Sub BTN_Remove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Remove.Click
        Dim ans As String
        Dim Response As DialogResult
        If (TVW_ProjectFluids.SelectedNode Is Nothing) Then
            ans = "No fluid is selected. Cannot remove."
            ShowMessage(ans, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
        Else
            ans = "Delete " & TVW_ProjectFluids.SelectedNode.Text & " from model?"
            ' Button2 (No) is the default, so pressing Enter on the prompt keeps the fluid.
            Response = ShowMessage(ans, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2)
            If Response = Windows.Forms.DialogResult.Yes Then
                RemoveFluid()
                ' Both buttons act on the selected node, which was just removed, so they are
                ' switched off.
                BTN_Remove.Enabled = False
                BTN_AddToDatabase.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rewrites junction fluid names by the number of project fluids. With none, every junction
    ''' gets "None" and is marked undefined. With two or more, only names that are set but no longer
    ''' available become "None". With exactly one, the expected name is built and the junctions are
    ''' scanned for a mismatch, which can lead to a prompt. The defined status of the model is set
    ''' last.
    ''' </summary>
    Private Sub ChangeAllSourceJunctions()
        Dim CurrentFluid As String
        Dim Response As DialogResult
        Dim ConfirmMsg As String
        Dim MadeChanges As Boolean
        Dim JctCount As Integer
        Dim SetDefined As Integer
        Dim Index As Integer
        Dim ReturnFlag As Boolean
        MadeChanges = False
        Select Case SystemData.NumberOfProjectFluids
            Case 0
                CurrentFluid = "None"
                MadeChanges = True
                ' Every junction is cleared, whatever its type; Defined is set False even for
                ' types that have no fluid name in the list below.
                For Index = 1 To MaxJctIndex
                    With JctObj(Index)
                        .Defined = False
                        ' Expansion, contraction and orifice junctions keep their fluid name on
                        ' the JBranch member, so they share one case with branches.
                        Select Case .JctType
                            Case eModel.JTank
                                .JTank.FluidName = CurrentFluid
                            Case eModel.JFlowKnown
                                .JFlowKnown.FluidName = CurrentFluid
                            Case eModel.JBranch, eModel.JExpansion, eModel.JContraction, eModel.JOrifice
                                .JBranch.FluidName = CurrentFluid
                            Case eModel.JPresKnown
                                .JPresKnown.FluidName = CurrentFluid
                        End Select
                    End With
                Next Index
            ' CurrentFluid is never assigned in this branch, so the final status step depends on
            ' how EmptyString treats that unset string as well as on MadeChanges.
            Case Is >= 2
                '2 or more fluids in project
                For Index = 1 To MaxJctIndex
                    With JctObj(Index)
                        Select Case .JctType
                            Case eModel.JTank
                                ' Empty names are left as they are; only a set name that
                                ' FluidAvailable rejects is reset. Double parentheses pass a copy,
                                ' so the callee can't write back into the field.
                                If Not (EmptyString((.JTank.FluidName))) And Not (FluidAvailable((.JTank.FluidName))) Then
                                    .JTank.FluidName = "None"
                                    MadeChanges = True
                                    ' SetDefined is never assigned, so it is passed as 0, and it
                                    ' is passed as a copy; the return value is ignored.
                                    JctObj(Index).IsJctDefined((SetDefined), True)
                                End If
                            Case eModel.JFlowKnown
                                If Not (EmptyString((.JFlowKnown.FluidName))) And Not (FluidAvailable((.JFlowKnown.FluidName))) Then
                                    .JFlowKnown.FluidName = "None"
                                    MadeChanges = True
                                    JctObj(Index).IsJctDefined((SetDefined), True)
                                End If
                            Case eModel.JBranch, eModel.JExpansion, eModel.JContraction, eModel.JOrifice
                                If Not (EmptyString((.JBranch.FluidName))) And Not (FluidAvailable((.JBranch.FluidName))) Then
                                    .JBranch.FluidName = "None"
                                    MadeChanges = True
                                    JctObj(Index).IsJctDefined((SetDefined), True)
                                End If
                            Case eModel.JPresKnown
                                If Not (EmptyString((.JPresKnown.FluidName))) And Not (FluidAvailable((.JPresKnown.FluidName))) Then
                                    .JPresKnown.FluidName = "None"
                                    MadeChanges = True
                                    JctObj(Index).IsJctDefined((SetDefined), True)
                                End If
                        End Select
                    End With
                Next Index
            Case 1
                ' Make sure the junctions that use the project fluid are updated
                If OPT_Database_Chempak.Checked Or OPT_Database_RefProp.Checked Then
                    If SystemData.ProjectFluid(1).CPMixtureNumber = 0 Then
                        ' Single fluid
                        CurrentFluid = SystemData.ProjectFluid(1).FluidName
                    Else
                        ' Mixture
                        CurrentFluid = SystemData.ProjectFluid(1).FluidName & " (mixture)"
                    End If
                Else
                    CurrentFluid = SystemData.ProjectFluid(1).FluidName
                End If
                ' JctCount works as a flag, 0 or 1. The first junction that doesn't match sets it
                ' to 1 and ends the scan.
                JctCount = 0
                For Index = 1 To MaxJctIndex
                    With JctObj(Index)
                        Select Case .JctType
                            Case eModel.JTank
                                ' Option Compare Text makes this comparison case-insensitive, so
                                ' "air" and "AIR" count as a match.
                                If .JTank.FluidName <> CurrentFluid Then
                                    JctCount = 1
                                    Exit For
                                End If
                            Case eModel.JFlowKnown
                                If .JFlowKnown.FluidName <> CurrentFluid Then
                                    JctCount = 1
                                    Exit For
                                End If
                            Case eModel.JBranch, eModel.JExpansion, eModel.JContraction, eModel.JOrifice
                                ' A branch-type junction counts as a mismatch only when its
                                ' BoundaryFlowUnits exist. If the user answers Yes, it is still
                                ' overwritten below.
                                If (.JBranch.FluidName <> CurrentFluid) And (UnitsExist((.JBranch.BoundaryFlowUnits))) Then
                                    JctCount = 1
                                    Exit For
                                End If
                            Case eModel.JPresKnown
                                If .JPresKnown.FluidName <> CurrentFluid Then
                                    JctCount = 1
                                    Exit For
                                End If
                        End Select
                    End With
                Next Index
                ' Under Option Strict Off, a nonzero Integer converts to True here.
                If JctCount Then
                    ' With the standard database the answer is taken as Yes and no prompt is
                    ' shown.
                    If OPT_Database_AFTStandard.Checked Then
                        Response = Windows.Forms.DialogResult.Yes
                    Else
                        ' The default cursor is shown while the dialog is open; the wait cursor
                        ' set after the answer is not reset by this method.
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        ConfirmMsg = "The fluid has been updated. Would you like to change all the junctions to use " & CurrentFluid & "?"
                        Response = ShowMessage(ConfirmMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2)
                    End If
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    If Response = Windows.Forms.DialogResult.Yes Then
                        MadeChanges = False
                        For Index = 1 To MaxJctIndex
                            With JctObj(Index)
                                Select Case .JctType
                                    Case eModel.JTank
                                        .JTank.FluidName = CurrentFluid
                                    Case eModel.JFlowKnown
                                        .JFlowKnown.FluidName = CurrentFluid
                                    Case eModel.JBranch, eModel.JExpansion, eModel.JContraction, eModel.JOrifice
                                        .JBranch.FluidName = CurrentFluid
                                    Case eModel.JPresKnown
                                        .JPresKnown.FluidName = CurrentFluid
                                End Select
                                ' Every junction is checked after the rename, including types not
                                ' listed above. Any junction that reports not defined sets
                                ' MadeChanges.
                                ReturnFlag = JctObj(Index).IsJctDefined(False, False)
                                If Not ReturnFlag = True Then MadeChanges = True
                            End With
                        Next Index
                    ElseIf Response = Windows.Forms.DialogResult.No Then
                        ' Set all cases where junction fluid doesn't match project fluid to none
                        For Index = 1 To MaxJctIndex
                            ' FluidAvailable decides here, not equality with CurrentFluid, so a
                            ' different name that is still available is kept. Unlike the
                            ' two-or-more branch, IsJctDefined is not called.
                            With JctObj(Index)
                                Select Case .JctType
                                    Case eModel.JTank
                                        If Not (EmptyString((.JTank.FluidName))) And Not (FluidAvailable((.JTank.FluidName))) Then
                                            .JTank.FluidName = "None"
                                            MadeChanges = True
                                        End If
                                    Case eModel.JFlowKnown
                                        If Not (EmptyString((.JFlowKnown.FluidName))) And Not (FluidAvailable((.JFlowKnown.FluidName))) Then
                                            .JFlowKnown.FluidName = "None"
                                            MadeChanges = True
                                        End If
                                    Case eModel.JBranch, eModel.JExpansion, eModel.JContraction, eModel.JOrifice
                                        If Not (EmptyString((.JBranch.FluidName))) And Not (FluidAvailable((.JBranch.FluidName))) Then
                                            .JBranch.FluidName = "None"
                                            MadeChanges = True
                                        End If
                                    Case eModel.JPresKnown
                                        If Not (EmptyString((.JPresKnown.FluidName))) And Not (FluidAvailable((.JPresKnown.FluidName))) Then
                                            .JPresKnown.FluidName = "None"
                                            MadeChanges = True
                                        End If
                                End Select
                            End With
                        Next Index
                    End If
                End If
        End Select
        ' While MDI_Form(eFormNumber.AnalysisSetupForm) is true, this step can only mark the model
        ' undefined. Otherwise an unchanged, non-empty fluid marks it defined. For example: one
        ' fluid, all junctions already match, JctCount 0, MadeChanges False, which gives
        ' SetModelDefinedStatus(JUndefined, True).
        If MDI_Form(eFormNumber.AnalysisSetupForm) Then
            If EmptyString((CurrentFluid)) Or MadeChanges Then
                SetModelDefinedStatus(eModel.JTank, False)
            End If
        Else
            If EmptyString((CurrentFluid)) Or MadeChanges Then
                SetModelDefinedStatus(eModel.JTank, False)
            Else
                SetModelDefinedStatus(eModel.JUndefined, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' TXT_Z is enabled only when the selected value is Value_of_Z. With no selection or any other
    ''' value, TXT_Z is cleared and disabled.
    ''' </summary>
    Private Sub CMB_EquationOfState_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_EquationOfState.SelectedIndexChanged
        With CMB_EquationOfState
            If .SelectedIndex < 0 Then
                LBL_Z.Enabled = False
                TXT_Z.Text = ""
                CommonControls.EnableTextBox(TXT_Z, False, True)
            Else
                If Not (.RENVEVIAListSelectedValue = ECompressibilityFactor.Value_of_Z) Then
                    LBL_Z.Enabled = False
                    TXT_Z.Text = ""
                    CommonControls.EnableTextBox(TXT_Z, False, True)
                Else
                    LBL_Z.Enabled = True
                    CommonControls.EnableTextBox(TXT_Z, True, False)
                    ' During loading, LoadFlag skips both the focus change and the text fill;
                    ' Load_SystemData fills TXT_Z from CompressibilityFactorUser. A stored Z of 0
                    ' or less leaves the text as it is.
                    If Not (LoadFlag) Then
                        With TXT_Z
                            If .Visible And .Enabled Then .Focus()
                            If SystemData.ProjectFluid(1).Z > 0 Then .Text = CStr(SystemData.ProjectFluid(1).Z)
                        End With
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub SystemPropertiesForm_Arrow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The F3 dump works only outside EXE_Mode.
        If Not EXE_Mode Then
            If e.KeyCode = Keys.F3 Then
                dbgPrintAllFluids()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a tab-separated list of the listed fluids to a file in the current directory.
    ''' OpenMode.Output replaces any earlier file. If neither database option is checked, no file is
    ''' opened.
    ''' </summary>
    Private Sub dbgPrintAllFluids()
        Dim sOutBuf As String
        Dim iFile As Integer
        iFile = FreeFile()
        If EXE_Mode Then Exit Sub

        If OPT_Database_Chempak.Checked Then
            Call FileOpen(iFile, "cpfluids.txt", OpenMode.Output)
            For Each Item As ListViewItem In LVW_AvailableFluids.Items
                sOutBuf = Item.Text
                ' Reading SubItems 1 to 4 requires each item to have at least five columns; a
                ' shorter item throws.
                sOutBuf = sOutBuf & Chr(9) & Item.SubItems.Item(1).Text.ToString
                sOutBuf = sOutBuf & Chr(9) & Item.SubItems.Item(2).Text.ToString
                sOutBuf = sOutBuf & Chr(9) & Item.SubItems.Item(3).Text.ToString
                sOutBuf = sOutBuf & Chr(9) & Item.SubItems.Item(4).Text.ToString
                sOutBuf = sOutBuf & vbCrLf
                Call Print(iFile, sOutBuf)
            Next
            FileClose(iFile)
        ElseIf OPT_Database_AFTStandard.Checked Then
            Call FileOpen(iFile, "aftfluids.txt", OpenMode.Output)
            For Each Item As ListViewItem In LVW_AvailableFluids.Items
                Dim index As String
                Dim CustomFluidIndex As Integer
                ' The tag with its first character removed is read as a number. Under Option
                ' Strict Off, + with the numeric 1 adds rather than joins, so a tag whose
                ' remainder is "4" selects CustomFluidObj(5).
                index = Item.Tag.ToString()
                CustomFluidIndex = index.Substring(1, index.Length - 1) + 1
                Dim FluidObj As Fluid = CustomFluidObj(CustomFluidIndex)
                Dim dummy As Integer
                ' The custom data is set up before MinTemp, MaxTemp and TemperatureUnits are read.
                ' The value left in dummy is not used.
                FluidObj.SetUpCustomData(dummy, True)
                ' Only read-only fluids are written out.
                If FluidObj.FluidReadOnly Then
                    sOutBuf = Item.Text
                    sOutBuf = sOutBuf & Chr(9) & FluidObj.MinTemp.ToString
                    sOutBuf = sOutBuf & Chr(9) & FluidObj.MaxTemp.ToString
                    sOutBuf = sOutBuf & Chr(9) & FluidObj.TemperatureUnits.ToString
                    sOutBuf = sOutBuf & vbCrLf
                    Call Print(iFile, sOutBuf)
                End If
            Next

            FileClose(iFile)
        End If
    End Sub
    Private Sub SystemPropertiesForm_Arrow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next

        ' The control stays hidden while styles, units and data are applied, and is shown again
        ' only at the end.
        Me.Visible = False

        SetFonts(Me)
        SetFormStyles(Me, 0)

        SetupDemoChempakFluids()
        ' LoadUnits runs ahead of Load_SystemData, which selects entries in the unit combo boxes.
        LoadUnits()

        Load_SystemData()

        ' With only one scenario, the same-as-parent button is disabled.
        If ScenarioMgr.CurrentNumber = ScenarioManager.eScenarioNumber.ONLY_ONE Then BTN_SameAsParent.Enabled = False

        ' Loading always opens on the first tab, with folder 0 enabled and folder 1 disabled.
        SSTab.SelectedIndex = 0
        Me._FRM_TabFolder_0.Enabled = True
        Me._FRM_TabFolder_1.Enabled = False

        Me.Visible = True

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Load_SystemData()
        Dim UnitsChanged As Boolean
        Dim ParentNode As System.Windows.Forms.TreeNode
        ' In EXE_Mode errors are skipped, so the method still reaches the reset of LoadFlag at the
        ' end.
        If EXE_Mode Then On Error Resume Next

        ' LoadFlag stays True while the controls are filled, so handlers such as
        ' CMB_EquationOfState_SelectedIndexChanged skip user-driven work.
        LoadFlag = True

        OPT_Database_AFTStandard.Text = AFTAppName & " Standard"

        ' The full current SystemData, all sections of the group, is copied into SaveSystemData
        ' before any control changes it.
        SaveSystemData.CopyMeFrom(SystemData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)

        With SystemData
            Select Case .DatabaseSource
                Case ComponentData.FluidDatabase.RENVEVIAStandard
                    If .NumberOfProjectFluids = 0 Then
                        OPT_Database_AFTStandard.Checked = True
                    Else
                        ' A custom fluid index of 0 selects the standard option. A nonzero index
                        ' selects the user library unless that custom fluid's DBSourceNum is the
                        ' standard file.
                        If DBCustom_Mod.GetCustomFluidIndex(.ProjectFluid(1).FluidName) = 0 Then
                            OPT_Database_AFTStandard.Checked = True
                        Else
                            If CustomFluidObj(DBCustom_Mod.GetCustomFluidIndex(.ProjectFluid(1).FluidName)).DBSourceNum = ComponentData.CustomFluidDBFile.RENVEVIAStandard Then
                                OPT_Database_AFTStandard.Checked = True
                            Else
                                OPT_Database_UserLib.Checked = True
                            End If
                        End If
                    End If
                Case ComponentData.FluidDatabase.ChempakDB
                    OPT_Database_Chempak.Checked = True
                Case ComponentData.FluidDatabase.ASME1967
                    OPT_Database_ASME.Checked = True
                Case ComponentData.FluidDatabase.REFPROP
                    OPT_Database_RefProp.Checked = True
            End Select
            ' Load the Fluid Data

            Select Case .DatabaseSource
                Case ComponentData.FluidDatabase.ChempakDB, ComponentData.FluidDatabase.REFPROP
                    'Show the list of Project fluids
                    TempNumChempakFluids = .NumberOfProjectFluids
                    LoadChempakIntoTree()
                Case ComponentData.FluidDatabase.RENVEVIAStandard
                    TempNumChempakFluids = 0
                    If .NumberOfProjectFluids > 0 Then
                        If Not EmptyString(.ProjectFluid(1).FluidName) Then
                            ' Only the first project fluid is added, under the key "n1".
                            ParentNode = CommonControls.AddNodeToTreeView(TVW_ProjectFluids, "", "n1", .ProjectFluid(1).FluidName, -1, Nothing)

                            LoadArrowFluidCombos()
                            ' The stored Z is restored only when the equation of state is
                            ' Value_of_Z and the value is above 0.
                            If (CMB_EquationOfState.RENVEVIAListSelectedValue = ECompressibilityFactor.Value_of_Z) And SystemData.CompressibilityFactorUser > 0 Then
                                TXT_Z.Text = CStr(SystemData.CompressibilityFactorUser)
                            End If
                            ' This assumes the available list holds at least one item.
                            LVW_AvailableFluids.Items(0).Selected = False
                        End If
                    End If
                Case ComponentData.FluidDatabase.ASME1967
                    TempNumChempakFluids = 0
                    ' If the tree is still empty, the option handler is called directly to fill
                    ' it, because Nodes(0) is read on the next two lines.
                    If TVW_ProjectFluids.Nodes.Count = 0 Then OPT_Database_ASME_CheckedChanged(OPT_Database_ASME, New System.EventArgs())
                    AddNewAlias(TVW_ProjectFluids.Nodes(0).Text)
                    SetAliasName(TVW_ProjectFluids.Nodes(0).Text, .ProjectFluid(1).FluidNameAlias)
            End Select
            ' The pressure text is set only when the units could be selected. Unlike the STP
            ' fields, there is no conversion fallback.
            UnitsChanged = CommonControls.Change_ComboBox_ListIndex(CMB_AtmosphericPressureUnits, .AmbientPressureUnits.Trim(), False, False, False)
            If UnitsChanged Then
                TXT_AtmosphericPressure.Text = CStr(.AmbientPressure)
            End If
            TXT_Gravity.Text = CStr(.Gravity)
            Select Case .AccelerationSource
                Case ComponentData.AccelerationTypeEnum.GravityConstant
                    OPT_AccerelerationType_Gravitational.Checked = True
                Case ComponentData.AccelerationTypeEnum.Rotational
                    OPT_AccerelerationType_Rotational.Checked = True
            End Select
            Select Case .InterpolationAccuracy
                Case ComponentData.FluidAccuracyEnum.HighAccuracy
                    OPT_PropertyAccuracy_High.Checked = True
                Case ComponentData.FluidAccuracyEnum.LowAccuracy
                    OPT_PropertyAccuracy_Standard.Checked = True
            End Select
            Select Case .GammaAccuracy
                Case ComponentData.FluidAccuracyEnum.HighAccuracy
                    OPT_GammaAccuracy_High.Checked = True
                Case ComponentData.FluidAccuracyEnum.LowAccuracy
                    OPT_GammaAccuracy_Standard.Checked = True
            End Select
            Select Case .SonicSpeedAccuracy
                Case ComponentData.FluidAccuracyEnum.HighAccuracy
                    OPT_SonicAccuracy_High.Checked = True
                Case ComponentData.FluidAccuracyEnum.LowAccuracy
                    OPT_SonicAccuracy_Standard.Checked = True
            End Select
            Select Case .FractionUnitsType
                Case ComponentData.MixtureFractionEnum.MassFractionType
                    OPT_MixtureFraction_Mass.Checked = True
                Case ComponentData.MixtureFractionEnum.MoleFractionType
                    OPT_MixtureFraction_Mole.Checked = True
            End Select
            Select Case .GammaSource
                Case ComponentData.SpecificHeatRatioEnum.InternalDatabase
                    OPT_SpecificHeatRatioSource_Database.Checked = True
                Case ComponentData.SpecificHeatRatioEnum.UserSpecified
                    OPT_SpecificHeatRatioSource_User.Checked = True
            End Select
            ' The user gamma is shown only when it is user-specified and at least 1; other values
            ' leave the textbox unchanged.
            If (.GammaSource = ComponentData.SpecificHeatRatioEnum.UserSpecified) And (.GammaUser >= 1) Then
                TXT_SpecificHeatRatio.Text = CStr(.GammaUser)
            End If

            UnitsChanged = CommonControls.Change_ComboBox_ListIndex(CMB_STPPressureUnits, .STPPressureUnits.Trim(), False, False, False)
            If UnitsChanged Then
                TXT_STPPressure.Text = CStr(.STPPressure)
            Else
                ' If the stored units could not be selected, the stored STP pressure is converted
                ' into the units the combo box already shows, provided those units exist.
                If UnitsExist(CMB_STPPressureUnits.Text) Then TXT_STPPressure.Text = CStr(ConvertPressure(.STPPressure, .STPPressureUnits, CMB_STPPressureUnits.Text, -1))
            End If
            UnitsChanged = CommonControls.Change_ComboBox_ListIndex(CMB_STPTemperatureUnits, .STPTemperatureUnits.Trim(), False, False, False)
            If UnitsChanged Then
                TXT_STPTemperature.Text = CStr(.STPTemperature)
            Else
                ' The STP temperature follows the same rule: the stored units are kept when
                ' selected, otherwise the value is converted to the combo box's current units.
                If UnitsExist(CMB_STPTemperatureUnits.Text) Then TXT_STPTemperature.Text = CStr(ConvertTemperature(.STPTemperature, .STPTemperatureUnits, CMB_STPTemperatureUnits.Text))
            End If
            TXT_Laminar.Text = CStr(.ReTransLam)
            TXT_Turbulent.Text = CStr(.ReTransTurb)
            ' This checkbox comes from GeneralPref, not from SystemData.
            CHK_FluidAccuracySettings.Checked = GeneralPref.ShowASFluidAccuracy
        End With
        ' Handlers act normally on user changes from here on.
        LoadFlag = False
    End Sub

End Class
