' Backs the control valve junction editor: it fills the form from a junction record, reacts to
' list, tab and button events, and writes the edited values back to the form's working junction
' object. New_JctLoad copies either the junction at CurrentJctIndex or the slot-0 template into
' FormJctObj, fills the combos, and then loads the valve data. Transfer_ControlValve_Data runs the
' reverse path, from the form controls into FormJctObj.JControlValve, before the common junction
' data is transferred. The shared LoadFlag is True during loading, and the handlers that check it
' ignore the events that loading raises.
Option Compare Text
Option Explicit On

#Region " Imports Statements "

Imports EGIS.ShapeFileLib
Imports System.Numerics
Imports System.Web.UI

#End Region

Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form

#Region " Implements Interfaces "

    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

#End Region

#Region " iCommonJunctionForm Code "

    'iCommonJunctionForm Code: (not auto-generated)
    'iCommonJunctionForm Code: (not auto-generated)
    'iCommonJunctionForm Code: (not auto-generated)
    'iCommonJunctionForm Code: (not auto-generated)

    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged

        ' The include-cost option picks the pair of values passed with the count of selected
        ' constraints: Do Not Include gives (-1, 0), Cost Report Only gives (0, 1) and All gives
        ' (1, 2). BTN_SelectConstraint_All_Click repeats this same mapping.
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub


#End Region

#Region " Form Load and Unload "

    'Form Load and Unload
    'Form Load and Unload
    'Form Load and Unload
    'Form Load and Unload

    Private Sub New_JctLoad()

        ' In EXE mode a failing step is skipped and the load continues, so the form still opens
        ' when a single step fails.
        If EXE_Mode Then On Error Resume Next


        BTN_Cancel.Enabled = True
        ' LoadFlag stays True until the F2 refresh below has run, so LST_CVList and
        ' ToggleHighlightTwice ignore the events that loading fires.
        LoadFlag = True

        Dim answer As Integer
        Dim NewJct As JunctionCommon
        Dim GotSame As Boolean

        ' Index 0 is the template slot, used when there is no specific junction (global edit or
        ' custom review). Its number and pipe fields are blanked and disabled by SetGlblEdt.
        If CurrentJctIndex = 0 Then
            SetGlblEdt()
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                ' Custom junction review takes the whole template record from slot 0.
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                ' Other usages copy only the icon index and rotation from slot 0 into the form's
                ' junction. The local variable is then released.
                NewJct = FormJctObj
                NewJct.IconIndex = JctObj(0).IconIndex ' default to 0 = no icon
                NewJct.IconRotation = JctObj(0).IconRotation ' default to 0 = auto rotation
                NewJct = Nothing
            End If
            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If
        Else
            ' The junction's connected pipes are refreshed first, so the copy made on the next
            ' line carries the current pipe connections.
            GotSame = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            ' The specific junction type stores the parent index as the negated current index.
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If

        'Always Reload custom data and junction data
        'Always Reload custom data and junction data
        'Always Reload custom data and junction data
        LoadUnits()
        ' The custom list and Same As combos are rebuilt on every load, even when the form is
        ' reopened.
        LoadCustomData(CMB_CustomList, 9)
        LoadJctsIntoCombo(CMB_SameAs, 9, False, FormJctObj.Number, False, False, True, False)

        'Find Parent Junction
        'Find Parent Junction
        'Find Parent Junction
        answer = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        ' When the scenario manager finds a parent entry for this junction number, a "Parent
        ' Junction Data" item is inserted at the top of Same As, with the parent index as its
        ' value. The selection is then cleared so that this entry is not applied automatically.
        If answer > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", answer)
            CMB_SameAs.SelectedIndex = -1
        End If

        Load_ControlValveData()

        ' Data review and custom review are always read-only, and so is any scenario whose
        ' read-only flag is positive. Otherwise, the No Jump usage only disables the Jump button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            SetupReadOnly()
        Else
            If (ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0) Then
                SetupReadOnly()
            Else
                If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then BTN_Jump.Enabled = False
            End If
        End If

        HighlightOn = Junction_Mod.CheckHighlight
        ' A simulated F2 key press is sent through the form's KeyDown handler while LoadFlag is
        ' still True.
        Me.ControlValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        LoadFlag = False

        'If no previous panel
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)

        ' Restores the default cursor after loading.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


