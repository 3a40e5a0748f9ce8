' Moves a screen junction's data between this form's controls and the working copy FormJctObj,
' then into the model array JctObj. New_JctLoad prepares FormJctObj and fills the combo lists,
' then calls Load_ScreenData to push the copy's fields into text boxes, option buttons, the loss
' multiplier grid and the constraint and design-alert lists. Transfer_Screen_Data reads the
' controls back into FormJctObj.JScreen, storing blank text as zero with "None" units or as -1.
' UnloadJctData validates, transfers, records undo and raw-data changes, and copies FormJctObj
' into JctObj(CurrentJctIndex). LoadFlag stays True during loading so ToggleHighlightTwice does
' nothing then.
Option Compare Text
Option Strict Off
Option Explicit On

Imports CodeBase.GlobalDeclarations
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Screen_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iSpecWinOptimization, Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData

    ''' <summary>
    ''' Fills the controls from FormJctObj, which must already be copied in. The unit combos, the
    ''' screen type list and the base area type list must already be loaded, because stored units
    ''' and values are matched against those lists. The text boxes are cleared first, so any value
    ''' whose units are not matched stays blank.
    ''' </summary>
    Private Sub Load_ScreenData()

        ' In EXE_Mode a failing step is skipped and the remaining controls are still filled.
        If EXE_Mode Then On Error Resume Next

        Dim i, j As Integer
        Dim Resp As Boolean
        Dim TempLossTypeFirst As Boolean
        Call SetupJctName(Me)
        If CurrentJctIndex > 0 Then Call SetConnectedPipeLabels()
        Me.TXT_FlowArea.Text = ""
        Me.TXT_R_D.Text = ""
        Me.TXT_Loss.Text = ""
        Me.TXT_RestrictedArea.Text = ""
        ' OriginalCustomData keeps the type data as it was when the form opened.
        ' Transfer_Screen_Data compares the edited data against it. Without a custom name it stays
        ' empty.
        OriginalCustomData = ""
        If CommonStrings.EmptyString(FormJctObj.CustomName) = False Then
            Call DBCustom_Mod.SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JScreen.BuildJctTypeData(True)
        End If
        With FormJctObj.JScreen

            ' The flow area text is written only when its units were found in the combo (Resp
            ' True), so a number is never shown beside the wrong units.
            If UnitsExist(.FlowAreaUnits) Then
                Resp = Change_ComboBox_ListIndex(Me.CMB_FlowAreaUnits, .FlowAreaUnits, False, False, False)
                If Resp Then Me.TXT_FlowArea.Text = ToSTR(.FlowArea)
            End If

            Call FindAreaDimensions()

            ' A stored LossType of 0 is changed to 1 on the object itself, not only in the
            ' display.
            If .LossType = 0 Then .LossType = 1

            'load screen type data
            If .ScreenType <= 3 Then
                ' Codes 0 to 3 index the standard list directly, because Load_ScreenTypes adds
                ' those entries in that order. For example, ScreenType 2 selects "Circular Wire
                ' Screen". Codes above 3 select the user-specified option.
                OPT_ScreenType_Standard.Checked = True
                Me.CMB_StandardTypeScreens.SelectedIndex = .ScreenType
            Else
                OPT_ScreenType_User.Checked = True
            End If

            ' R_D is shown only for ScreenType 1. A negative value, such as the -1 that
            ' Transfer_Screen_Data stores for a blank box, leaves the box empty.
            If .ScreenType = 1 Then
                If .R_D >= 0 Then Me.TXT_R_D.Text = ToSTR(.R_D)
            End If

            If .ScreenType = 4 Then
                ' For a user screen, LossType 1 and 2 both check the K constant option and 3
                ' checks the resistance curve. Only LossType 1 puts LossValueUser into TXT_Loss.
                ' Transfer_Screen_Data writes 1 back for the K constant option, so a stored 2 is
                ' saved as 1.
                Select Case .LossType
                    Case 1
                        OPT_Loss_KConstant.Checked = True
                    Case 2
                        OPT_Loss_KConstant.Checked = True
                    Case 3
                        OPT_Loss_ResistanceCurve.Checked = True
                End Select

                Select Case .LossType
                    Case 1
                        Me.TXT_Loss.Text = ToSTR(.LossValueUser)
                    Case 2
                        'not here
                    Case 3
                        'not here
                End Select
            Else
                ' The handler is called directly because setting Checked to a value it already has
                ' raises no CheckedChanged event, and the dependent controls still need updating.
                OPT_Loss_KConstant.Checked = True
                Call OPT_Loss_ConstantK_CheckedChanged(OPT_Loss_KConstant, New System.EventArgs())
                'fix for bug 9115
                If String.IsNullOrEmpty(Me.TXT_FlowArea.Text) = False Then CheckParameterMagnitude(TXT_FlowArea, "Flow Area", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, TempLossTypeFirst, False, True, "")
            End If

            With FormJctObj.JScreen.LossMultipliers
                ' Grid row i holds the X value in column 1 and Y groups 1 to 4 in columns 2 to 5.
                ' A Y value at or below GetSpecialOutputFlags(0, True) shows as blank. Groups 1
                ' and 3 are always written. Groups 2 and 4 are written only when NumYGroups > 1
                ' and the grid has enough columns.
                For i = 1 To .NumDataPoints
                    Me.GRD_LossMultiplier.set_TextMatrix(i, 1, ToSTR(.XValue(i)))
                    If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
                        Me.GRD_LossMultiplier.set_TextMatrix(i, 2, ToSTR(.YValue(i, 1)))
                    Else
                        Me.GRD_LossMultiplier.set_TextMatrix(i, 2, "")
                    End If

                    If .NumYGroups > 1 And Me.GRD_LossMultiplier.Cols > 3 Then
                        If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
                            Me.GRD_LossMultiplier.set_TextMatrix(i, 3, ToSTR(.YValue(i, 2)))
                        Else
                            Me.GRD_LossMultiplier.set_TextMatrix(i, 3, "")
                        End If
                    End If
                    If .YValue(i, 3) > GetSpecialOutputFlags(0, True) Then
                        Me.GRD_LossMultiplier.set_TextMatrix(i, 4, ToSTR(.YValue(i, 3)))
                    Else
                        Me.GRD_LossMultiplier.set_TextMatrix(i, 4, "")
                    End If

                    If .NumYGroups > 1 And Me.GRD_LossMultiplier.Cols > 5 Then
                        If .YValue(i, 4) > GetSpecialOutputFlags(0, True) Then
                            Me.GRD_LossMultiplier.set_TextMatrix(i, 5, ToSTR(.YValue(i, 4)))
                        Else
                            Me.GRD_LossMultiplier.set_TextMatrix(i, 5, "")
                        End If
                    End If

                Next i

                ' Resp is overwritten here and not checked; an unmatched unit leaves the combo as
                ' it was.
                Resp = Change_ComboBox_ListIndex(Me.CMB_MultiplierDiameterUnits, .XUnits, False, False, False)
            End With

            ' The base area type is selected by its stored value, not by its position. Only types
            ' 2 and above carry a user value and units, matching what Transfer_Screen_Data stores.
            Me.CMB_BaseAreaType.SelectedIndex = Me.CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)
            If .BaseAreaType >= 2 Then
                If UnitsExist(.BaseAreaUnits) Then
                    Me.CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(Me.CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
                    If Me.CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
                        Me.TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
                        ' The Leave handler is called directly so its processing of the box runs
                        ' as if the user had tabbed out. UpdateLossValue then runs even when the
                        ' units were not found.
                        Me.TXT_UserBaseArea_Leave(TXT_UserBaseArea, New System.EventArgs())
                    End If
                    Call UpdateLossValue()
                End If
            End If

            ' Unlike the flow area, the restricted area text is written whether or not the unit
            ' combo matched.
            If UnitsExist(.RestrictedAreaUnits) Then
                Resp = Change_ComboBox_ListIndex(Me.CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
                Me.TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
            End If


            ' Stored constraint names are matched by text, and a name missing from the list is
            ' skipped silently. The three selection buttons are enabled only when the list has
            ' entries.
            Call JctConstraints.LoadConstraintList(Me.LST_Constraints, 14)
            For i = 1 To .NumConstraints
                j = Find_ListBox_ListIndex(Me.LST_Constraints, .ConstraintName(i), False, False)
                If j >= 0 Then Me.LST_Constraints.SetItemChecked(j, True)
            Next i
            Me.BTN_SelectConstraint_All.Enabled = (Me.LST_Constraints.RENVEVIAList.Count > 0)
            Me.BTN_SelectConstraint_None.Enabled = (Me.LST_Constraints.RENVEVIAList.Count > 0)
            Me.BTN_SelectConstraint_Invert.Enabled = (Me.LST_Constraints.RENVEVIAList.Count > 0)
            Call ClearOptions(Me.FRM_Optimize)

            ' OptimizeFlag 3 selects the cost-report option only when no automated sizing is used
            ' anywhere. Any other value leaves every option cleared by ClearOptions.
            Select Case .OptimizeFlag
                Case 0
                    Me.OPT_IncludeCost_DoNotInclude.Checked = True
                Case 2
                    Me.OPT_IncludeCost_CostReportOnly.Checked = True
                Case 3
                    If IsAutomatedSizingUsedAny() = False Then Me.OPT_IncludeCost_CostReportOnly.Checked = True
            End Select

            Call FillJctCostInfo(Me.LST_CostsInfo, FormJctObj)
        End With

        With FormJctObj
            ' SaveDAIDs keeps a 1-based copy of the alert set IDs as loaded, and element 0 is
            ' unused. Only alerts with DesignAlertVersion 2 or above are checked in the list,
            ' found by item data rather than by text.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For i = 1 To .NumDesignAlerts
                SaveDAIDs(i) = .DesignAlertSetID(i)
            Next i
            DesignAlertMgr.FillDesignAlertCheckedList(Me.LST_DesignAlerts, 1, False)
            For i = 1 To .NumDesignAlerts
                If .DesignAlertVersion(i) >= 2 Then
                    j = Find_ListBox_ItemData_ListIndex(Me.LST_DesignAlerts, .DesignAlertSetID(i))
                    If j >= 0 Then Me.LST_DesignAlerts.SetItemChecked(j, True)
                End If
            Next
        End With

        ' The tab indicators are updated last, after the lists they count have been filled.
        Call Junction_Mod.LoadCommonJctData(Me)
        RawDataFileName = FormJctObj.RawDataFileName
        Call CheckOptionalDataOnTab()
        Call CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' Each cost option passes its own pair of values with the count of selected constraint items.
    ''' If no option is checked, nothing is updated.
    ''' </summary>
    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged

        If Me.OPT_IncludeCost_DoNotInclude.Checked Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, -1, 0, Me.LST_Constraints.SelectedItems.Count)
        ElseIf Me.OPT_IncludeCost_CostReportOnly.Checked Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 0, 1, Me.LST_Constraints.SelectedItems.Count)
        ElseIf Me.OPT_IncludeCost_All.Checked Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 1, 2, Me.LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    ''' <summary>
    ''' Copies the current edits into FormJctObj with ChangeTag False, then lists what is still
    ''' undefined. The status therefore reflects unsaved edits without committing them to JctObj.
    ''' </summary>
    Private Sub UpdateStatusList()

        If EXE_Mode Then On Error Resume Next
        Call Transfer_Screen_Data(False)

        Call FormJctObj.ShowSpecWindowStatus(Me.LST_Undefined)
    End Sub

    ''' <summary>
    ''' The item values 0 to 3 follow the same order as the ScreenType codes, which Load_ScreenData
    ''' and Transfer_Screen_Data both rely on. The adds are bracketed by BindStart and BindEnd, and
    ''' the entry with value 0 is selected first.
    ''' </summary>
    Private Sub Load_ScreenTypes()

        With Me.CMB_StandardTypeScreens

            .BindStart()

            .RENVEVIAListAdd("Perforated Plate (Sharp-Edged)", 0)
            .RENVEVIAListAdd("Perforated Plate (Round-Edged)", 1)
            .RENVEVIAListAdd("Circular Wire Screen", 2)
            .RENVEVIAListAdd("Silk Thread Screen", 3)

            .BindEnd()

            Me.CMB_StandardTypeScreens.SelectedIndex = .RENVEVIAListGetIndex(0)
        End With

    End Sub

    ''' <summary>
    ''' Must run before Load_ScreenData, which matches stored unit strings against these four lists.
    ''' </summary>
    Private Sub Load_Units()

        If EXE_Mode Then On Error Resume Next

        Call Units_Mod.Load_Area_Units(Me.CMB_RestrictedAreaUnits)
        Call Units_Mod.Load_Area_Units(Me.CMB_FlowAreaUnits)
        Call Units_Mod.Load_Temperature_Units(Me.CMB_InitialTemperatureUnits)
        Call Units_Mod.Load_Diameter_Units(Me.CMB_MultiplierDiameterUnits)

    End Sub

    ''' <summary>
    ''' CurrentJctIndex 0 means no single junction is edited. In that case SetGlblEdt disables the
    ''' number and pipe controls. Custom-review and global-edit usage copy JctObj(0) in full, and
    ''' other usage copies only its icon index and rotation. Otherwise the selected junction's pipes
    ''' are refreshed before it is copied. ParentJctIndex is set to the negative index, so index 7
    ''' gives -7.
    ''' </summary>
    Private Sub New_JctLoad()

        If EXE_Mode Then On Error Resume Next

        Me.BTN_Cancel.Enabled = True

        ' LoadFlag stays True until after the highlight toggle below, so ToggleHighlightTwice does
        ' nothing while controls are being filled.
        LoadFlag = True
        'load data into form
        'load object properties
        If CurrentJctIndex = 0 Then
            Call SetGlblEdt()

            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then FormJctObj.CopyMeFrom(JctObj(0), 1)
        Else
            Call JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            Call FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            Me.TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            FormJctObj.SpecificJunctionType.ParentJctIndex = 0 - CurrentJctIndex
        End If

        'load unit comboboxes
        Call Load_Units()
        'load custom data list
        Call LoadCustomData(CMB_CustomList, 14)

        'load jct same as list
        Call LoadJctsIntoCombo(Me.CMB_SameAs, 14, False, (FormJctObj.Number), False, False, True, False)

        'load screen type list boxes
        Call Load_ScreenTypes()
        Call LoadUserBaseAreaTypes(Me.CMB_BaseAreaType, 0, False)

        'black out k-curve spec area
        Me.TXT_Loss.BackColor = System.Drawing.SystemColors.ButtonFace

        'load page data
        Dim CopiedJctNumber As Integer
        ' A positive parent index inserts a "Parent Junction Data" entry at the top of the same-as
        ' list, with that index as its value. SelectedIndex -1 leaves it unselected.
        CopiedJctNumber = ScenarioMgr.FindParentArrayIndex(1, (JctObj(CurrentJctIndex).Number))

        If CopiedJctNumber > 0 Then
            Me.CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", CopiedJctNumber)
            Me.CMB_SameAs.SelectedIndex = -1
        End If
        Call Load_ScreenData()

        ' Review usages and read-only scenarios make the form read-only. NoJump usage only
        ' disables the Jump button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            Call SetupReadOnly()
        Else
            If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                Call SetupReadOnly()
            Else
                If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then Me.BTN_Jump.Enabled = False
            End If
        End If
        ' With no multiplier points and a visible graph tab, tab index 1 is shown. Otherwise tab
        ' index 0 is shown.
        If FormJctObj.JScreen.LossMultipliers.NumDataPoints = 0 And TAB_Curve_Graph.TabVisible Then
            TAB_Curve.SelectedIndex = 1
        Else
            TAB_Curve.SelectedIndex = 0
        End If
        Me.HighlightOn = CheckHighlight()
        'toggle highlighting to vital modes
        Call ScreenForm_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.F2))

        ' LoadFlag is cleared before the elevation default is applied.
        LoadFlag = False

        'fill in last elevation data if not already filled in
        If String.IsNullOrEmpty(Me.TXT_Elevation.Text) Then Call SetLastElevationData(Me.CMB_ElevationUnits, Me.TXT_Elevation)


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


    Private Sub SetConnectedPipeLabels()

        Call SetPipeLabels(Me, True)

    End Sub

    ''' <summary>
    ''' Global edit has no single junction number or connected pipes, so these controls are blanked
    ''' or disabled.
    ''' </summary>
    Private Sub SetGlblEdt()

        Me.TXT_JctNumber.Text = ""
        Me.TXT_JctNumber.Enabled = False
        Me.LBL_JctNumber.Enabled = False
        Me.BTN_Jump.Enabled = False
        Me.LBL_UpstreamPipe.Enabled = False
        Me.LBL_DownstreamPipe.Enabled = False
        Me.LBL_ConnectedPipe_Upstream.Text = "None"
        Me.LBL_ConnectedPipe_Upstream.Enabled = False
        Me.LBL_ConnectedPipe_Downstream.Text = "None"
        Me.LBL_ConnectedPipe_Downstream.Enabled = False

    End Sub

    ''' <summary>
    ''' Two F2 presses leave the highlight state as it was but redraw the labels. Nothing happens
    ''' during loading.
    ''' </summary>
    Private Sub ToggleHighlightTwice()

        'turn all labels to off then back on again
        If LoadFlag = False Then
            Call ScreenForm_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.F2))
            Call ScreenForm_KeyDown(Me, New KeyEventArgs(System.Windows.Forms.Keys.F2))
        End If

    End Sub


    ''' <summary>
    ''' ChangeTag is passed on to XferCommonJctData. The steps run in this order: common data,
    ''' screen fields, the multiplier table, optimization, raw data, the custom-name check, then
    ''' design alerts.
    ''' </summary>
    Private Sub Transfer_Screen_Data(ByVal ChangeTag As Boolean)

        Dim CustomDataSource As datasourceEnum
        Dim Loss_AreaArray(5) As Single

        If EXE_Mode Then On Error Resume Next

        'transfer data from form to data structure

        Dim i, j As Integer
        Call XferCommonJctData(Me, ChangeTag)
        With FormJctObj.JScreen

            If OPT_ScreenType_Standard.Checked Then
                ' The standard type code is the combo's SelectedIndex. With nothing selected it is
                ' -1, and ScreenType becomes -1.
                .ScreenType = Me.CMB_StandardTypeScreens.SelectedIndex
            Else
                .ScreenType = 4
            End If

            ' If neither loss option is checked, LossType keeps its previous value.
            If OPT_Loss_KConstant.Checked = True Then
                .LossType = 1
            ElseIf OPT_Loss_ResistanceCurve.Checked = True Then
                .LossType = 3
            End If

            Select Case .LossType
                Case 2, 3
                    .LossValueUser = 0.0F
                Case Else
                    .LossValueUser = CommonNumbers.CSingle(Me.TXT_Loss.Text, False, False)
            End Select

            ' A blank flow area is stored as 0 with "None" units. Load_ScreenData then skips it
            ' because those units are not found.
            If String.IsNullOrEmpty(Me.TXT_FlowArea.Text) = False Then
                .FlowArea = CommonNumbers.CSingle(Me.TXT_FlowArea.Text, False, False)
                .FlowAreaUnits = Me.CMB_FlowAreaUnits.Text
            Else
                .FlowArea = 0.0F
                .FlowAreaUnits = "None"
            End If

            If String.IsNullOrEmpty(Me.TXT_R_D.Text) = False Then
                .R_D = CommonNumbers.CSingle(Me.TXT_R_D.Text, False, False)
            Else
                .R_D = -1.0F
            End If

            .BaseAreaUnits = "None"

            ' A negative selected value, meaning no selection, is clamped to 0. Types 0 and 1
            ' store no user value.
            .BaseAreaType = Me.CMB_BaseAreaType.RENVEVIAListSelectedValue()
            If .BaseAreaType < 0 Then .BaseAreaType = 0

            If .BaseAreaType >= 2 Then
                .BaseAreaValue = CommonNumbers.CSingle(Me.TXT_UserBaseArea.Text, False, False)
                .BaseAreaUnits = Me.CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = 0.0F
                .BaseAreaUnits = "None"
            End If

            If String.IsNullOrEmpty(Me.TXT_RestrictedArea.Text) = False Then
                .RestrictedArea = CommonNumbers.CSingle(Me.TXT_RestrictedArea.Text, False, False)
                .RestrictedAreaUnits = Me.CMB_RestrictedAreaUnits.Text
            Else
                .RestrictedArea = 0.0F
                .RestrictedAreaUnits = "None"
            End If

            With Me.GRD_LossMultiplier
                ' The multiplier table is rebuilt from scratch on every transfer. A row whose
                ' column 1 is not numeric is dropped entirely. Loss_AreaArray uses indices 2 to 5
                ' so they line up with the grid columns. A non-numeric Y cell becomes
                ' GetSpecialOutputFlags(3, False). For example, a row of 2.5, 0.8, blank, 1.1,
                ' blank adds (2.5, 0.8, flag, 1.1, flag).
                Call FormJctObj.JScreen.ClearAllLossMultipliers(False)
                FormJctObj.JScreen.LossMultipliers.XUnits = Me.CMB_MultiplierDiameterUnits.Text
                For i = 1 To .Rows - 1
                    If IsNumeric(.get_TextMatrix(i, 1)) Then
                        For j = 2 To 5
                            If IsNumeric(.get_TextMatrix(i, j)) Then
                                Loss_AreaArray(j) = CommonNumbers.CSingle(.get_TextMatrix(i, j), False, False)
                            Else
                                Loss_AreaArray(j) = CommonNumbers.CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                            End If
                        Next j
                        Call FormJctObj.JScreen.AddLossMultiplier_Arrow(CommonNumbers.CSingle(.get_TextMatrix(i, 1), False, False), Loss_AreaArray(2), Loss_AreaArray(3), Loss_AreaArray(4), Loss_AreaArray(5))
                    End If
                Next i
            End With

            Call TransferOptimizationData()

        End With


        ' Mode 3 updates every reference while FormJctObj still holds the old file name, and only
        ' then replaces it with the new RefKey. If there is no pending raw data and the name
        ' differs from the model junction's, mode 4 is set for UnloadJctData to act on.
        If (Not (TempRawDataObj Is Nothing)) And TempRawDataOverwrite > 0 Then
            Call ComponentData.SetRawData(TempRawDataObj, TempRawDataOverwrite)
            If TempRawDataOverwrite = 3 Then
                Call ComponentData.RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.RawDataFileName, TempRawDataObj.RefKey, 0)
            End If
            FormJctObj.RawDataFileName = TempRawDataObj.RefKey
        ElseIf FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName And CommonStrings.EmptyString(FormJctObj.RawDataFileName) = False Then
            TempRawDataOverwrite = 4
        End If

        Dim CustomPipeData As String

        Dim CustomCompUnitsData As String

        ' The edited type data is compared with OriginalCustomData. Outside custom-edit usage,
        ' non-custom fields are removed first. If any field in the result is not null, the
        ' junction no longer matches its custom entry and CustomName becomes "None".
        If CommonStrings.EmptyString(FormJctObj.CustomName) = False Then
            CustomPipeData = FormJctObj.JScreen.BuildJctTypeData(True)
            CustomCompUnitsData = FormJctObj.JScreen.BuildJctTypeScenarioData(3, 2, CustomPipeData, 0, 2, OriginalCustomData, 0, 0, CustomDataSource, "", -1, 0, 0, 0)

            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then CustomCompUnitsData = FormJctObj.JScreen.RemoveNonCustomData(CustomCompUnitsData)

            If CommonStrings.AreAllFieldsNull(CustomCompUnitsData, 0) = False Then FormJctObj.CustomName = "None"

        End If

        With FormJctObj
            ' Design alerts are rebuilt from the checked items, each added as version 2.
            .ClearAllDesignAlerts()
            For Each objListItem As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(objListItem.Value, 2, ComponentData.objtypesEnum.objtypeJct)
            Next objListItem
        End With

    End Sub


    ''' <summary>
    ''' Returns False to keep the form open, either when DataOnCloseOK fails or when the user
    ''' cancels.
    ''' </summary>
    Private Function UnloadJctData() As Boolean

        Dim TempIndexArr(ScenarioMgr.NumParentJcts) As Boolean
        Dim RawDataRef As String
        Dim OKToContinue As Boolean
        OKToContinue = True

        If EXE_Mode Then On Error Resume Next

        If DataOnCloseOK() = False Then
            UnloadJctData = False
            Exit Function
        End If


        ' In normal usage, a changed number for a real junction asks the user to confirm.
        ' Cancelling restores the output and saved-state flags and returns False. Confirming marks
        ' the output for erasing and skips the save-state calculation below.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            If CommonNumbers.CInteger(Me.cTXT_JctNumber.Text, False) <> FormJctObj.Number Then
                If Me.cCurrentJctIndex > 0 Then
                    OKToContinue = False
                    SuppressClearOutput = False
                    If UserCancelCheck(False, False) Then
                        SuppressClearOutput = True
                        ModelSavedStateAfterClose = ModelSavedFlag
                        Return False
                    End If
                    ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                End If
            End If
        End If

        ' ChangeTag True is used here, unlike the status refresh, which passes False.
        Transfer_Screen_Data(True)

        If FormUsage = specwinUsageEnum.specwinUsageNormal And OKToContinue = True Then
            ' The save state is worked out against the build strings captured when the form
            ' opened. A result of -999 restores ModelSavedFlag and returns False.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                Return False
            End If
        End If

        ' A changed image size on a selected junction flags a graphics change.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then GraphicsChange = True

        ' The undo action records the object's number and the number typed in the box as a pair.
        If FormJctObj.Number <> CommonNumbers.CInteger(Me.cTXT_JctNumber.Text, False) Then
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CommonNumbers.CInteger(Me.cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        With JctObj(CurrentJctIndex)
            ' RawDataRef keeps the old file name before CopyMeFrom overwrites it, because the
            ' reference update below needs it.
            RawDataRef = .RawDataFileName

            'check to see if data was current - if not, change it so that correctly displayed
            If .RawDataFileName <> FormJctObj.RawDataFileName And CommonStrings.EmptyString(.RawDataFileName) = False Then
                Call RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
            End If

            .CopyMeFrom(FormJctObj, 2)
        End With


        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then Call DoFinalJctSpecXfer(Me, CurrentJctIndex)
        With JctObj(CurrentJctIndex)
            ' The remembered elevation feeds SetLastElevationData when the next form opens with a
            ' blank elevation.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With

        ' Clearing a previously set raw data name also triggers the mode 4 handling below.
        If CommonStrings.EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And CommonStrings.EmptyString(RawDataRef) = False Then TempRawDataOverwrite = 4
        'if nonviewing raw data was imported, save it here and save it to the raw data folder
        'make sure to only run this part once - will erase data if run second time

        'raw data values are TempMultiDataFlag and a numeric value or -1
        If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then
            ' TempIndexArr is sized to NumParentJcts and every element is left False. References
            ' are then moved from the old name in RawDataRef to the junction's new name.
            With ScenarioMgr
                Call .Scenario(.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, TempIndexArr, False)

            End With
            With JctObj(CurrentJctIndex)
                Call RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, RawDataRef, .RawDataFileName)
            End With
        End If

        UnloadJctData = True

    End Function

    ''' <summary>
    ''' Tab image 3 shows when any design alert is checked. Image -1 removes it.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()

        With TAB_DesignAlerts
            TAB_DesignAlerts.Text = TAB_DesignAlerts.Text.Trim()
            If Me.LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With

    End Sub
End Class
