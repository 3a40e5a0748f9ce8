' Moves a tee or wye junction's settings between the junction object FormJctObj and the controls
' of its specification window. New_JctLoad copies the chosen junction (or the template in
' JctObj(0)) into FormJctObj and sets FillGrid and LoadFlag before calling Load_TeeWyeData, which
' fills the controls. Transfer_TeeWye_Data writes the controls back, and UpdateStatusList calls it
' whenever the last tab is shown. Three pipe combos list the same pipes in the same order. Their
' change handlers swap selections so that no two combos show the same pipe, and their focus and
' hover handlers set the a/b/c highlight flags that ChangeGraphics redraws with. LoadFlag and
' AutoArranging stay set while the form is being filled, so that change handlers neither mark
' custom data as changed nor switch the arrangement mode.
Partial Friend Class TeeWye_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    Private Sub Load_TeeWyeData()
        If EXE_Mode Then
            ' Only in EXE_Mode are run-time errors skipped here; in other modes an error surfaces
            ' at the failing line.
            On Error Resume Next
        End If

        ' Kept True until the end of this load so that the pipe combo SelectedIndexChanged
        ' handlers do not switch OPT_AutoArrange to OPT_UserArrange while the combos are being
        ' filled.
        AutoArranging = True

        Dim i As Integer
        Dim index As Integer
        Dim prefix As String
        Dim result As Boolean

        SetupJctName(Me)

        ' Stays empty unless the junction carries a custom name; otherwise it snapshots the type
        ' data as loaded.
        OriginalCustomData = ""
        If Not EmptyString(FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JTeeWye.BuildJctTypeData(True)
        End If

        Load_Temperature_Units(CMB_InitialTemperatureUnits)

        ' New_JctLoad sets FillGrid to -1 just before calling here, which makes the pipe combos
        ' get rebuilt.
        If FillGrid = -1 Then
            If CurrentJctIndex > 0 Then

                With CMB_Pipes_a

                    ' Each combo gets one entry per connected pipe slot, with text "P" plus the
                    ' absolute pipe number and the signed number as its value. An empty slot adds
                    ' "N/A" with value 0 only while the list holds no more than PipeAngles.Count
                    ' items. For PipeNumber = (4, -7, 0) the items are "P4" (4), "P7" (-7) and
                    ' then "N/A" (0) if PipeAngles.Count is at least 2. All three combos are built
                    ' by the same loop, so a given index means the same pipe in each of them.
                    .BindStart()
                    For i = 1 To 3
                        If FormJctObj.PipeNumber(i) <> 0 Then
                            .RENVEVIAListAdd("P" & ToSTR(Math.Abs(FormJctObj.PipeNumber(i))), FormJctObj.PipeNumber(i))
                        Else
                            If .RENVEVIAList.Count <= PipeAngles.Count Then
                                .RENVEVIAListAdd("N/A", 0)
                            End If
                        End If
                    Next
                    .BindEnd()

                    ' index has not been assigned yet, so it is still 0 and the first entry is
                    ' selected. This fires the change handler, and AutoArranging keeps that
                    ' handler from changing the arrangement option.
                    .SelectedIndex = index

                End With 'CMB_Pipes_a

                With CMB_Pipes_b

                    .BindStart()
                    For i = 1 To 3
                        If FormJctObj.PipeNumber(i) <> 0 Then
                            .RENVEVIAListAdd("P" & ToSTR(Math.Abs(FormJctObj.PipeNumber(i))), FormJctObj.PipeNumber(i))
                        Else
                            If .RENVEVIAList.Count <= PipeAngles.Count Then
                                .RENVEVIAListAdd("N/A", 0)
                            End If
                        End If
                    Next
                    .BindEnd()

                    .SelectedIndex = index

                End With 'CMB_Pipes_b

                With CMB_Pipes_c

                    .BindStart()
                    For i = 1 To 3
                        If FormJctObj.PipeNumber(i) <> 0 Then
                            .RENVEVIAListAdd("P" & ToSTR(Math.Abs(FormJctObj.PipeNumber(i))), FormJctObj.PipeNumber(i))
                        Else
                            If .RENVEVIAList.Count <= PipeAngles.Count Then
                                .RENVEVIAListAdd("N/A", 0)
                            End If
                        End If
                    Next
                    .BindEnd()

                    .SelectedIndex = index

                End With 'CMB_Pipes_c

                ' Slot 1 goes to combo a, slot 2 to b and slot 3 to c. For example, PipeNumber(2)
                ' = -7 passes "P7" to CMB_Pipes_b, and a zero slot passes "N/A".
                For i = 1 To 3
                    If Math.Abs(FormJctObj.PipeNumber(i)) > 0 Then
                        prefix = "P" & ToSTR(Math.Abs(FormJctObj.PipeNumber(i)))
                        index = i - 1
                        Select Case index
                            Case 0 : result = Change_ComboBox_ListIndex(CMB_Pipes_a, prefix, False, False, False)
                            Case 1 : result = Change_ComboBox_ListIndex(CMB_Pipes_b, prefix, False, False, False)
                            Case 2 : result = Change_ComboBox_ListIndex(CMB_Pipes_c, prefix, False, False, False)
                        End Select
                    Else
                        index = i - 1
                        Select Case index
                            Case 0 : result = Change_ComboBox_ListIndex(CMB_Pipes_a, "N/A", False, False, False)
                            Case 1 : result = Change_ComboBox_ListIndex(CMB_Pipes_b, "N/A", False, False, False)
                            Case 2 : result = Change_ComboBox_ListIndex(CMB_Pipes_c, "N/A", False, False, False)
                        End Select
                    End If
                Next

            Else

                ' With no specific junction (CurrentJctIndex 0, the template case) there are no
                ' pipes to order, so the combos are left empty and disabled.
                CMB_Pipes_a.BindStart()
                CMB_Pipes_a.BindEnd()
                CMB_Pipes_a.Enabled = False

                CMB_Pipes_b.BindStart()
                CMB_Pipes_b.BindEnd()
                CMB_Pipes_b.Enabled = False

                CMB_Pipes_c.BindStart()
                CMB_Pipes_c.BindEnd()
                CMB_Pipes_c.Enabled = False

            End If 'CurrentJctIndex > 0
        End If 'FillGrid = -1

        With FormJctObj.JTeeWye

            ' A negative stored Rotation is what Transfer_TeeWye_Data writes (-1) when the sync
            ' box is checked. Loading it here takes the icon's rotation and re-checks the box, so
            ' the setting round-trips.
            If .Rotation < 0 Then
                ' Is it connected to another junction?  If so, is it type Tee or Wye with SyncArrange?
                Me.Rotation = FormJctObj.IconRotation
                CHK_SyncArrangement.CheckState = CheckState.Checked
            Else
                ' Not connected, or else connected to a junction however the user chose to not use calculated layout
                Me.Rotation = .Rotation
                CHK_SyncArrangement.CheckState = CheckState.Unchecked
            End If

            Select Case .LossType
                Case LossTypeEnum.intDetailed
                    OPT_LossType_Detailed.Checked = True
                Case LossTypeEnum.intSimple
                    OPT_LossType_Simple.Checked = True
            End Select

            ' All type options are cleared first. If TYType matches none of the four cases, no
            ' type option ends up checked.
            ClearOptions(FRA_Type)
            ' Which options to select
            Select Case .TYType
                Case TeeWye.TeeWyeTypeIntEnum.typeSharp : OPT_Type_Sharp.Checked = True
                Case TeeWye.TeeWyeTypeIntEnum.typeRounded : OPT_Type_Rounded.Checked = True
                Case TeeWye.TeeWyeTypeIntEnum.typeAreaChange : OPT_Type_AreaChange.Checked = True
                Case TeeWye.TeeWyeTypeIntEnum.typeWye : OPT_Type_Wye.Checked = True
            End Select

            ' The angle is shown as stored. Only on transfer are values below 15 or above 165
            ' replaced by 90.
            TXT_Angle.Text = ToSTR(.Angle)

            ClearOptions(FRM_Sizing)
            ' If automated sizing is in use and the flag is Solve3Way, no sizing option is checked
            ' after ClearOptions. TransferOptimizationData then leaves OptimizeFlag unchanged.
            Select Case .OptimizeFlag
                Case JunctionCommon.DesignFlagEnum.DoNotSpecify : OPT_IncludeCost_DoNotInclude.Checked = True
                Case JunctionCommon.DesignFlagEnum.SolveFlow : OPT_IncludeCost_CostReportOnly.Checked = True
                Case JunctionCommon.DesignFlagEnum.Solve3Way
                    ' If Automated sizing is used anywhere, don't let them choose All since this doesn't solve flows
                    If IsAutomatedSizingUsedAny() Then
                        'don't select anything
                    Else
                        OPT_IncludeCost_All.Checked = True
                    End If
            End Select

            FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End With 'FormJctObj.JTeeWye

        ' In isometric pipe drawing style the auto-arrange option button is disabled.
        If (FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric) Then
            OPT_AutoArrange.Enabled = False
        End If

        ' Arrangement
        With FormJctObj.JTeeWye
            ' Both AutoArrange and SyncArrange load as OPT_AutoArrange. Transfer writes
            ' SyncArrange whenever that option is checked, so a junction saved from this form
            ' never holds AutoArrange.
            If (.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange) Or (.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange) Then
                OPT_AutoArrange.Checked = True

                'This moves the diagram portion into auto-arrange mode.
                OPT_AutoArrange_Click(Nothing, Nothing)

            Else
                OPT_UserArrange.Checked = True

                ' The flip axis label follows the rotation: rotations 0 and 2 give "Flip X", and 1
                ' and 3 give "Flip Y".
                Flip = .DiagramFlipped

                Select Case Rotation
                    Case 0, 2 : BTN_Flip.Text = "Flip X"
                    Case 1, 3 : BTN_Flip.Text = "Flip Y"
                End Select
                ChangeGraphics(False)
            End If

        End With

        With FormJctObj
            ' Initialize Design Alerts 
            NumSaveDAIDs = .NumDesignAlerts
            ' ReDim(N) makes N+1 slots; the IDs are stored 1-based, so slot 0 is not filled.
            ReDim SaveDAIDs(NumSaveDAIDs)
            For i = 1 To .NumDesignAlerts
                SaveDAIDs(i) = .DesignAlertSetID(i)
            Next

            ' Add Design Alerts to list
            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
            ' Check Item from List
            For i = 1 To .NumDesignAlerts
                ' Only alerts of version 2 or higher are checked in the list. Transfer_TeeWye_Data
                ' clears all alerts and re-adds just the checked items as version 2.
                If .DesignAlertVersion(i) >= 2 Then
                    ' A set ID that is not in the list gives a negative index and is skipped.
                    index = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(i))
                    If index >= 0 Then
                        LST_DesignAlerts.SetItemChecked(index, True)
                    End If
                End If
            Next

        End With 'FormJctObj

        ' Runs after the tee/wye-specific controls have been filled.
        Junction_Mod.LoadCommonJctData(Me)

        If OPT_LossType_Detailed.Checked And Not OPT_UserArrange.Checked Then
            ' Detailed only reads-in Width, Height, Lengths if they were previously generated from adding dimensioned piping
            DetermineAutoArrangement()
        End If

        ' The tab icons are refreshed last, once every control they read has its loaded value.
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

        ' From here on, manual pipe combo changes switch the arrangement from auto to user.
        AutoArranging = False

    End Sub

    ''' <summary>
    ''' Sets icon 4 on the Optional tab whenever the design factor text is not exactly "1". Because
    ''' this is a string comparison, "1.0" also shows the icon. The tab text is trimmed on each
    ''' call.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()

        With TAB_Optional
            .Text = If(String.IsNullOrEmpty(TAB_Optional.Text), String.Empty, TAB_Optional.Text.Trim())

            If (TXT_DesignFactorJct.Text <> "1") Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If
        End With

    End Sub

    ''' <summary>
    ''' Controls are first written into FormJctObj without ChangeTag, so the undefined-items list
    ''' reflects what is on screen and not what was last saved.
    ''' </summary>
    Private Sub UpdateStatusList()
        If EXE_Mode Then
            On Error Resume Next
        End If

        Transfer_TeeWye_Data(False)

        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    ''' <summary>
    ''' Sets LoadFlag for the whole load, which stops ChkCustomVal from running in the change
    ''' handlers while the controls are filled.
    ''' </summary>
    Private Sub New_JctLoad()

        If EXE_Mode Then
            On Error Resume Next
        End If

        BTN_Cancel.Enabled = True

        LoadFlag = True

        ' Index 0 means JctObj(0) is a template rather than a placed junction, so there is no
        ' number or jump target.
        If CurrentJctIndex = 0 Then

            SetGlblEdt()

            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                FormJctObj.IconIndex = JctObj(0).IconIndex
                FormJctObj.IconRotation = JctObj(0).IconRotation
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If

        Else
            Dim index As Integer
            ' Connected pipes are refreshed on the stored junction before it is copied, so the
            ' pipe numbers used for the combos are current.
            index = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex

            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If

        LoadCustomData(CMB_CustomList, 7)

        LoadJctsIntoCombo(CMB_SameAs, 7, False, FormJctObj.Number, False, False, True, False)

        Dim lookupIndex As Integer
        ' When the junction has a parent-scenario entry, a "Parent Junction Data" choice carrying
        ' that array index is put at the top of the Same As list. The selection is then cleared so
        ' nothing is applied yet.
        lookupIndex = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If lookupIndex > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", lookupIndex)
            CMB_SameAs.SelectedIndex = -1
        End If

        ' Tells Load_TeeWyeData to rebuild the pipe combos.
        FillGrid = -1

        Load_TeeWyeData()

        ' Data review, custom junction review and read-only scenarios all lock the form; the
        ' no-jump usage only disables the Jump button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            SetupReadOnly()
        ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            SetupReadOnly()
        ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            BTN_Jump.Enabled = False
        End If

        ' Can an alert have been triggered in this form?
        HighlightOn = CheckHighlight()
        ' A synthetic F2 key event is sent to the form's key handler after HighlightOn has been
        ' computed.
        TeeWyeForm_KeyDown(Me, New KeyEventArgs(Keys.F2))

        ' Cleared only after Load_TeeWyeData and the read-only setup, so that later user edits run
        ' ChkCustomVal.
        LoadFlag = False

        ' An elevation left blank by loading is filled from the last-used elevation and units.
        If (String.IsNullOrEmpty(TXT_Elevation.Text)) Then
            SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Any selection in the undefined-items list is cleared at once, so the list can only be read,
    ''' not selected. An empty list is left alone.
    ''' </summary>
    Private Sub LST_Undefined_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            If .RENVEVIAList.Count > 0 Then
                .SelectedIndex = -1
            End If
        End With 'LST_Undefined
    End Sub

    ''' <summary>
    ''' Global edit has no single junction, so the number field and Jump are disabled.
    ''' </summary>
    Private Sub SetGlblEdt()
        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
    End Sub

    ''' <summary>
    ''' Sends two F2 key events in a row to the same handler that New_JctLoad calls once.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        TeeWyeForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
        TeeWyeForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
    End Sub

    Private Sub Transfer_TeeWye_Data(ByVal ChangeTag As Boolean)

        ' Indices 1 to 3 hold the signed pipe values of combos a, b and c; index 0 is not used.
        Dim PipeOrder(3) As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Common junction data is written before the tee/wye-specific fields.
        XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JTeeWye

            ' If no type option is checked, TYType keeps its previous value.
            If OPT_Type_Sharp.Checked Then
                .TYType = TeeWye.TeeWyeTypeIntEnum.typeSharp
            ElseIf OPT_Type_Rounded.Checked Then
                .TYType = TeeWye.TeeWyeTypeIntEnum.typeRounded
            ElseIf OPT_Type_AreaChange.Checked Then
                .TYType = TeeWye.TeeWyeTypeIntEnum.typeAreaChange
            ElseIf OPT_Type_Wye.Checked Then
                .TYType = TeeWye.TeeWyeTypeIntEnum.typeWye
            End If

            ' Checked sync stores -1, which Load_TeeWyeData reads back as a negative rotation.
            If CHK_SyncArrangement.CheckState = CheckState.Unchecked Then
                .Rotation = Rotation
            Else
                .Rotation = -1
            End If

            ' Angles below 15 or above 165 are replaced by 90. Values in range go through CInt,
            ' which rounds halves to even: "30.5" gives 30, "31.5" gives 32, and "14.9" gives 90.
            If CSingle(TXT_Angle.Text, False, False) < 15 Then
                .Angle = 90
            ElseIf CSingle(TXT_Angle.Text, False, False) > 165 Then
                .Angle = 90
            Else
                .Angle = CInt(CSingle(TXT_Angle.Text, False, False))
            End If

            ' Pipe order is set only for a real junction, since the combos are empty and disabled
            ' for the template. An "N/A" choice passes 0.
            If CurrentJctIndex > 0 Then
                PipeOrder(1) = CMB_Pipes_a.RENVEVIAListSelectedValue()
                PipeOrder(2) = CMB_Pipes_b.RENVEVIAListSelectedValue()
                PipeOrder(3) = CMB_Pipes_c.RENVEVIAListSelectedValue()

                FormJctObj.JTeeWye.SetPipeOrder(FormJctObj, PipeOrder(1), PipeOrder(2), PipeOrder(3))
            End If

            ' If neither loss option is checked, LossType keeps its previous value.
            If OPT_LossType_Simple.Checked Then
                .LossType = LossTypeEnum.intSimple
            ElseIf OPT_LossType_Detailed.Checked Then
                .LossType = LossTypeEnum.intDetailed
            End If


            ' Auto-arrange is always saved as SyncArrange, never as AutoArrange.
            If OPT_AutoArrange.Checked Then
                .DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange
            Else
                .DiagramArrangementMode = TeeWye.arrangementMode.UserArrange
            End If
            .DiagramFlipped = Flip

        End With 'FormJctObj.J_TeeWye

        ' Runs after the With block, but writes to the same JTeeWye object.
        TransferOptimizationData()

        With FormJctObj

            ' Design Alerts
            .ClearAllDesignAlerts()
            ' Each checked item is re-added as a version 2 junction alert after all alerts are
            ' cleared, so the list's checked state fully replaces the stored set.
            For Each DAItem As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(DAItem.Value, 2, objtypesEnum.objtypeJct)
            Next

        End With

    End Sub

    ''' <summary>
    ''' Tabs are disabled first. While the spec window is still opening, the handler only pumps
    ''' messages and does no transfer or tab refresh.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged

        DisableTabs(TAB_Specs)

        If FORMWorkspace.OpeningSpecWindow Then

            System.Windows.Forms.Application.DoEvents()
        Else

            ' The last tab is the status tab, so its list is rebuilt from the current controls.
            If TAB_Specs.SelectedIndex = (TAB_Specs.TabPages.Count - 1) Then

                UpdateStatusList()

            ElseIf TAB_Specs.SelectedIndex = 0 Then
                ' On the first tab with detailed loss selected, the detailed-loss handler is
                ' re-run with LoadFlag set. That flag also keeps this file's change handlers from
                ' calling ChkCustomVal until it is cleared.
                If OPT_LossType_Detailed.Checked Then
                    LoadFlag = True
                    OPT_LossType_Detailed_CheckedChanged(Nothing, Nothing)
                End If
            Else

                ' Every other tab hides the three flyouts, so none stays open over a tab that does
                ' not show it.
                FLY_Type.HidePopup()
                FLY_Arrangement.HidePopup()
                FLY_Chevron.HidePopup()
            End If

            CheckOptionalDataOnTab()
            CheckDesignAlertsOnTab()

        End If

    End Sub

    ''' <summary>
    ''' Alpha_selected is the angle flag that ChangeGraphics(True) reads when it redraws; it is set
    ''' on focus and cleared on leaving.
    ''' </summary>
    Private Sub TXT_Angle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Angle.GotFocus
        Alpha_selected = True
        ChangeGraphics(True)
    End Sub

    Private Sub TXT_Angle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Angle.LostFocus
        Alpha_selected = False
        ChangeGraphics(True)
    End Sub

    ''' <summary>
    ''' Edits after loading mark the custom-junction selection for re-checking.
    ''' </summary>
    Private Sub TXT_Angle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Angle.TextChanged
        If Not LoadFlag Then
            ChkCustomVal(CMB_CustomList)
        End If
    End Sub


    ''' <summary>
    ''' If none of the three sizing options is checked, OptimizeFlag keeps its stored value. This
    ''' happens when Solve3Way was loaded while automated sizing was in use.
    ''' </summary>
    Private Sub TransferOptimizationData()

        If EXE_Mode Then
            On Error Resume Next
        End If

        With FormJctObj.JTeeWye
            If OPT_IncludeCost_DoNotInclude.Checked Then
                .OptimizeFlag = JunctionCommon.DesignFlagEnum.DoNotSpecify
            ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
                .OptimizeFlag = JunctionCommon.DesignFlagEnum.SolveFlow
            ElseIf OPT_IncludeCost_All.Checked Then
                .OptimizeFlag = JunctionCommon.DesignFlagEnum.Solve3Way
            End If
        End With 'FormJctObj.JTeeWye

    End Sub

    ''' <summary>
    ''' Shows icon 3 on the Design Alerts tab while at least one alert is checked, and no icon
    ''' otherwise.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        With TAB_DesignAlerts
            .Text = If(String.IsNullOrEmpty(TAB_DesignAlerts.Text), String.Empty, TAB_DesignAlerts.Text.Trim())

            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If

        End With
    End Sub

    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click

        Dim Result As DialogResult
        Dim Form As CostApplicationMgr_Form

        ' The cost manager is set up on slot 0, so for a real junction JctObj(0) is rebuilt with
        ' the same junction type and filled from the form's copy with mode 9. In the template case
        ' JctObj(0) is already the object being edited.
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon()
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If


        ' On OK the results are copied back from JctObj(0) with the same mode 9, and the cost list
        ' is refilled. On Cancel FormJctObj is left as it was.
        Form = New CostApplicationMgr_Form
        Form.SetupForm(objtypesEnum.objtypeJct, 0)

        Result = Form.ShowDialog(Me)
        If Result = Windows.Forms.DialogResult.OK Then
            ' Cost was applied
            ' Copy all JctObj() info over to CurrentJct info
            FormJctObj.CopyMeFrom(JctObj(0), 9)
            ' Adjust Cost Info Listbox
            FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End If
        Form.Dispose()
    End Sub

    ''' <summary>
    ''' A_selected is the highlight flag for pipe a. Focus and mouse entry set it, and mouse leave
    ''' and drop-down close clear it; each change redraws the graphic. The b and c handlers below do
    ''' the same with their own flags.
    ''' </summary>
    Private Sub CMB_Pipes_a_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_a.DropDownClosed
        A_selected = False
        ChangeGraphics(True)
    End Sub

    Private Sub CMB_Pipes_a_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Pipes_a.GotFocus
        A_selected = True
        ChangeGraphics(True)
    End Sub
    Private Sub CMB_Pipes_a_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Pipes_a.MouseEnter
        A_selected = True
        ChangeGraphics(True)
    End Sub
    Private Sub CMB_Pipes_a_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Pipes_a.MouseLeave
        A_selected = False
        ChangeGraphics(True)
    End Sub

    Private Sub CMB_Pipes_b_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_b.DropDownClosed
        B_selected = False
        ChangeGraphics(True)
    End Sub

    Private Sub CMB_Pipes_b_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_b.GotFocus
        B_selected = True
        ChangeGraphics(True)
    End Sub
    Private Sub CMB_Pipes_b_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_b.MouseEnter
        B_selected = True
        ChangeGraphics(True)
    End Sub
    Private Sub CMB_Pipes_b_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Pipes_b.MouseLeave
        B_selected = False
        ChangeGraphics(True)
    End Sub

    Private Sub CMB_Pipes_c_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_c.DropDownClosed
        C_selected = False
        ChangeGraphics(True)
    End Sub
    Private Sub CMB_Pipes_c_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Pipes_c.GotFocus
        C_selected = True
        ChangeGraphics(True)
    End Sub
    Private Sub CMB_Pipes_c_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Pipes_c.MouseEnter
        C_selected = True
        ChangeGraphics(True)
    End Sub
    Private Sub CMB_Pipes_c_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Pipes_c.MouseLeave
        C_selected = False
        ChangeGraphics(True)
    End Sub

    Private Sub CMB_Pipes_a_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_a.SelectedIndexChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        '**************************** ROUTINE 1 ***************************
        '*
        '*      SELECTED ITEM IN "PIPES a" LISTBOX HAS CHANGED
        '*
        '******************************************************************

        Dim new_A_index As Integer
        ' The Tag of each pipe combo holds its previous selected index as text. The handler uses
        ' it to swap selections.
        Dim new_A_value As Integer

        ' -- Get the new Pipe_a index and value
        new_A_index = CMB_Pipes_a.SelectedIndex

        ' -- This is the index in combo box

        If new_A_index < 0 Then Exit Sub

        ' Only user changes mark the custom data; LoadFlag skips this during loading.
        If Not LoadFlag Then
            ChkCustomVal(CMB_CustomList)
        End If

        ' A value of 0 is "N/A". Several combos may show N/A at once, so no swap is needed for it.
        new_A_value = CMB_Pipes_a.RENVEVIAList(new_A_index).Value

        ' Comparing indices is valid because all three lists are built identically. For example, a
        ' on P4 (index 0, Tag "0") and b on P7 (index 1): picking P7 in a makes b equal, so b is
        ' set to 0 (P4), which fires b's handler, and a's Tag becomes "1".
        If new_A_value <> 0 Then
            ' -- New selection is not "N/A"
            '   Rule: a and b must not be the same number
            '         c must not be the same as a or b
            '         unless they are both "N/A"

            If CMB_Pipes_b.SelectedIndex = CMB_Pipes_a.SelectedIndex Then
                '      -- Pipe_b and Pipe_a are same, so set Pipe_b to old value (from tag)
                CMB_Pipes_b.SelectedIndex = CInteger(CStr(CMB_Pipes_a.Tag), False)
            End If
            ' Combo c is checked against a in the same way, so c takes a's old index if it matched
            ' the new choice.
            If CMB_Pipes_c.SelectedIndex = CMB_Pipes_a.SelectedIndex Then
                '      -- Pipe_c and Pipe_a are same, so set Pipe_c to old value (from tag)
                CMB_Pipes_c.SelectedIndex = CInteger(CStr(CMB_Pipes_a.Tag), False)
            End If
        End If

        ' -- Change the tag to new selection
        CMB_Pipes_a.Tag = ToSTR(CMB_Pipes_a.SelectedIndex)

        ' A manual pipe reorder after loading moves the diagram from auto to user arrangement.
        If Not AutoArranging Then

            If OPT_AutoArrange.Checked Then OPT_UserArrange.Checked = True

        End If

    End Sub
    ''' <summary>
    ''' Mirror of the pipe a handler. Any of a or c that now matches b is given b's previous index
    ''' from its Tag.
    ''' </summary>
    Private Sub CMB_Pipes_b_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_b.SelectedIndexChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        '**************************** ROUTINE 2 ***************************
        '*
        '*      SELECTED ITEM IN "PIPES b" LISTBOX HAS CHANGED
        '*
        '******************************************************************
        Dim new_b_index As Integer
        Dim new_b_value As Integer

        ' -- Get the new Pipe_b index and value
        new_b_index = CMB_Pipes_b.SelectedIndex

        ' -- This is the index in combo box

        If new_b_index < 0 Then Exit Sub

        If Not LoadFlag Then
            ChkCustomVal(CMB_CustomList)
        End If

        new_b_value = CMB_Pipes_b.RENVEVIAList(new_b_index).Value

        If new_b_value <> 0 Then
            ' -- New selection is not "N/A"
            If CMB_Pipes_a.SelectedIndex = CMB_Pipes_b.SelectedIndex Then
                ' -- Pipe_a and Pipe_b are same, so set Pipe_a to old value (from tag)
                CMB_Pipes_a.SelectedIndex = CInteger(CStr(CMB_Pipes_b.Tag), False)
            End If

            If CMB_Pipes_c.SelectedIndex = CMB_Pipes_b.SelectedIndex Then
                ' -- Pipe_c and Pipe_b are same, so set Pipe_c to old value (from tag)
                CMB_Pipes_c.SelectedIndex = CInteger(CStr(CMB_Pipes_b.Tag), False)
            End If
        End If

        ' -- Change the tag to new selection
        CMB_Pipes_b.Tag = ToSTR(CMB_Pipes_b.SelectedIndex)


        If Not AutoArranging Then

            If OPT_AutoArrange.Checked Then OPT_UserArrange.Checked = True

        End If

    End Sub
    ''' <summary>
    ''' Mirror of the pipe a handler. Any of a or b that now matches c is given c's previous index
    ''' from its Tag.
    ''' </summary>
    Private Sub CMB_Pipes_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Pipes_c.SelectedIndexChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        '**************************** ROUTINE 3 ***************************
        '*
        '*      SELECTED ITEM IN "PIPES c" LISTBOX HAS CHANGED
        '*
        '******************************************************************

        Dim new_c_index As Integer
        Dim new_c_value As Integer

        ' -- Get the new Pipe_c index and value
        new_c_index = CMB_Pipes_c.SelectedIndex

        ' -- This is the index in combo box

        If new_c_index < 0 Then Exit Sub

        If Not LoadFlag Then
            ChkCustomVal(CMB_CustomList)
        End If

        new_c_value = CMB_Pipes_c.RENVEVIAList(new_c_index).Value

        If new_c_value <> 0 Then
            ' -- New selection is not "N/A"
            If CMB_Pipes_a.SelectedIndex = CMB_Pipes_c.SelectedIndex Then
                ' -- Pipe_a and Pipe_c are same, so set Pipe_a to old value (from tag)
                CMB_Pipes_a.SelectedIndex = CInteger(CStr(CMB_Pipes_c.Tag), False)
            End If
            If CMB_Pipes_b.SelectedIndex = CMB_Pipes_c.SelectedIndex Then
                ' -- Pipe_b and Pipe_c are same, so set Pipe_b to old value (from tag)
                CMB_Pipes_b.SelectedIndex = CInteger(CStr(CMB_Pipes_c.Tag), False)
            End If
        End If

        ' -- Change the tag to new selection
        CMB_Pipes_c.Tag = ToSTR(CMB_Pipes_c.SelectedIndex)

        If Not AutoArranging Then

            If OPT_AutoArrange.Checked Then OPT_UserArrange.Checked = True

        End If

    End Sub

    ''' <summary>
    ''' The first character ("P") of the combo text is dropped, so "P12" gives 12. The result is
    ''' mapped to a pipe index, and the Jump button handler is called directly. An empty text or a
    ''' result of 0 does nothing.
    ''' </summary>
    Private Sub LBL_Pipes_a_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Pipes_a.DoubleClick
        Dim JumpToJctNumber As Integer
        If String.IsNullOrEmpty(CMB_Pipes_a.Text) Then Exit Sub
        JumpToJctNumber = CInteger(CMB_Pipes_a.Text.Substring(1), False)
        ' Remove the P
        If JumpToJctNumber = 0 Then
            Exit Sub
        End If

        JumpToPipeIndex = PipeIndexFromTag(JumpToJctNumber)

        BTN_Jump_Click(BTN_Jump, New EventArgs)
    End Sub

    ''' <summary>
    ''' Same as the pipe a label handler, reading combo b instead.
    ''' </summary>
    Private Sub LBL_Pipes_b_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Pipes_b.DoubleClick
        Dim JumpToJctNumber As Integer
        If String.IsNullOrEmpty(CMB_Pipes_b.Text) Then Exit Sub
        JumpToJctNumber = CInteger(CMB_Pipes_b.Text.Substring(1), False)
        ' Remove the P
        If JumpToJctNumber = 0 Then
            Exit Sub
        End If

        JumpToPipeIndex = PipeIndexFromTag(JumpToJctNumber)

        BTN_Jump_Click(BTN_Jump, New EventArgs)
    End Sub

End Class