#End Region

#Region " List Changes "

    'List Changes
    'List Changes
    'List Changes

    Private Sub LST_CVList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_CVList.SelectedIndexChanged

        ' Changes to the CV list made during loading are ignored. After loading, a change rebuilds
        ' the custom junction combo through LoadCustomJcts.
        If LoadFlag Then Exit Sub
        LoadCustomJcts()

    End Sub

    ''' <summary>
    ''' Any selection in the undefined-items list is cleared at once whenever the list has entries,
    ''' so the list shows items but cannot be selected.
    ''' </summary>
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged

        With LST_Undefined
            If .RENVEVIAList.Count > 0 Then
                .SelectedIndex = -1
            End If
        End With

    End Sub

#End Region

#Region " Label Changes "

    'Label Changes
    'Label Changes
    'Label Changes

    Private Sub SetConnectedPipeLabels()

        ' Delegates the upstream and downstream pipe captions to the shared SetPipeLabels routine
        ' for this form.
        Call SetPipeLabels(Me, False)

    End Sub


#End Region

#Region " Setup Special Edits for Junction Review and Global Edit "

    'Setup Special Edits for Junction Review and Global Edit
    'Setup Special Edits for Junction Review and Global Edit
    'Setup Special Edits for Junction Review and Global Edit
    'Setup Special Edits for Junction Review and Global Edit

    Private Sub SetGlblEdt()

        ' Blanks and disables the junction number and the Jump button, and sets both pipe labels
        ' to "None". The double-click handlers treat "None" as no pipe to jump to.
        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
        LBL_UpstreamPipe.Enabled = False
        LBL_DownstreamPipe.Enabled = False
        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Upstream.Enabled = False
        LBL_ConnectedPipe_Downstream.Text = "None"
        LBL_ConnectedPipe_Downstream.Enabled = False

    End Sub

#End Region

#Region " Highlight "

    'Highlight
    'Highlight
    'Highlight

    Private Sub ToggleHighlightTwice()

        ' Sends F2 to the KeyDown handler twice. This is skipped during loading, because
        ' New_JctLoad sends its own F2 before LoadFlag is cleared.
        If LoadFlag Then Exit Sub
        Me.ControlValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        Me.ControlValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))

    End Sub

#End Region

