' Code-behind for the orifice junction specification window. New_JctLoad copies the selected
' junction, or the global-edit junction at index 0, into FormJctObj and fills the unit combos. It
' then calls Load_OrificeData to fill every input from FormJctObj.JOrifice. Load_OrificeData calls
' FindAreaDimensions to derive the connected pipe areas and area ratios, and FindAreaDimensions
' stores them in the form fields UpstreamPipeArea and DownstreamPipeArea. The F2 key handler,
' which double-click and the end of loading also call, toggles the highlighting of fields that
' still need input and then revalidates. UpdateStatusList writes the form back into FormJctObj
' before listing what is still undefined.
Option Compare Text

#Region "Imports"

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Ribbon
Imports System.Reflection

#End Region


Partial Friend Class Orifice_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization, iFillingDraining

#Region "FindAreaDimensions subroutine"

    ''' <summary>
    ''' Reads the flow area inputs, the exit-orifice box and the pipe numbers on FormJctObj, so it
    ''' must run after those controls are filled. The sign of each pipe number gives its side:
    ''' positive means upstream and negative means downstream. Abs() turns it into a tag for the
    ''' PipeObj lookup.
    ''' </summary>
    Private Sub FindAreaDimensions()
        '-------------------------------------------------------------------------------
        'Purpose:
        '   Find the upstream and downstream pipe areas for the orifice junction.
        '   The orifice defined flow area is used as the initial value if the
        '   flow area is undefined.
        '
        'Input:         JctObj()
        'Output:        UpstreamArea & DownstreamArea
        '-------------------------------------------------------------------------------

        'Requires special error handling
        'If the non-base side of the junction isn't connected,
        'then the base area isn't yet defined.

        If EXE_Mode Then On Error Resume Next

        ' Both areas stay 0 when no pipe of that sign is connected, and a 0 area makes the labels
        ' below read "Undefined".
        Dim DownstreamArea As Single
        Dim UpstreamArea As Single
        Dim DefinedArea As Single
        Dim UpstreamPipeNum As Integer
        Dim DownstreamPipeNum As Integer
        Dim UpstreamPipeIndex As Integer
        Dim DownstreamPipeIndex As Integer

        ' Slots 1 and 2 are read independently. If both numbers are positive, the upstream area
        ' comes from slot 1 and the downstream area stays 0.
        UpstreamPipeNum = FormJctObj.PipeNumber(1)
        DownstreamPipeNum = FormJctObj.PipeNumber(2)

        UpstreamPipeIndex = PipeIndexFromTag(System.Math.Abs(UpstreamPipeNum))
        DownstreamPipeIndex = PipeIndexFromTag(System.Math.Abs(DownstreamPipeNum))

        'Save Defined Area
        If OPT_FlowAreaType_Area.Checked Then
            ' Converts the typed area to square feet. If neither option is checked, DefinedArea
            ' stays 0 and both ratios show 0.00000.
            DefinedArea = Units_Mod.Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CSingle(TXT_FlowArea.Text, False, False)
        ElseIf OPT_FlowAreaType_Diameter.Checked Then
            ' Treats the input as a diameter: area = (d × feet factor)² × π / 4. Example: d = 2
            ' with a factor of 1 gives 4 × 3.1415927 / 4 = 3.1415927 sq ft.
            DefinedArea = (Units_Mod.Convert_To_Feet(CMB_FlowAreaUnits.Text) ^ 2 * CSingle(TXT_FlowArea.Text, False, False) ^ 2 * 3.1415927 / 4)
        End If

        'Save Upstream and Downstream Pipe Areas
        If UpstreamPipeNum > 0 Then
            ' Slot 1 is tried first, so if both numbers are positive, the pipe in slot 2 is
            ' ignored for the upstream side.
            UpstreamArea = PipeObj(UpstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
        ElseIf DownstreamPipeNum > 0 Then
            UpstreamArea = PipeObj(DownstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
        End If

        ' Negative numbers mark the downstream side. Slot 1 is again preferred when both numbers
        ' are negative.
        If UpstreamPipeNum < 0 Then
            DownstreamArea = PipeObj(UpstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
        ElseIf DownstreamPipeNum < 0 Then
            DownstreamArea = PipeObj(DownstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
        End If

        ' An exit orifice has no downstream pipe, so a very large area is used instead. The
        ' downstream ratio then comes out near zero rather than "Undefined".
        If CHK_ExitOrifice.CheckState = CheckState.Checked Then
            DownstreamArea = 1.0E+10!
        End If

        'Save Output Fields
        If UpstreamArea = 0 Or DownstreamArea = 0 Then
            ' Pipe geometry is undefined unless both sides have a nonzero area.
            LBL_PipeGeometry.Text = "Undefined"

        ElseIf UpstreamArea < (0.99 * DownstreamArea) Or UpstreamArea > (1.01 * DownstreamArea) Then
            LBL_PipeGeometry.Text = "Different Areas"
        Else
            LBL_PipeGeometry.Text = "Straight Pipe"
        End If
        If UpstreamArea = 0 Then
            LBL_AreaRatioUpstream.Text = "Undefined"
        Else
            ' Shows the ratio to five decimals. Example: a defined area of 0.5 and an upstream
            ' area of 2.0 give "0.25000".
            LBL_AreaRatioUpstream.Text = Format(DefinedArea / UpstreamArea, "0.00000")
        End If
        If DownstreamArea = 0 Then
            LBL_AreaRatioDownstream.Text = "Undefined"
        Else
            LBL_AreaRatioDownstream.Text = Format(DefinedArea / DownstreamArea, "0.00000")
        End If

        ' Keeps the derived areas in form-level fields that outlast this call.
        UpstreamPipeArea = UpstreamArea
        DownstreamPipeArea = DownstreamArea

    End Sub

#End Region

#Region "CHK_DefaultIconSizeClick"

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' The icon-size label follows the inverse of the default check state, and the combo copies
        ' the label's enabled state, so the two always switch together.
        LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled
        If CHK_DefaultIconSize.CheckState = CheckState.Unchecked Then
            Try
                ' When the default is turned off, the combo is preset to the workspace junction
                ' icon size. Any exception is swallowed and leaves the selection as it was.
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(ComponentData.WorkspacePref.JunctionIconSize)
            Catch ex As System.Exception
            End Try
        End If
    End Sub

#End Region

#Region "OrificeForm"

    Private Sub OrificeForm_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' Double-click behaves exactly like pressing F2, which toggles the highlighting.
        OrificeForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
    End Sub

    '-------------------------------------------------------------------------------
    ' Purpose:
    '
    '   Check for a Control-K to bypass the KeyDown routine for keyboard entry
    '
    ' Parameters:
    '
    '   KeyCode:   INTEGER value for the key pressed on the form
    '   Shift:     SHIFT key status: Shift = 1, Ctrl = 2, Alt = 4
    '-------------------------------------------------------------------------------

    Private Sub OrificeForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim eventKeyCode As Integer = eventArgs.KeyCode
        ' KeyData's upper word holds the modifier flags. Dividing by &H10000 maps Shift (&H10000)
        ' to 1, Control (&H20000) to 2 and Alt (&H40000) to 4.
        Dim eventShift As Integer = eventArgs.KeyData \ &H10000
        Dim BackColor As System.Drawing.Color
        Dim ForeColor As System.Drawing.Color

        ' In EXE_Mode, a failing statement is skipped and the handler keeps going.
        If EXE_Mode Then On Error Resume Next

        If eventKeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 flips the highlight state. If the new state no longer matches the stored
            ' parameter, the MDI highlight menu routine is called with True.
            HighlightOn = Not HighlightOn
            If HighlightOn <> ComponentData.ParameterData.Highlight Then
                FORMMDI.MNU_OptionsHighlight(True)
            End If

            ' -1 is the numeric value of True. While highlighting is on, both colour variables
            ' hold the highlight colour and only fields that still need input are painted.
            If HighlightOn = -1 Then
                BackColor = GetHighlightColor()
                ForeColor = BackColor

                If CHK_ExitOrifice.CheckState = CheckState.Unchecked Then
                    LBL_ConnectedPipe_Downstream.BackColor = BackColor
                End If

                'Not entered labels
                If OPT_OrificeType_Round.Checked Then
                    ' R/D only applies to a round-entrance orifice.
                    TXT_R_D.BackColor = BackColor
                End If
                ' Area-ratio labels are highlighted only while they read "Undefined", and only for
                ' the non-user orifice types. For the user type, the loss box is highlighted
                ' instead.
                If Not OPT_OrificeType_User.Checked Then
                    If LBL_PipeGeometry.Text = "Undefined" Then
                        LBL_PipeGeometry.BackColor = BackColor
                    End If
                    If LBL_AreaRatioUpstream.Text = "Undefined" Then
                        LBL_AreaRatioUpstream.BackColor = BackColor
                    End If
                    If LBL_AreaRatioDownstream.Text = "Undefined" Then
                        LBL_AreaRatioDownstream.BackColor = BackColor
                    End If
                Else
                    TXT_Loss.BackColor = BackColor
                End If

                ' Back pressure, and back temperature when heat transfer is modeled, only exist
                ' for an exit orifice.
                If CHK_ExitOrifice.CheckState = CheckState.Checked Then
                    TXT_BackPressure.BackColor = BackColor
                    If IsHeatTransferModeled() Then
                        TXT_BackTemperature.BackColor = BackColor
                    End If
                End If

            Else
                ' With highlighting off, editable boxes go back to Window and display-only fields
                ' go back to Control. ForeColor is used here as a background colour.
                BackColor = SystemColors.Window
                ForeColor = SystemColors.Control
                TXT_R_D.BackColor = BackColor
                LBL_PipeGeometry.BackColor = ForeColor
                LBL_AreaRatioUpstream.BackColor = ForeColor
                LBL_AreaRatioDownstream.BackColor = ForeColor
                TXT_BaseArea.BackColor = ForeColor

                If OPT_OrificeType_User.Checked Then
                    TXT_Loss.BackColor = BackColor
                Else
                    TXT_Loss.BackColor = SystemColors.Control
                End If

                If CHK_ExitOrifice.CheckState = CheckState.Checked Then
                    TXT_BackPressure.BackColor = BackColor
                    If IsHeatTransferModeled() Then
                        TXT_BackTemperature.BackColor = BackColor
                    Else
                        TXT_BackTemperature.BackColor = ForeColor
                    End If
                    ' The user base-area box looks editable only while it is enabled.
                    With TXT_UserBaseArea
                        If .Enabled Then
                            .BackColor = BackColor
                        Else
                            .BackColor = ForeColor
                        End If
                    End With

                Else
                    TXT_BackPressure.BackColor = ForeColor
                    TXT_BackTemperature.BackColor = ForeColor
                End If
            End If
            LBL_ConnectedPipe_Upstream.BackColor = ForeColor
            ' With an exit orifice, the downstream pipe label always stays Control, whatever the
            ' highlight state.
            LBL_ConnectedPipe_Downstream.BackColor = If(CHK_ExitOrifice.Checked, SystemColors.Control, ForeColor)
            TXT_Elevation.BackColor = BackColor
            ' The flow area is highlighted for sharp and round orifices and for a user orifice
            ' with either Cd loss type. For a user orifice with any other loss type, it stays
            ' plain Window.
            If Not OPT_OrificeType_User.Checked Or OPT_Loss_Cd.Checked Or OPT_Loss_Cd_Inline.Checked Then
                TXT_FlowArea.BackColor = BackColor
            Else
                TXT_FlowArea.BackColor = System.Drawing.SystemColors.Window
            End If
            ' Revalidates the inputs after every colour change.
            ValidateControlInputs()
        ElseIf eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            'This code will skip the code that enables keyboard input for bypass
        ElseIf eventKeyCode = Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then

            Select Case eventArgs.Modifiers
                Case Keys.Control
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
                Case Keys.Shift
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                Case Keys.Control Or Keys.Shift
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
                Case Else
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
            End Select
            ' Uses the normal jump button path, so the jump goes through the same handling as a
            ' click.
            BTN_Jump_Click(BTN_Jump, New System.EventArgs())
            eventKeyCode = 0

        ElseIf eventKeyCode = Keys.F1 Then
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            eventKeyCode = 0
        End If

    End Sub

#End Region

#Region "SetupFormBeforeLoad"

    '-------------------------------------------------------------------------------
    ' Purpose:
    '
    '   This subroutine is used to initialize the screen appearance by setting the
    '   initial form size, adding items to comboboxes, listboxes and calling
    '   subroutines to size grids.
    '
    '-------------------------------------------------------------------------------

    Private Sub SetupFormBeforeLoad()

        ' Resets the cancel and jump state so nothing carries over from a previous use of the
        ' form.
        Cancelled = False
        JumpToJctIndex = 0
        JumpToPipeIndex = 0

        Me.ForeColor = SystemColors.WindowText

        ' Runs before ArrangeForm and New_JctLoad, which depend on the form objects being set.
        SetFormObj()
        RawDataFileName = "None"

        SetTabIconImages()
        TAB_Specs.ImageList = TabIcons

        'Set Form Sizes
        ArrangeForm()

        'Load the form based on the current jct information
        New_JctLoad()

        ' The grids are sized only after New_JctLoad has filled the form.
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)

        SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)

    End Sub

#End Region

#Region "Load_OrificeData"

    '-------------------------------------------------------------------------------
    ' Purpose: Fill the form with it current orifice data.
    '
    ' Comments:
    '
    '   - The input data is loaded from the jct components data structures
    '
    '   - The output data fields are populated from the
    '     final solution unless the element has been edited since the
    '     program last ran.  (If the element status is "dirty...)
    '
    ' Parameters: None
    '
    '-------------------------------------------------------------------------------

    Private Sub Load_OrificeData()

        ' In EXE_Mode, a failing step is skipped so the remaining fields still load.
        If EXE_Mode Then On Error Resume Next

        Dim iCounter As Integer
        Dim ListIndex As Integer

        SetupJctName(Me)

        ' Clears these boxes first, because the loaders below only fill them when stored units or
        ' values are valid. A stale value would otherwise remain.
        TXT_Loss.Text = ""
        TXT_R_D.Text = ""
        TXT_FlowArea.Text = ""
        TXT_RestrictedArea.Text = ""

        ' The custom-type snapshot is taken only for a junction with a custom name and stays empty
        ' otherwise.
        OriginalCustomData = ""
        If Not EmptyString(FormJctObj.CustomName) Then
            SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JOrifice.BuildJctTypeData(True)
        End If

        With FormJctObj.JOrifice
            ' The flow area text is set only when the stored units exist and the units combo
            ' accepts them. Without units, the form falls back to the area option with a blank
            ' value.
            If UnitsExist(.FlowAreaUnits) Then
                Select Case .FlowAreaType
                    Case DefinedAreaEnum.definedAreaUnitArea
                        OPT_FlowAreaType_Area.Checked = True
                        If Change_ComboBox_ListIndex(CMB_FlowAreaUnits, .FlowAreaUnits, False, False, False) Then
                            TXT_FlowArea.Text = ToSTR(.FlowArea)
                        End If
                    Case DefinedAreaEnum.definedAreaUnitDiameter
                        OPT_FlowAreaType_Diameter.Checked = True
                        If Change_ComboBox_ListIndex(CMB_FlowAreaUnits, .FlowAreaUnits, False, False, False) Then
                            TXT_FlowArea.Text = ToSTR(.FlowArea)
                        End If
                End Select
            Else
                OPT_FlowAreaType_Area.Checked = True
            End If

            ' Sets the exit box before FindAreaDimensions runs, because that routine reads it to
            ' choose the downstream area.
            If .ExitType = ExitTypeEnum.pressureExit Then
                CHK_ExitOrifice.CheckState = CheckState.Checked
            Else
                CHK_ExitOrifice.CheckState = CheckState.Unchecked
            End If

            'Fill in connected pipe information for junctions other than source
            If CurrentJctIndex > 0 Then
                SetConnectedPipeLabels()
            End If

            If CHK_ExitOrifice.CheckState = CheckState.Checked Then
                HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)
            End If

            'Calculate the upstream and downstream pipe areas and calculated area ratios
            FindAreaDimensions()

            Select Case .OrificeType
                Case orificeSharpEdged
                    OPT_OrificeType_Sharp.Checked = True
                Case orificeRoundEntrance
                    OPT_OrificeType_Round.Checked = True
                Case orificeSharpEdgedUser
                    OPT_OrificeType_User.Checked = True
            End Select

            ' For the Cd types, the stored value is shown only when positive. A user K value is
            ' always shown, a calculated K shows nothing, and the resistance curve calls its
            ' change handler directly so its dependent controls update.
            Select Case .LossType
                Case LossTypeEnum.lossEnumCd
                    OPT_Loss_Cd.Checked = True
                    If .LossValueUser > 0.0# Then TXT_Loss.Text = FormatStandard(.LossValueUser, True)
                Case LossTypeEnum.lossEnumCdInlineClose
                    OPT_Loss_Cd_Inline.Checked = True
                    If .LossValueUser > 0.0# Then TXT_Loss.Text = FormatStandard(.LossValueUser, True)
                Case LossTypeEnum.lossEnumKConstantUser
                    OPT_Loss_KConstant.Checked = True
                    TXT_Loss.Text = FormatStandard(.LossValueUser, True)
                Case LossTypeEnum.lossEnumKConstantCalc
                    OPT_Loss_KConstant.Checked = True
                Case LossTypeEnum.lossEnumResistanceCurve
                    OPT_Loss_ResistanceCurve.Checked = True
                    OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())
            End Select
            ' Type 1 is compared as a literal here. R/D is shown only when it is zero or positive.
            If .OrificeType = 1 Then ' round entrance
                If .R_D >= 0 Then TXT_R_D.Text = ToSTR(.R_D)
            End If

            With FormJctObj.JOrifice.LossMultipliers

                ' Grid row i takes data point i. Column 1 holds X, and columns 2 and 4 hold Y
                ' groups 1 and 3. Columns 3 and 5 hold groups 2 and 4, but only when there is more
                ' than one Y group and the grid has enough columns. Values at or below the
                ' special-output flag are shown blank.
                For iCounter = 1 To .NumDataPoints
                    GRD_LossMultiplier.set_TextMatrix(iCounter, 1, ToSTR(.XValue(iCounter)))
                    If .YValue(iCounter, 1) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(iCounter, 2, ToSTR(.YValue(iCounter, 1)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(iCounter, 2, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 3 Then
                        If .YValue(iCounter, 2) > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(iCounter, 3, ToSTR(.YValue(iCounter, 2)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(iCounter, 3, "")
                        End If
                    End If
                    If .YValue(iCounter, 3) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(iCounter, 4, ToSTR(.YValue(iCounter, 3)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(iCounter, 4, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 5 Then
                        If .YValue(iCounter, 4) > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(iCounter, 5, ToSTR(.YValue(iCounter, 4)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(iCounter, 5, "")
                        End If
                    End If
                Next

                Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, .XUnits, False, False, False)

            End With

            ' A base area type of 2 or more means a user-entered base area. Its value loads only
            ' when its units are found in the combo, and UpdateLossValue then recomputes the loss
            ' display.
            CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)
            If .BaseAreaType >= 2 Then
                If UnitsExist(.BaseAreaUnits) Then
                    CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
                    If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
                        TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
                    End If
                    UpdateLossValue()
                End If
            End If

            If UnitsExist(.RestrictedAreaUnits) Then
                If Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False) Then
                    TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
                End If
            End If

            ' Back conditions load only for a pressure exit, and the temperature only when heat
            ' transfer is modeled. This matches Load_Units, which fills the temperature units
            ' combo under the same test.
            TXT_BackPressure.Text = ""
            TXT_BackTemperature.Text = ""
            If .ExitType = ExitTypeEnum.pressureExit Then
                If Change_ComboBox_ListIndex(CMB_BackPressureUnits, .BackPressureUnits, False, False, False) Then
                    TXT_BackPressure.Text = ToSTR(.BackPressure)
                End If
                If IsHeatTransferModeled() Then
                    If Change_ComboBox_ListIndex(CMB_BackTemperatureUnits, .BackTemperatureUnits, False, False, False) Then
                        TXT_BackTemperature.Text = ToSTR(.BackTemperature)
                    End If
                End If
            End If

            'Constraints
            If IsAutomatedSizingUsedAny() Then
                JctConstraints.LoadConstraintList(LST_Constraints, FormJctObj.JctType)
                For iCounter = 1 To .NumConstraints
                    ListIndex = Find_ListBox_ListIndex(LST_Constraints, .ConstraintName(iCounter), False, False)
                    If ListIndex >= 0 Then
                        LST_Constraints.SetItemChecked(ListIndex, True)
                    End If
                Next iCounter
                BTN_SelectConstraint_All.Enabled = (LST_Constraints.RENVEVIAList.Count > 0)
                BTN_SelectConstraint_None.Enabled = (LST_Constraints.RENVEVIAList.Count > 0)
                BTN_SelectConstraint_Invert.Enabled = (LST_Constraints.RENVEVIAList.Count > 0)
            End If

            ' Clears the sizing options before one is chosen. Full optimization falls back to cost
            ' report only when automated sizing is not in use.
            ClearOptions(FRM_Sizing)

            Select Case .OptimizeFlag
                Case OptimizeType.OptNone
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case OptimizeType.OptCostReportOnly
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case OptimizeType.OptAndCostReport
                    If IsAutomatedSizingUsedAny() Then
                        OPT_IncludeCost_All.Checked = True
                    Else
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If
            End Select

            FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End With

        With FormJctObj
            ' Snapshots the current design alert IDs as a 1-based array. ReDim N gives slots 0..N,
            ' and slot 0 is not filled.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For iCounter = 1 To .NumDesignAlerts
                SaveDAIDs(iCounter) = .DesignAlertSetID(iCounter)
            Next iCounter

            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

            ' Only alerts with version 2 or higher are checked in the list, and IDs not found in
            ' it are skipped.
            For iCounter = 1 To .NumDesignAlerts
                If .DesignAlertVersion(iCounter) >= 2 Then
                    ListIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(iCounter))
                    If ListIndex >= 0 Then
                        LST_DesignAlerts.SetItemChecked(ListIndex, True)
                    End If
                End If
            Next

        End With

        'Display shared data values
        LoadCommonJctData(Me)
        ' Copied after LoadCommonJctData so the optional-data tab check sees it.
        RawDataFileName = FormJctObj.RawDataFileName
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

    End Sub

#End Region

#Region "LST_Constraint_SelectedIndexChanged on form"

    '--------------------------------------------------------------------------------------------------
    ' Purpose
    '   This event handler determines color of Sizing tab when check status of Design Constraint list
    '   is updated on the Sizing tab.
    '
    ' Called from:
    '   LST_Constraints_SelectedIndexChanged
    '
    ' Calls:
    '   CheckOptimizationOnTab
    '
    ' Parameters:
    '   NumItemsSelected: Number of selected constraints in listbox
    '
    '--------------------------------------------------------------------------------------------------

    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged
        ' Each cost option passes its own pair of values: (-1, 0), (0, 1) or (1, 2), each with the
        ' count of selected constraints. If no cost option is checked, the tab is left as is.
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

#End Region

#Region "UpdateStatusList"

    '-------------------------------------------------------------------------------------------------
    ' UpdateStatusList
    ' Description:
    '   Update the status list of undefined (grayed) specs and design alert ID's listed.
    '-------------------------------------------------------------------------------------------------

    Private Sub UpdateStatusList()
        If EXE_Mode Then On Error Resume Next

        ' Pushes the current form inputs into FormJctObj first, so the status list reflects
        ' unsaved edits and not the last saved state.
        Transfer_Orifice_Data(False) 'This procedure in the module checks user input before loading into the Jct data structure

        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

#End Region

#Region "Functions to load Units combo boxes "

    Private Sub Load_Units()
        Load_Area_Units(CMB_RestrictedAreaUnits)
        Load_Area_Units(CMB_FlowAreaUnits)
        Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Load_Diameter_Units(CMB_MultiplierDiameterUnits)
        ' The back-temperature units are loaded only when heat transfer is modeled.
        If IsHeatTransferModeled() Then Load_Temperature_Units(CMB_BackTemperatureUnits)

    End Sub

#End Region

#Region "New_JctLoad"

    '----------------------------------------------------------------------------------------------
    ' New_JctLoad
    ' Description:
    '   Perform New_JctLoad Junction data load initialization.
    '
    ' Comments:
    '   This routine will set up the form according to whether the junction or element is a source
    '   and will call appropriate subroutines to fill the form with the appropriate data.
    '-----------------------------------------------------------------------------------------------

    Private Sub New_JctLoad()
        ' In EXE_Mode, errors are skipped. LoadFlag stays True until the end, marking that the
        ' form is being filled programmatically.
        If EXE_Mode Then On Error Resume Next

        BTN_Cancel.Enabled = True
        LoadFlag = True
        Dim Notused As Integer

        ' Index 0 is the global-edit entry. Custom review and global edit copy the whole junction
        ' from JctObj(0); otherwise only the icon index and rotation are copied.
        If CurrentJctIndex = 0 Then
            SetGlblEdt()
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                FormJctObj.IconIndex = JctObj(0).IconIndex
                FormJctObj.IconRotation = JctObj(0).IconRotation
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then FormJctObj.CopyMeFrom(JctObj(0), 1)

        Else
            ' Load values into form variable before populating form
            Notused = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)

            ' The junction's connected pipes are set before it is copied, so the form copy carries
            ' them. ParentJctIndex is stored as the negative of the index.
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)

            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If

        ' The combos must be filled before Load_OrificeData, which selects entries in them by
        ' value.
        Load_Units()
        LoadCustomData(CMB_CustomList, 12)
        LoadJctsIntoCombo(CMB_SameAs, 12, False, FormJctObj.Number, False, False, True, False)
        LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)

        Dim JctIndex As Integer
        ' If the scenario manager finds a parent array index, a "Parent Junction Data" entry
        ' carrying that index is inserted at the top of the same-as list, and the selection is
        ' cleared so nothing is chosen yet.
        JctIndex = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If JctIndex > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", JctIndex)
            CMB_SameAs.SelectedIndex = -1

        End If

        Load_OrificeData()

        ' Review usages and read-only scenarios lock the form. The no-jump usage only disables the
        ' jump button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            SetupReadOnly()
        Else
            If ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                SetupReadOnly()
            ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
                BTN_Jump.Enabled = False
            End If
        End If

        ' Opens the second curve tab when there are no loss multiplier points and that tab is
        ' visible. Otherwise the first tab is shown.
        If FormJctObj.JOrifice.LossMultipliers.NumDataPoints = 0 And TAB_Curve.TabPages(1).Visible = True Then
            TAB_Curve.SelectedIndex = 1
        Else
            TAB_Curve.SelectedIndex = 0
        End If

        ' The simulated F2 below inverts HighlightOn before painting. The colours applied
        ' therefore match the opposite of the value CheckHighlight returned.
        HighlightOn = CheckHighlight()
        OrificeForm_KeyDown(Me, New KeyEventArgs(Keys.F2))

        LoadFlag = False

        ' An elevation still blank after loading is filled from the last elevation data.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then
            SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)

        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
