' Edits one area-change junction. New_JctLoad copies the stored junction (or junction 0 for a new
' or global edit) into FormJctObj, fills the combo boxes and then calls Load_AreaChangeData to
' push the JAreaChange fields into the controls. SetConnectedPipeData reads the two attached
' pipes, works out their flow areas and sets ExpandContractType and the area ratio label.
' UpdateLossValue uses that label to decide whether a loss can come from Calculate_K, and the
' angle, base area and loss box handlers rerun it. Transfer_AreaChange_Data then walks the
' controls in reverse, writing them back into FormJctObj, while LoadFlag stays True during loading
' so handlers that test it skip their work.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports RENVEVIA.RENVEVIAFunctions

Partial Friend Class AreaChange_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    ''' <summary>
    ''' Pushes FormJctObj.JAreaChange into the controls. New_JctLoad calls it only after FormJctObj
    ''' is copied and the unit and base area combos are filled, so the later combo lookups have
    ''' lists to search.
    ''' </summary>
    Private Sub Load_AreaChangeData()
        'This module loads data from the junction form class into the specific windows form
        Dim DAIndex, DAIDIndex, DAID As Integer
        Dim CMBIndex As Integer

        ' In EXE_Mode a runtime error moves on to the next statement, so a failing step leaves its
        ' control unset instead of stopping the load.
        If EXE_Mode Then On Error Resume Next

        SetupJctName(Me)

        If CurrentJctIndex > 0 Then
            SetConnectedPipeData()
        End If

        ' Both boxes are cleared so a value left from an earlier junction does not remain when the
        ' stored angle or loss is negative.
        TXT_Angle.Text = "" 'Always start with no value entered

        TXT_Loss.Text = ""

        ' This snapshot of the custom data at load is passed with the edited data to
        ' BuildJctTypeScenarioData in Transfer_AreaChange_Data.
        OriginalCustomData = "" 'clear last loaded data
        If Not EmptyString(FormJctObj.CustomName) Then
            DBCustom_Mod.SetCustomCombo(Me) 'load the custom combo for the objects on the form
            OriginalCustomData = FormJctObj.JAreaChange.BuildJctTypeData(True)
        End If

        With FormJctObj.JAreaChange
            ClearOptions(FRM_Type)
            ' ACType 0, 1 and 2 select conical, abrupt and user specified. Any other value leaves
            ' every option cleared by ClearOptions.
            Select Case .ACType
                Case 0 'conical
                    OPT_Type_Conical.Checked = True
                Case 1 'abrupt
                    OPT_Type_Abrupt.Checked = True
                Case 2 'user specified
                    OPT_Type_User.Checked = True
            End Select

            ' The angle and the computed loss are shown only for a standard type whose options the
            ' pipe geometry left enabled; otherwise the stored user loss is shown. For example,
            ' ACType 0 with Angle 30 shows "30" and fills TXT_Loss from Calculate_K, while ACType
            ' 2 shows LossValueUser.
            If .ACType <= 1 And OPT_Type_Conical.Enabled = True And OPT_Type_Abrupt.Enabled = True Then 'user specified = 2
                ' Zero is written explicitly because the "###.###" format turns 0 into an empty
                ' string. A value like 12.5 shows as "12.5", and a negative angle leaves the box
                ' blank.
                If .Angle = 0# Then
                    TXT_Angle.Text = "0"
                ElseIf .Angle > 0.0# Then
                    TXT_Angle.Text = .Angle.ToString("###.###")
                End If

                Call UpdateLossValue() 'Calculate_K
            Else
                ' -1 is stored when the loss box is blank, so only non-negative values are shown.
                If .LossValueUser >= 0.0# Then 'User specified
                    TXT_Loss.Text = ToSTR(.LossValueUser)
                End If
            End If

            If Not EmptyString(FormJctObj.CustomName) Then
                'if this is custom data just want to load what was stored
                .Transition = 0
            Else
                ' ExpandContractType was set by SetConnectedPipeData from the pipe areas, so a
                ' non-custom junction takes its transition from the current pipes and not from
                ' stored data.
                .Transition = ExpandContractType
            End If

            ' ClearOptions above may have unchecked the user specified option. Running the pipe
            ' pass again re-applies the geometry rule that checks it and disables the standard
            ' types.
            If CurrentJctIndex > 0 Then
                SetConnectedPipeData()
            End If

            ' RENVEVIAListGetIndex maps the stored BaseAreaType value to its position in the
            ' combo.
            CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)

            ' Base area types 2 and above carry their own value and units. The value is shown only
            ' when the stored units can be selected in the units combo, and the loss is then
            ' recomputed.
            If .BaseAreaType >= 2 Then
                If UnitsExist(.BaseAreaUnits) Then
                    CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
                    If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
                        TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
                    End If
                    Call UpdateLossValue() 'Calculate_K
                End If
            End If

            ' The restricted area value is shown only when its stored units exist and could be
            ' selected in the units combo.
            If UnitsExist(.RestrictedAreaUnits) Then
                CMBIndex = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
                If CMBIndex = True Then
                    TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
                End If
            End If

            'set the pointer for the cost option
            Select Case .OptimizeFlag
                Case ObjOptimizeFlagEnum.objoptimizeFlag_DoNotInclude
                    OPT_Cost_DoNotInclude.Checked = True
                Case ObjOptimizeFlagEnum.objoptimizeFlag_CostReportOnly
                    OPT_Cost_CostReportOnly.Checked = True
                Case ObjOptimizeFlagEnum.objoptimizeFlag_IncludeAll
                    ' On screen, IncludeAll drops to CostReportOnly when no automated sizing is in
                    ' use. On transfer, TransferOptimizationData rewrites the stored flag from the
                    ' options.
                    If IsAutomatedSizingUsedAny() = True Then
                        OPT_Cost_IncludeAll.Checked = True
                    Else
                        'Optimization is turned on but sizing is not enabled.
                        OPT_Cost_CostReportOnly.Checked = True
                    End If
            End Select

            'fill the monetary cost info
            FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End With

        'fill the design alert list, restore data prior to filling, this avoids clearing the list
        With FormJctObj
            ' SaveDAIDs is used from index 1 to NumDesignAlerts; ReDim with N gives N+1 slots, so
            ' slot 0 stays unused. With no alerts, the loops below do not run.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For DAIndex = 1 To .NumDesignAlerts
                SaveDAIDs(DAIndex) = .DesignAlertSetID(DAIndex)
            Next DAIndex
            'clear the list
            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

            'set the checks based on the data
            For DAIndex = 1 To .NumDesignAlerts
                ' Only alerts of version 2 or later are checked. An ID that the refilled list does
                ' not hold (index below 0) is skipped.
                If .DesignAlertVersion(DAIndex) >= 2 Then
                    DAID = .DesignAlertSetID(DAIndex)
                    DAIDIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, DAID)
                    If DAIDIndex >= 0 Then
                        LST_DesignAlerts.SetItemChecked(DAIDIndex, True)
                    End If
                End If
            Next DAIndex
        End With

        'show the common tab information for base, use the procedure that is in the MODULE Base.mod
        LoadCommonJctData(Me)

        ' These run last so the tab markers reflect the fully loaded controls.
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Prepares the form for one junction in a fixed order: copy data into FormJctObj, fill the
    ''' combos, load the data, then apply read-only state, highlighting and the elevation default.
    ''' </summary>
    Private Sub New_JctLoad()
        Dim PipeIndex, CMBIndex As Integer

        If EXE_Mode Then On Error Resume Next

        BTN_Cancel.Enabled = True

        ' LoadFlag stays True until near the end so TXT_Loss_KeyDown and ToggleHighlightTwice
        ' ignore the programmatic changes made while loading.
        LoadFlag = True

        '****change pipe data*****
        If CurrentJctIndex = 0 Then 'this is adding a new pipe

            'set up the globally editing form view known data
            SetGlblEdt()

            ' A custom junction review copies all of junction 0's data. Other usages take only the
            ' icon and rotation, but a global edit then copies the full data below anyway.
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1) 'used for the global edit
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1) 'used for the global edit
            End If
        Else
            'set any attached pipe if present
            Call JctObj(CurrentJctIndex).SetConnectedPipes(True, False)

            'set the real-time pipe object equal to the data from the global array
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)

            'display the current pipe number
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)

            ' JctIndex records which array slot this form edits. ParentJctIndex is set to the
            ' negated index.
            FormJctObj.JctIndex = CurrentJctIndex

            'need to set the parent pipe index
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex

        End If

        'load the comboboxes with needed data
        Call Load_Temperature_Units(CMB_InitialTemperatureUnits)

        ' Area units must be loaded before Load_AreaChangeData selects the stored restricted area
        ' units.
        Call Load_Area_Units(CMB_RestrictedAreaUnits)

        'load custom data
        Call LoadCustomData(CMB_CustomList, 5)

        'need the pipe number to compare, only fill with other pipes
        Call LoadJctsIntoCombo(CMB_SameAs, 5, False, FormJctObj.Number, False, False, True, False)

        'if this pipe is being edited then add the parent pipe to the combo
        PipeIndex = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)

        'add the parent pipe at the top of the list
        If PipeIndex > 0 Then
            ' When the scenario manager finds a parent copy of this junction, a "Parent Junction
            ' Data" entry holding its array index is placed first in the Same As list. The
            ' selection is then cleared so nothing is chosen by default.
            Call CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", PipeIndex)
            CMB_SameAs.SelectedIndex = -1
        End If

        ' Base area types must be loaded before Load_AreaChangeData selects the stored type.
        LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)

        'fill the boxes with the current data
        Call Load_AreaChangeData()

        'setup form for read only
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Or ComponentData.Lock.GetIsReadOnly = True Then
            ' Review usages, a read-only lock or a read-only scenario all lock the form. Otherwise
            ' only the no-jump usage disables Jump, and that happens before CheckHighlight reads
            ' the enabled states.
            SetupReadOnly()
        ElseIf ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            SetupReadOnly()
        Else
            'This form has to be set for jump prior to a call to the CheckHighlight, it uses enabed to determine is highlights can be set
            If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
                BTN_Jump.Enabled = False
            End If
        End If

        'set boolean
        HighlightOn = CheckHighlight()

        ' Sends F2 through the form's key handler, the same key that ToggleHighlightTwice sends
        ' twice.
        Call AreaChangeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))

        LoadFlag = False

        If String.IsNullOrEmpty(TXT_Elevation.Text) Then
            ' Runs only when loading left the elevation box empty.
            SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' After HideAllImages, at most one transition picture is made visible at the fixed spot (350,
    ''' 30). The conical option picks a cone image, any other type picks an abrupt image, and a
    ''' transition that is neither expansion nor contraction hides the image label instead.
    ''' </summary>
    Private Sub ArrangeImages()
        Const LeftPos As Integer = 350
        Const TopPos As Integer = 30

        If EXE_Mode Then On Error Resume Next

        HideAllImages() 'hide all the images

        LBL_Image.Visible = True

        If OPT_Type_Conical.Checked Then
            If ExpandContractType = ExpandContractTypeEnum.juncExpansion Then
                IMG_ExpansionCone.Left = LeftPos
                IMG_ExpansionCone.Top = TopPos
                IMG_ExpansionCone.Visible = True
            ElseIf ExpandContractType = ExpandContractTypeEnum.juncContraction Then
                IMG_ContractionCone.Left = LeftPos
                IMG_ContractionCone.Top = TopPos
                IMG_ContractionCone.Visible = True
            Else
                LBL_Image.Visible = False
            End If
        Else
            If ExpandContractType = ExpandContractTypeEnum.juncExpansion Then
                IMG_ExpansionAbrupt.Left = LeftPos
                IMG_ExpansionAbrupt.Top = TopPos
                IMG_ExpansionAbrupt.Visible = True
            ElseIf ExpandContractType = ExpandContractTypeEnum.juncContraction Then
                IMG_ContractionAbrupt.Left = LeftPos
                IMG_ContractionAbrupt.Top = TopPos
                IMG_ContractionAbrupt.Visible = True
            Else
                LBL_Image.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the pipes named by PipeNumber(1) and PipeNumber(2) as upstream and downstream. If
    ''' either pipe has geometry 1, 2 or 4, the user specified type is forced. When both pipes have
    ''' geometry 0 or 3 with known units, each flow area is computed; if either area is missing, the
    ''' ratio label reads "Undefined", which makes UpdateLossValue skip Calculate_K.
    ''' </summary>
    Private Sub SetConnectedPipeData()
        'sets the connected pipe data and loads the area ratio
        Dim UpstreamPipeIndex, UpstreamPipeTag, DownstreamPipeTag, DownstreamPipeIndex As Integer
        Dim UpstreamDia, DownstreamDia As Single
        If EXE_Mode Then On Error Resume Next

        Call SetPipeLabels(Me, True)

        UpstreamPipeTag = FormJctObj.PipeNumber(1)
        DownstreamPipeTag = FormJctObj.PipeNumber(2)
        ' A tag may be negative. Its magnitude is used for the lookup, and its sign is kept for
        ' the direction test below.
        UpstreamPipeIndex = PipeIndexFromTag(Abs(UpstreamPipeTag))
        DownstreamPipeIndex = PipeIndexFromTag(Abs(DownstreamPipeTag))

        ' -1 marks an area that could not be computed. Despite the Dia names, these variables hold
        ' areas.
        UpstreamDia = -1.0#
        DownstreamDia = -1.0#
        ' Geometry 1, 2 or 4 on the upstream pipe checks the user specified type and disables both
        ' standard types. The downstream block below repeats this rule.
        If UpstreamPipeTag <> 0 Then
            Select Case PipeObj(UpstreamPipeIndex).Geometry
                Case 1
                    OPT_Type_User.Checked = True
                    OPT_Type_Conical.Enabled = False
                    OPT_Type_Abrupt.Enabled = False
                Case 2
                    OPT_Type_User.Checked = True
                    OPT_Type_Conical.Enabled = False
                    OPT_Type_Abrupt.Enabled = False
                Case 4
                    OPT_Type_User.Checked = True
                    OPT_Type_Conical.Enabled = False
                    OPT_Type_Abrupt.Enabled = False
                Case Else
            End Select
        End If
        If DownstreamPipeTag <> 0 Then
            Select Case PipeObj(DownstreamPipeIndex).Geometry 'downstream
                Case 1
                    OPT_Type_User.Checked = True
                    OPT_Type_Conical.Enabled = False
                    OPT_Type_Abrupt.Enabled = False
                Case 2
                    OPT_Type_User.Checked = True
                    OPT_Type_Conical.Enabled = False
                    OPT_Type_Abrupt.Enabled = False
                Case 4
                    OPT_Type_User.Checked = True
                    OPT_Type_Conical.Enabled = False
                    OPT_Type_Abrupt.Enabled = False
                Case Else
            End Select
        End If
        ' Areas are computed only when both ends are attached. 0.785398175 is pi/4, so a 1 ft
        ' inner diameter gives 0.785 sq ft and 0.5 ft gives 0.196 sq ft.
        If UpstreamPipeTag <> 0 And DownstreamPipeTag <> 0 Then
            Select Case PipeObj(UpstreamPipeIndex).Geometry
                Case 0, 3
                    If UnitsExist(PipeObj(UpstreamPipeIndex).IDUnits) = True Then
                        UpstreamDia = 0.785398175 * PipeObj(UpstreamPipeIndex).IDFeet(diaChangeEnum.diaInput) ^ 2
                    End If
                Case Else
            End Select
            Select Case PipeObj(DownstreamPipeIndex).Geometry
                Case 0, 3
                    If UnitsExist(PipeObj(DownstreamPipeIndex).IDUnits) = True Then
                        DownstreamDia = 0.785398175 * PipeObj(DownstreamPipeIndex).IDFeet(diaChangeEnum.diaInput) ^ 2
                    End If
                Case Else
            End Select
        End If

        Call HideAllImages()

        If UpstreamDia < 0.0# Or DownstreamDia < 0.0# Then
            LBL_AreaRatioHeader.Text = "Area ratio (A1/A2):"
            LBL_AreaRatio.Text = "Undefined"
        Else
            ' Images are arranged here, only when both areas exist.
            Call ArrangeImages()

            ' For example, with a positive upstream tag, an upstream area of 0.785 and a
            ' downstream area of 0.196, this is a contraction with header A2/A1 and ratio
            ' 0.196/0.785 shown as "0.25". Equal areas fall to expansion with ratio "1.0".
            If (UpstreamPipeTag > 0 And UpstreamDia > DownstreamDia) Or (DownstreamPipeTag > 0 And DownstreamDia > UpstreamDia) Then
                ExpandContractType = ExpandContractTypeEnum.juncContraction
                LBL_AreaRatioHeader.Text = "Area ratio (A2/A1):"
            Else
                ExpandContractType = ExpandContractTypeEnum.juncExpansion
                LBL_AreaRatioHeader.Text = "Area ratio (A1/A2):"
            End If
            ' The smaller area is always divided by the larger, so for positive areas the ratio
            ' lies between 0 and 1.
            If UpstreamDia > DownstreamDia Then
                LBL_AreaRatio.Text = (DownstreamDia / UpstreamDia).ToString("0.0###")
            Else
                LBL_AreaRatio.Text = (UpstreamDia / DownstreamDia).ToString("0.0###")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Used when no real junction is edited (index 0). Setting the pipe labels to "None" also makes
    ''' their double-click handlers exit at once.
    ''' </summary>
    Private Sub SetGlblEdt()
        'cahnge the names of the connecting pipe label boxes 
        'disable the user from relabeling this junction
        'turn off jump
        'dim all boxes
        TXT_JctNumber.Text = ""

        'disable the pipe num
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False

        'cannot jump
        BTN_Jump.Enabled = False

        LBL_UpstreamPipe.Enabled = False
        LBL_DownstreamPipe.Enabled = False

        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Upstream.Enabled = False

        LBL_ConnectedPipe_DownStream.Text = "None"
        LBL_ConnectedPipe_DownStream.Enabled = False

    End Sub

    ''' <summary>
    ''' Does nothing while LoadFlag is set, so it has no effect during New_JctLoad.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        'turns the highlight twice on high light form
        If LoadFlag = True Then
            Exit Sub
        End If
        Call AreaChangeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        Call AreaChangeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub

    ''' <summary>
    ''' Writes the controls back into FormJctObj after XferCommonJctData; ChangeTag is passed on
    ''' only to that call. A blank box stores a sentinel: -1 for loss and angle, or 0 with "None"
    ''' for restricted area.
    ''' </summary>
    Private Sub Transfer_AreaChange_Data(ByVal ChangeTag As Boolean)
        'this module transfers the pipe data in the specific windows form into the junction form class
        Dim CustomName As String
        Dim Source As datasourceEnum
        Dim NewData As String

        If EXE_Mode Then On Error Resume Next

        'first do the common data
        Call XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JAreaChange
            If Not String.IsNullOrEmpty(TXT_Loss.Text) Then
                .LossValueUser = CSingle(TXT_Loss.Text, False, False)
            Else
                .LossValueUser = -1.0#
            End If

            ' The transition is read from whichever picture ArrangeImages left visible. With no
            ' picture visible, juncXXExpandContract is stored.
            If IMG_ContractionCone.Visible Then
                .Transition = ExpandContractTypeEnum.juncContraction
            ElseIf IMG_ExpansionCone.Visible Then
                .Transition = ExpandContractTypeEnum.juncExpansion
            ElseIf IMG_ContractionAbrupt.Visible Then
                .Transition = ExpandContractTypeEnum.juncContraction
            ElseIf IMG_ExpansionAbrupt.Visible Then
                .Transition = ExpandContractTypeEnum.juncExpansion
            Else
                .Transition = ExpandContractTypeEnum.juncXXExpandContract
            End If

            ' If no type option is checked, ACType keeps its earlier value.
            If OPT_Type_Conical.Checked = True Then
                .ACType = 0 'conical
            ElseIf OPT_Type_Abrupt.Checked = True Then
                .ACType = 1 'abrupt
            ElseIf OPT_Type_User.Checked = True Then
                .ACType = 2 'user specified
            End If

            ' Only the conical type keeps an angle. Conical with "15" stores 15, while abrupt,
            ' user specified or a blank angle store -1.
            Select Case .ACType
                Case 2 'user specified
                    .Angle = -1
                Case 0 'conical
                    If Not String.IsNullOrEmpty(TXT_Angle.Text) Then
                        .Angle = CSingle(TXT_Angle.Text, False, False)
                    Else
                        .Angle = -1.0#
                    End If
                Case 1 'abrupt
                    .Angle = -1.0#
            End Select

            .BaseAreaUnits = "None"
            .BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue()

            ' A selected value below 0 falls back to the upstream base area type.
            If .BaseAreaType < 0 Then
                .BaseAreaType = BaseAreaTypeEnum.baseareaUpstream 'baseareaUpstream
            End If

            ' Types 2 and above store the typed area and the units combo text. Lower types store 0
            ' and "None", matching what Load_AreaChangeData expects.
            If .BaseAreaType >= 2 Then
                .BaseAreaValue = CSingle(TXT_UserBaseArea.Text, False, False)
                .BaseAreaUnits = CMB_UserBaseAreaUnits.Text
            Else
                .BaseAreaValue = 0.0#
                .BaseAreaUnits = "None"
            End If

            If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
                .RestrictedArea = CSingle(TXT_RestrictedArea.Text, False, False)
                .RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text
            Else
                .RestrictedArea = 0.0#
                .RestrictedAreaUnits = "None"
            End If

            Call TransferOptimizationData()

            'transfer the designn alert data
            With FormJctObj
                ' All alerts are removed and then re-added from the checked items, each as version
                ' 2, which passes the version test used when loading.
                .ClearAllDesignAlerts()
                For Each item As AFTListItem In LST_DesignAlerts.CheckedItems
                    .AddDesignAlert(item.Value, 2, ComponentData.objtypesEnum.objtypeJct)
                Next item

            End With

        End With

        'handle custom data
        If Not EmptyString(FormJctObj.CustomName) Then
            ' For a custom junction, the edited data and the load snapshot are combined into
            ' CustomName. Outside custom editing, the non-custom fields are removed. If the result
            ' is not entirely null, the custom name is set to "None".
            NewData = FormJctObj.JAreaChange.BuildJctTypeData(True)
            CustomName = FormJctObj.JAreaChange.BuildJctTypeScenarioData(3, 2, NewData, 0, 2, OriginalCustomData, 0, 0, Source, "", -1, 0, 0, 0)
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                'we need to clean it out
                CustomName = FormJctObj.JAreaChange.RemoveNonCustomData(CustomName)
            End If

            'check if the custom data is all null
            If Not AreAllFieldsNull(CustomName, 0) Then
                FormJctObj.CustomName = "None"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the cost options to OptimizeFlag; when neither of the first two options is checked,
    ''' IncludeAll is stored.
    ''' </summary>
    Private Sub TransferOptimizationData()
        'transfers the optimization flags for sizing into the class

        If EXE_Mode Then On Error Resume Next
        With FormJctObj.JAreaChange
            If OPT_Cost_DoNotInclude.Checked Then
                .OptimizeFlag = ObjOptimizeFlagEnum.objoptimizeFlag_DoNotInclude
            ElseIf OPT_Cost_CostReportOnly.Checked Then
                .OptimizeFlag = ObjOptimizeFlagEnum.objoptimizeFlag_CostReportOnly
            Else
                .OptimizeFlag = ObjOptimizeFlagEnum.objoptimizeFlag_IncludeAll
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets image index 3 on the design alerts tab when any alert is checked and removes it
    ''' otherwise; the tab text is trimmed each time.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        'add a check to the design alerts tab if current junction has design alerts specified
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim

            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each change to the angle text reruns UpdateLossValue, so the loss box follows the angle as
    ''' it is typed.
    ''' </summary>
    Private Sub TXT_Angle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Angle.TextChanged

        Dim Cancel As Boolean = False

        If Cancel Then
            CloseFormFlag = False
        Else
            UpdateLossValue() 'Calculate_K
        End If
    End Sub

    ''' <summary>
    ''' Leaving the angle box recomputes the loss once more.
    ''' </summary>
    Private Sub TXT_Angle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Angle.Leave
        Dim Cancel As Boolean = False

        If Cancel Then
            CloseFormFlag = False
        Else
            UpdateLossValue() 'Calculate_K
        End If
    End Sub

    ''' <summary>
    ''' Unless loading, any key calls ChkCustomVal on the custom list. For conical or abrupt types,
    ''' Delete (46) and Insert (45) are suppressed with a message, because those losses come from
    ''' Calculate_K.
    ''' </summary>
    Private Sub TXT_Loss_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TXT_Loss.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim Message As String

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        If (OPT_Type_Conical.Checked Or OPT_Type_Abrupt.Checked) And (KeyCode = 46 Or KeyCode = 45) Then
            Message = "Standard type area change losses cannot be modified. To enter a"
            Message = Message & " custom loss coefficient select the Custom type area change."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            KeyCode = 0
            eventArgs.SuppressKeyPress = True
        End If

    End Sub

    ''' <summary>
    ''' For conical or abrupt types, every typed character is replaced with 0 and marked handled, so
    ''' nothing reaches the box. For the user specified type, characters pass through unchanged.
    ''' </summary>
    Private Sub TXT_Loss_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TXT_Loss.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim Message As String

        If OPT_Type_Conical.Checked Or OPT_Type_Abrupt.Checked Then
            Message = "Standard type area change losses cannot be modified. To enter a"
            Message = Message & " custom loss coefficient select the User Specified type area change."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            KeyAscii = 0
        End If

        eventArgs.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Picks the loss source in order: a defined ratio with an angle, then a defined ratio with the
    ''' abrupt type (both use Calculate_K), then a user specified type with typed text. A negative
    ''' result, including the -1 default, blanks the box. For example, ratio "Undefined", user type
    ''' and "0.8" redisplays 0.8 through FormatStandard.
    ''' </summary>
    Private Sub UpdateLossValue()
        'updates the loss value shown on the form
        Dim LossValue As Single

        LossValue = -1
        If LBL_AreaRatio.Text <> "Undefined" And Not String.IsNullOrEmpty(TXT_Angle.Text) Then
            LossValue = Calculate_K()
        ElseIf LBL_AreaRatio.Text <> "Undefined" And OPT_Type_Abrupt.Checked Then
            LossValue = Calculate_K()
        ElseIf OPT_Type_User.Checked And Not String.IsNullOrEmpty(TXT_Loss.Text) Then
            LossValue = CSingle(TXT_Loss.Text, False, False)
        End If

        If LossValue >= 0 Then
            TXT_Loss.Text = FormatStandard(LossValue, True)
        Else
            TXT_Loss.Text = ""
        End If
    End Sub

    Private Sub TXT_UserBaseArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_UserBaseArea.Leave
        ' The loss is recomputed whenever focus leaves the user base area box.
        UpdateLossValue() 'Calculate_K
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        ' "None" means no pipe is attached or the form is in global edit, so there is nothing to
        ' jump to. Otherwise the label's number is turned into a pipe index and the Jump handler
        ' is used.
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub LBL_ConnectedPipe_DownStream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_DownStream.DoubleClick
        ' Works the same way as the upstream label, using the downstream pipe number.
        If LBL_ConnectedPipe_DownStream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_DownStream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub OPT_InitialHead_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialHead.CheckedChanged
        ' The handler also fires when the option is unchecked. Only the newly checked option
        ' reloads the units (kind 0 here). IsLoadingUnits is cleared again before
        ' ValidateControlInputs runs.
        If OPT_InitialHead.Checked = True Then 'only clean up when this changes
            IsLoadingUnits = True 'set flag to prevent recalc and calculatestate calls.
            Call LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            Call ValidateControlInputs(Nothing, Nothing)
        End If
    End Sub

    Private Sub OPT_InitialPressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure.CheckedChanged
        ' Same pattern as the head option, loading units of kind 1.
        If OPT_InitialPressure.Checked = True Then 'only clean up when this changes
            IsLoadingUnits = True 'set flag to prevent recalc and calculatestate calls.
            Call LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            Call ValidateControlInputs(Nothing, Nothing)
        End If
    End Sub

    Private Sub OPT_Cost_DoNotInclude_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Cost_DoNotInclude.CheckedChanged
        ' Runs both when this option is checked and when it is unchecked. The marker is set for
        ' whichever cost option is checked, then set again with this handler's own arguments, so
        ' the last call decides the final marker.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        If OPT_Cost_DoNotInclude.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0) 'no flag
        ElseIf OPT_Cost_CostReportOnly.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0) 'first flag
        ElseIf OPT_Cost_IncludeAll.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0) 'second flag
        End If
        'third flag 
        Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
    End Sub

    Private Sub OPT_Cost_CostReportOnly_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Cost_CostReportOnly.CheckedChanged
        ' The cost list and button are enabled only when cost data is monetary. The marker logic
        ' then follows the same last-call-wins order as the other cost handlers.
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else 'is set to no costs
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If OPT_Cost_DoNotInclude.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0) 'no flag
        ElseIf OPT_Cost_CostReportOnly.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0) 'first flag
        ElseIf OPT_Cost_IncludeAll.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0) 'second flag
        End If
        'third flag 
        Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
    End Sub

    Private Sub OPT_Cost_IncludeAll_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Cost_IncludeAll.CheckedChanged

        ' Same rules as CostReportOnly, but the final marker call uses the include-all arguments.
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else 'is set to no costs
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If OPT_Cost_DoNotInclude.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0) 'no flag
        ElseIf OPT_Cost_CostReportOnly.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0) 'first flag
        ElseIf OPT_Cost_IncludeAll.Checked Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0) 'second flag
        End If
        'third flag 
        Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)

    End Sub

End Class