#Region " Transfer Data to Object "

    ''' <summary>
    ''' Writes every control on the form into FormJctObj. ChangeTag is passed through to
    ''' XferCommonJctData. UpdateStatusList calls this with False before it shows the status.
    ''' </summary>
    Private Sub Transfer_ControlValve_Data(ByVal ChangeTag As Boolean)

        ' In EXE mode a field that fails to convert is skipped, and the remaining fields are still
        ' transferred.
        If EXE_Mode Then On Error Resume Next

        Dim MyValveData As ControlValve
        Dim Answer As String
        Dim answer2 As String
        Dim DataSource As datasourceEnum
        Dim FullyOpenXT(4) As Single


        ' MyValveData is a local alias for the junction's control valve data. Setting it to
        ' Nothing later only drops this local reference.
        MyValveData = FormJctObj.JControlValve


        '================================
        'Valve Type
        If OPT_ValveType_PRV.Checked Then
            ' Valve type codes are PRV = 0, PSV = 1, FCV = 2 and PDCV = 3. If no option is
            ' checked, the stored type is kept unchanged.
            MyValveData.ValveType = 0
        ElseIf OPT_ValveType_PSV.Checked Then
            MyValveData.ValveType = 1
        ElseIf OPT_ValveType_FCV.Checked Then
            MyValveData.ValveType = 2
        ElseIf OPT_ValveType_PDCV.Checked Then
            MyValveData.ValveType = 3
        End If

        '================================
        'Control Type
        If MyValveData.ValveType = 2 Then
            If OPT_ControlType_Head.Checked Then
                MyValveData.ControlType = 0
            ElseIf OPT_ControlType_Pressure.Checked Then
                MyValveData.ControlType = 1
            End If
        Else
            MyValveData.ControlType = 1
        End If

        '================================
        'Control
        If Not String.IsNullOrEmpty(TXT_Control.Text) Then
            ' A blank control box stores 0 with the units "None". Otherwise the text is converted
            ' and the units combo text is stored with it.
            MyValveData.ControlValue = CommonNumbers.CSingle(TXT_Control.Text, False, False)
            MyValveData.ControlUnits = CMB_ControlUnits.Text

        Else
            MyValveData.ControlValue = 0.0
            MyValveData.ControlUnits = "None"
        End If

        '================================
        'Stagnation
        If MyValveData.ValveType <= 1 Then
            If OPT_Stagnation_Stagnation.Checked Then
                MyValveData.Stagnation = 0
            ElseIf OPT_Stagnation_Static.Checked Then
                MyValveData.Stagnation = 1
            End If
        End If

        '================================
        'Loss Definition
        If OPT_Loss_None.Checked Then
            ' Loss type codes are None = -1, Cv = 0, K = 1 and Kv = 7.
            MyValveData.LossType = -1
            MyValveData.FullOpenLoss = 0.0 'Note: for loss = none to work, the full open loss cannot be anything but 0
            MyValveData.CvKvFromTable = 0
        ElseIf OPT_Loss_Cv.Checked Then
            MyValveData.LossType = 0
            ' A fixed Cv is read from the text box. Otherwise the value comes from column 2 of the
            ' 100 percent row in the open-percent grid, and CvKvFromTable is set to 1. For
            ' example, a row with Open Pct. 100 and Cv 45 gives FullOpenLoss = 45. With no such
            ' row, GetMaxCvFromTable returns -1.
            If OPT_FixedLoss.Checked Then
                MyValveData.FullOpenLoss = CommonNumbers.CSingle(TXT_LossSourceFixed.Text, False, False) ' Cv Fixed
                MyValveData.CvKvFromTable = 0
            Else
                MyValveData.FullOpenLoss = GetMaxCvFromTable(2)
                MyValveData.CvKvFromTable = 1
            End If
        ElseIf OPT_Loss_KvConstant.Checked Then
            MyValveData.LossType = 7
            If OPT_FixedLoss.Checked Then
                MyValveData.FullOpenLoss = CommonNumbers.CSingle(TXT_LossSourceFixed.Text, False, False) ' Kv Fixed
                MyValveData.CvKvFromTable = 0
            Else
                ' Kv uses the same fixed-or-table choice as Cv, and the table value also comes
                ' from grid column 2.
                MyValveData.FullOpenLoss = GetMaxCvFromTable(2)
                MyValveData.CvKvFromTable = 1
            End If
        ElseIf OPT_Loss_K.Checked Then ' K
            MyValveData.LossType = 1
            ' A K loss is always a fixed value and never comes from the table.
            MyValveData.FullOpenLoss = CommonNumbers.CSingle(TXT_Loss.Text, False, False)
            MyValveData.CvKvFromTable = 0
        End If

        '================================
        'Always Control
        MyValveData.AlwaysControl = CHK_AlwaysControl.CheckState <> 0

        '================================
        'Use Default Failure
        MyValveData.UseDefaultFailureAction = CHK_DefaultFailure.CheckState <> 0

        '================================
        'Inlet Failure Action
        If OPT_FailureInlet_OpenFully.Checked Then
            ' Failure action codes are open fully = 0 and close = 1. If neither option is checked,
            ' the stored value is kept.
            MyValveData.FailureActionInlet = 0
        ElseIf OPT_FailureInlet_Close.Checked Then
            MyValveData.FailureActionInlet = 1
        End If

        '================================
        'Outlet Failure Action
        If OPT_FailureOutlet_OpenFully.Checked Then
            MyValveData.FailureActionOutlet = 0
        ElseIf OPT_FailureOutlet_Close.Checked Then
            MyValveData.FailureActionOutlet = 1
        End If

        ' Override data is read only when overrides are enabled. When they are off, the steady
        ' flag, value and units are reset, but OverrideFunction keeps its stored value.
        If UseControlValveOverrides Then
            '================================
            'Override Function
            MyValveData.OverrideFunction = CType(CMB_OverrideFunction.RENVEVIAListSelectedValue, cvoverrideFunctionEnum)
            If CHK_OverrideAtSteady.CheckState = CheckState.Checked Then
                MyValveData.OverrideAtSteady = 1
            Else
                MyValveData.OverrideAtSteady = 0
            End If

            ' Only low inlet pressure, high outlet pressure and high flow carry a value. Any other
            ' function stores 0 with the units "None" and jumps to Skip, which leaves the override
            ' type and stagnation unchanged.
            Select Case MyValveData.OverrideFunction
                Case cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure, cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure, cvoverrideFunctionEnum.cvoverrideFunctionHighFlow
                Case Else
                    MyValveData.OverrideValue = 0.0
                    MyValveData.OverrideUnits = "None"
                    GoTo Skip
            End Select

            '================================
            'Override Type
            If (OPT_OverrideType_Head.Checked) Then
                ' Override type codes are head = 0 and pressure = 1.
                MyValveData.OverrideType = 0
            ElseIf OPT_OverrideType_Pressure.Checked Then
                MyValveData.OverrideType = 1
            End If

            '================================
            'Override Value
            If Not String.IsNullOrEmpty(TXT_OverrideValue.Text) Then
                MyValveData.OverrideValue = CommonNumbers.CSingle(TXT_OverrideValue.Text, False, False)
                MyValveData.OverrideUnits = CMB_OverrideUnits.Text
            Else
                MyValveData.OverrideValue = 0.0
                MyValveData.OverrideUnits = "None"
            End If

            '================================
            'Override Stagnation
            If MyValveData.OverrideFunction <> cvoverrideFunctionEnum.cvoverrideFunctionHighFlow Then
                If OPT_OverrideStagnation_Stagnation.Checked Then
                    MyValveData.OverrideStagnation = 0
                ElseIf OPT_OverrideStagnation_Static.Checked Then
                    MyValveData.OverrideStagnation = 1
                End If
            End If
Skip:
        Else
            MyValveData.OverrideAtSteady = 0
            MyValveData.OverrideValue = 0.0
            MyValveData.OverrideUnits = "None"
        End If

        ' A PDCV stores zero full-open loss and zero xT, replacing whatever loss was set above.
        ' Its ID is not written.
        If MyValveData.ValveType = 3 Then
            MyValveData.FullOpenLoss = 0.0
            MyValveData.FullOpenXt = 0.0
        Else
            'xT
            If CommonNumbers.CSingle(TXT_Xt.Text, False, False) > 0 Then
                MyValveData.FullOpenXt = CommonNumbers.CSingle(TXT_Xt.Text, False, False)
            Else ' assume that fraction is undefined, so set to 0.0
                MyValveData.FullOpenXt = 0.0
            End If

            ' When the loss comes from the table, xT is taken from grid column 4 of the same 100
            ' percent row, replacing the typed value.
            If MyValveData.CvKvFromTable = 1 Then MyValveData.FullOpenXt = GetMaxCvFromTable(4)

            'ID
            If CommonNumbers.CSingle(TXT_ID.Text, False, False) > 0 Then
                ' A positive ID is stored with its units. Anything else stores 0 with the units
                ' "None".
                MyValveData.ID = CommonNumbers.CSingle(TXT_ID.Text, False, False)
                MyValveData.IDUnits = CMB_IDUnits.Text
            Else
                MyValveData.ID = 0
                MyValveData.IDUnits = "None"
            End If
        End If

        ' The remaining data is written in a fixed order: the open-percent table, then
        ' optimization, then transient data, then design alerts. The common junction data goes
        ' last.
        Call TransferOpenPctData()

        MyValveData = Nothing


        TransferOptimizationData()
        TransferTransientData()
        ' Alerts are rebuilt from scratch: all are cleared, then each checked alert is added
        ' again. This means that unchecked alerts disappear.
        With FormJctObj
            'Clear design alerts
            .ClearAllDesignAlerts()

            'Add any checked design alerts
            For Each AlertItem As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(AlertItem.Value, 2, objtypesEnum.objtypeJct)
            Next
        End With

        ' The common junction fields are written through the shared interface, after the
        ' valve-specific data.
        Call XferCommonJctData(CType(Me, iCommonJunctionForm), ChangeTag)

        'If it has a custom data name
        'If it has a custom data name

        If Not CommonStrings.EmptyString(FormJctObj.CustomName) Then
            Answer = FormJctObj.JControlValve.BuildJctTypeData(True)
            answer2 = FormJctObj.JControlValve.BuildJctTypeScenarioData(3, 2, Answer, 0, 2, OriginalCustomData, 0, 0, DataSource, "", -1, 0, 0, 0)
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                answer2 = FormJctObj.JControlValve.RemoveNonCustomData(answer2)
            End If
            If Not CommonStrings.AreAllFieldsNull(answer2, 1) Then FormJctObj.CustomName = "None"
        End If

    End Sub

#End Region

#Region " Load Custom Jcts in Optimization Mod "

    'Load Custom Jcts in Optimization Mod
    'Load Custom Jcts in Optimization Mod
    'Load Custom Jcts in Optimization Mod

    Private Sub LoadCustomJcts()

        ' In EXE mode errors are skipped. SaveTab still restores the selected tab at the end of
        ' the Else branch.
        If EXE_Mode Then On Error Resume Next

        Dim CurrentText As String
        Dim CVListIndex As Integer
        Dim Answer As Integer
        Dim Msg As String
        Dim SaveTab As Integer
        Dim I As Integer


        SaveTab = TAB_Specs.SelectedIndex
        ' With no CV list selected, or with optimization off, the full custom component list is
        ' loaded and the combo is set to match the current junction.
        If LST_CVList.SelectedIndex = -1 Or OPT_Optimize_Optimize.Checked = False Then
            'If the current custom name is not part of this custom list, then load list and set to 0
            LoadCustomData(CMB_CustomList, 9)
            SetCustomCombo(Me)
        Else
            If IsAutomatedSizingUsedAny() Then
                ' SettingOptimizationList is True while the combo is rebuilt from the chosen CV
                ' list, and it is cleared again at the end.
                SettingOptimizationList = True
                CurrentText = CMB_CustomList.Text
                CMB_CustomList.Items.Clear()
                CVListIndex = Optimization_Mod.GetCVListIndex(LST_CVList.Text)
                ' CV names are indexed from 1 to NumCVsInList. Each item's value is the index of
                ' the custom component with that name.
                For I = 1 To Optimization_Mod.CVLists(CVListIndex).NumCVsInList
                    CMB_CustomList.RENVEVIAListAdd(Optimization_Mod.CVLists(CVListIndex).CVName(I), GetCustomCompIndex(Optimization_Mod.CVLists(CVListIndex).CVName(I)))
                Next I

                ' The previously shown custom junction is reselected if it is in the new list. If
                ' it is not, which Change_ComboBox_ListIndex reports by returning 0, the user is
                ' warned and the first entry is selected. A blank previous value also selects the
                ' first entry.
                If Not CommonStrings.EmptyString(CurrentText) And CurrentText <> "" Then
                    Answer = Change_ComboBox_ListIndex(CMB_CustomList, CurrentText, False, False, False)
                    If Answer = 0 Then
                        Msg = "The current custom junction is not included in the control valve list selected."
                        Msg = Msg & vbCrLf & "  " & CurrentText
                        Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        CMB_CustomList.SelectedIndex = 0
                    End If
                Else
                    CMB_CustomList.SelectedIndex = 0
                End If
            End If
            ' Rebuilding the combo can change the selected tab, so the saved tab is restored.
            TAB_Specs.SelectedIndex = SaveTab
            SettingOptimizationList = False
        End If

    End Sub

#End Region

#Region " Check Design Alerts on Tab Header "

    'Check Design Alerts on Tab Header
    'Check Design Alerts on Tab Header
    'Check Design Alerts on Tab Header

    Private Sub CheckDesignAlertsOnTab()


        ' The tab shows image 3 when at least one design alert is checked. It shows no image (-1)
        ' when none are checked.
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With

    End Sub

#End Region

#Region " Tab Change "

    'Tab Change
    'Tab Change
    'Tab Change

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged

        ' The status tab is refreshed each time it is shown. This refresh first transfers the form
        ' data into FormJctObj.
        If TAB_Status.IsSelected Then Call UpdateStatusList()
        If TAB_Transient.IsSelected Then
            ' The transient parameter caption follows the loss option: it reads Kv for Kv constant
            ' and Cv otherwise.
            If OPT_Loss_KvConstant.Checked Then
                OPT_TransientParameter_Cv.Text = "Kv"
            Else
                OPT_TransientParameter_Cv.Text = "Cv"
            End If
        End If

        ' The indicators on the transient, optional data and design alert tabs are refreshed on
        ' every tab change, whichever tab is selected.
        Call CheckTransientOnTab()
        Call CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

        LoadTransientFirstRow(GRD_ControlTransientData_FirstTransient)

    End Sub


    Private Sub UpdateStatusList()

        If EXE_Mode Then On Error Resume Next

        ' The form data is pushed into FormJctObj first, with ChangeTag False, so the status list
        ' reflects unsaved edits.
        Transfer_ControlValve_Data(False)
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    ''' <summary>
    ''' Fills the autofill step combo with 1, 2, 5, 10 and 25 between BindStart and BindEnd, gives
    ''' every item the value -1, and defaults it to 10.
    ''' </summary>
    Private Sub LoadAutoFillgrid()

        With CMB_AutofillGrid
            .BindStart()
            .RENVEVIAListAdd("1", -1)
            .RENVEVIAListAdd("2", -1)
            .RENVEVIAListAdd("5", -1)
            .RENVEVIAListAdd("10", -1)
            .RENVEVIAListAdd("25", -1)
            .BindEnd()
            .Text = "10"
        End With

    End Sub

#End Region

#Region " Load Pct Open Grid Headers "

    ''' <summary>
    ''' Scans the data rows for the first row whose open-percent cell reads 100 after
    ''' RemoveDecimalZeroes and whose value in Column is positive. It returns that value, or -1 when
    ''' no row qualifies. Column 2 holds Cv or Kv, and column 4 holds xT.
    ''' </summary>
    Private Function GetMaxCvFromTable(Optional ByRef Column As Integer = 2) As Single

        GetMaxCvFromTable = -1
        With GRD_PctOpen
            For R As Integer = 1 To .Rows - 1
                If RemoveDecimalZeroes(.TextMatrix(R, 1), True) = "100" Then
                    Dim Value As Single = CommonNumbers.CSingle(.TextMatrix(R, Column), False, False)
                    If Value > 0 Then
                        GetMaxCvFromTable = Value
                        Exit Function
                    End If
                End If
            Next
        End With
    End Function

    Private Sub LoadPctOpenGridHeaders(Optional ByRef KeepData As Boolean = False)

        Dim I As Integer

        With GRD_PctOpen

            ' The grid is first reduced to its header plus a single row.
            Call CommonControls.SetGridMaxRows(GRD_PctOpen, 1)

            ' Without KeepData, the content is cleared and the grid is fixed at five columns. The
            ' formatting is not cleared.
            If Not KeepData Then
                .Clear(C1.Win.C1FlexGrid.ClearFlags.Content) 'clear content only
                .Cols = 5 ' Gated,Open Pct., Cv/Kv, Flow Area, XT
            End If

            .TextMatrix(0, 0) = ""

            .TextMatrix(0, 1) = "Open Pct."

            ' The third column header matches the loss option, so a Kv entry reads Kv and
            ' everything else reads Cv.
            If OPT_Loss_KvConstant.Checked Then
                .TextMatrix(0, 2) = "Kv"
            Else
                .TextMatrix(0, 2) = "Cv"
            End If

            .TextMatrix(0, 3) = "Flow Area"
            .TextMatrix(0, 4) = "xT"

            'Set Fixed Column and Rows
            'Set Fixed Column and Rows
            'Set Fixed Column and Rows
            'Set Fixed Column and Rows

            'Set Rows
            For I = 1 To .Rows - 1
                ' Each data row is labelled with its row number in the fixed column.
                .TextMatrix(I, 0) = ToSTR(I)
            Next

            'Set Columns
            'Set Columns
            'Set Columns
            'Set Columns

            For I = 1 To .Cols - 1
                .TextMatrix(I, 0) = ToSTR(I)
                .FixedAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignGeneral
            Next

            ' The grid is set to a fixed width, then sized by its rows. Column 2 is made as wide
            ' as column 1.
            .Width = 305

            Call CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_PctOpen, 10, 0)

            .ColWidth(2) = .ColWidth(1)
            ' The Flow Area column is shaded with OptionalColor on all data rows, and the legend
            ' label is given the same color.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 3, .Rows - 1, 3) = OptionalColor
        End With
        LBL_OptionalColor.BackColor = OptionalColor

    End Sub
    Private Sub LoadOverrideFunctions()

        With FRM_Override

            ' The override frame is shown only when overrides are enabled. The functions offered
            ' depend on the valve type: PRV offers low inlet pressure and high flow, PSV offers
            ' high outlet pressure and high flow, and FCV offers low inlet and high outlet
            ' pressure. PDCV offers only "No Override Function".
            If UseControlValveOverrides Then
                .Visible = True

                With CMB_OverrideFunction
                    .BindStart()
                    .RENVEVIAListAdd("No Override Function", cvoverrideFunctionEnum.cvoverrideFunctionNone)
                    If OPT_ValveType_PRV.Checked Then
                        .RENVEVIAListAdd("Low Inlet Pressure", cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure)
                        .RENVEVIAListAdd("High Flowrate", cvoverrideFunctionEnum.cvoverrideFunctionHighFlow)
                    ElseIf OPT_ValveType_PSV.Checked Then
                        .RENVEVIAListAdd("High Outlet Pressure", cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure)
                        .RENVEVIAListAdd("High Flowrate", cvoverrideFunctionEnum.cvoverrideFunctionHighFlow)
                    ElseIf OPT_ValveType_FCV.Checked Then
                        .RENVEVIAListAdd("Low Inlet Pressure", cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure)
                        .RENVEVIAListAdd("High Outlet Pressure", cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure)
                    ElseIf OPT_ValveType_PDCV.Checked Then
                        'no overrides
                    End If
                    .BindEnd()
                    ' The first entry, "No Override Function", is selected by default.
                    .SelectedIndex = 0
                End With

                'Adjust the transient tab to be wider for the added parameter
                GRD_ControlTransientData_FirstTransient.Cols = 4
                FRM_ControlTransientData.Width = 320
                GRD_ControlTransientData_FirstTransient.Width = 280
                TAB_ControlTransientData.Width = 295

            End If

        End With
    End Sub

#End Region
    ''' <summary>
    ''' Enables only the frame of the clicked transient tab and disables the other one, so only one
    ''' transient's inputs can be edited at a time.
    ''' </summary>
    Private Sub TAB_FailureTransientData_ClosingTransient_Click(ByVal sender As Object, ByVal e As EventArgs)
        FRM_FailureTransientTab_ClosingTransient.Enabled = True
        FRM_FailureTransientTab_OpeningTransient.Enabled = False
    End Sub
    Private Sub TAB_FailureTransientData_OpeningTransient_Click(ByVal sender As Object, ByVal e As EventArgs)
        FRM_FailureTransientTab_ClosingTransient.Enabled = False
        FRM_FailureTransientTab_OpeningTransient.Enabled = True
    End Sub
    ''' <summary>
    ''' Only the first control transient frame is enabled.
    ''' </summary>
    Private Sub TAB_ControlTransientData_FirstTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_ControlTransientData_FirstTransient.Click
        FRM_ControlTransientTab_FirstTransient.Enabled = True
        FRM_ControlTransientTab_SecondTransient.Enabled = False
    End Sub
    ''' <summary>
    ''' Only the second control transient frame is enabled.
    ''' </summary>
    Private Sub TAB_ControlTransientData_SecondTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_ControlTransientData_SecondTransient.Click
        FRM_ControlTransientTab_FirstTransient.Enabled = False
        FRM_ControlTransientTab_SecondTransient.Enabled = True
    End Sub
    ''' <summary>
    ''' Graph indices are 0 and 1 for the first and second control transients, and 2 and 3 for the
    ''' closing and opening failure transients.
    ''' </summary>
    Private Sub BTN_ShowControlGraph_FirstTransient_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call UpdateTransGraph(0)
    End Sub
    Private Sub BTN_ShowControlGraph_SecondTransient_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call UpdateTransGraph(1)
    End Sub
    Private Sub BTN_ShowFailureGraph_ClosingTransient_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call UpdateTransGraph(2)
    End Sub
    Private Sub BTN_ShowFailureGraph_OpeningTransient_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call UpdateTransGraph(3)
    End Sub

#Region " Transient Events Code shared between My Valve frms "

    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged
        With CMB_EventParameter_FirstEvent
            ' SelectedIndex is -1 when the combo is cleared or has no selection, and then there is
            ' no event to load fields for. The last argument, 0, marks the first event.
            If .SelectedIndex >= 0 Then
                Call Junction_Mod.LoadFieldsforEvent(CType(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue, eventEnum), FRM_EventTab_FirstEvent, CType(Me, iCommonJunctionTransientform), 0)
            End If
        End With
    End Sub
    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        With CMB_EventParameter_SecondEvent
            If .SelectedIndex >= 0 Then
                ' Same as the first-event handler, but it loads the second event's frame, with
                ' index 1.
                Call Junction_Mod.LoadFieldsforEvent(CType(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue, eventEnum), FRM_EventTab_SecondEvent, CType(Me, iCommonJunctionTransientform), 1)
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Enables the frame of the first event and disables the second, so only one event is editable
    ''' at a time.
    ''' </summary>
    Private Sub TAB_Event_FirstEvent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Event_FirstEvent.Click
        FRM_EventTab_FirstEvent.Enabled = True
        FRM_EventTab_SecondEvent.Enabled = False

    End Sub
    ''' <summary>
    ''' Enables the frame of the second event and disables the first.
    ''' </summary>
    Private Sub TAB_Event_SecondEvent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Event_SecondEvent.Click
        FRM_EventTab_FirstEvent.Enabled = False
        FRM_EventTab_SecondEvent.Enabled = True

    End Sub

#Region "Connected Pipe Double Click Methods"

    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        'Allowing double-click of connected pipe fields to jump to pipe

        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub

        ' The label text is read as a pipe number and mapped to a pipe index. The jump is then
        ' performed by reusing the Jump button's click handler.
        JumpToPipeIndex = Workspace_Mod.PipeIndexFromTag(CommonNumbers.CInteger(LBL_ConnectedPipe_Downstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        'Allowing double-click of connected pipe fields to jump to pipe

        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub

        ' Uses the same number-to-index conversion and jump as the downstream label.
        JumpToPipeIndex = Workspace_Mod.PipeIndexFromTag(CommonNumbers.CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())

    End Sub

#End Region

#Region " Optimization Constraint "

    'Constraints
    'Constraints
    'Constraints
    'Constraints

    Private Sub BTN_SelectConstraint_All_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectConstraint_All.Click

        ' Selects every constraint, then updates the sizing tab indicator using the same
        ' include-cost mapping as the constraint list handler.
        ListSelect(-1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

#End Region

End Class
