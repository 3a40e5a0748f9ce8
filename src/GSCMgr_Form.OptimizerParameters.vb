' Lets the user edit optimizer control parameters and shows the variables and goals grids of the
' goal-seeking form. LoadGSCOptParameters fills the combos and text boxes from GSCData.DOTCtrlData
' and tags each control with its DOTCtrlEnum. UpdateDescription reads that tag back to show the
' parameter's description. TransferGSCOptParameters writes the controls back into GSCData using
' the same encodings, so the two routines must change together. The grid handlers read the object
' type from column 2 and the object identity from column 4 of GRD_Variables, the layout that
' SetupGridVariable builds.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Partial Friend Class GSCMgr_Form
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Opens the spec window for the selected row's object. Column 2 holds the object type, and any
  ''' type other than PipeConstant is treated as a junction. Column 4 is passed to the lookup
  ''' helpers to get the array index.
  ''' </summary>
  Private Sub GRD_Variables_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles GRD_Variables.DoubleClick
    Dim JctIndex As Integer
    Dim PipeIndex As Integer
    Dim RowObjPar As Integer
    RowObjPar = GRD_Variables.Row     'We want this row!
    ' Row 0 is the header row, so a double-click there does nothing.
    If RowObjPar = 0 Then Exit Sub
    JctIndex = 0
    PipeIndex = 0
    With GRD_Variables
      Select Case .TextMatrix(RowObjPar, 2)    'get object type
        Case PipeConstant
          PipeIndex = GetPipeIndexForRow(GRD_Variables, RowObjPar, 4)
          ' An index of zero or less means the row could not be resolved, so the handler leaves
          ' before the workspace is changed.
          If PipeIndex <= 0 Then Exit Sub
        Case Else
          JctIndex = GetJctIndexForRow(GRD_Variables, RowObjPar, 4)
          If JctIndex <= 0 Then Exit Sub
      End Select
    End With
    ' Both indexes are written, so the one for the other object kind is reset to 0. For example, a
    ' pipe row leaves WorkspaceJctIndex = 0 and WorkspacePipeIndex = n.
    With FORMWorkspace
      .WorkspaceJctIndex = JctIndex
      .WorkspacePipeIndex = PipeIndex
    End With

    OpenSpecWindow(-1, -1)
  End Sub
  ''' <summary>
  ''' Enables the move buttons from the grid's current row (.Row), not from the row under the
  ''' pointer. For a right-click it also shows a pop-up for the object in the clicked row.
  ''' </summary>
  Private Sub GRD_Variables_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_Variables.MouseDown

    ' Any runtime error jumps to an empty label, so the handler ends silently.
    On Error GoTo VariablesGrid_MouseDownERROR
    Dim JctIndex As Integer
    Dim PipeIndex As Integer
    Dim Col As Integer
    Dim RowObjPar As Integer


    Col = GridColForX(GRD_Variables, eventArgs.X)
    RowObjPar = GridRowForY(GRD_Variables, eventArgs.Y)

    With GRD_Variables
      ' Row 1 is the first data row, because row 0 is the header, so it cannot move up. Likewise,
      ' row .Rows - 1 cannot move down.
      If .Row = 1 Then
        BTN_MoveVariable_Up.Enabled = False
      Else
        BTN_MoveVariable_Up.Enabled = True
      End If
      If .Row = .Rows - 1 Then
        BTN_MoveVariable_Down.Enabled = False
      Else
        BTN_MoveVariable_Down.Enabled = True
      End If
    End With

    If eventArgs.Button = MouseButtons.Right Then

      ' The pop-up only appears for clicks where GridColForX returns 0 or less, and never on the
      ' header row.
      If Col > 0 Then Exit Sub
      If RowObjPar = 0 Then Exit Sub
      JctIndex = 0
      PipeIndex = 0
      With GRD_Variables
        Select Case .TextMatrix(RowObjPar, 2)
          Case PipeConstant
            PipeIndex = GetPipeIndexForRow(GRD_Variables, RowObjPar, 4)
            If PipeIndex <= 0 Then Exit Sub
          Case Else
            JctIndex = GetJctIndexForRow(GRD_Variables, RowObjPar, 4)
            If JctIndex <= 0 Then Exit Sub
        End Select
      End With
      If JctIndex > 0 Then
        ' The pop-up is passed the object's Number field, not its array index, and is anchored on
        ' GRD_Goals.
        globalToolTipShow(objtypesEnum.objtypeJct, JctObj(JctIndex).Number, GRD_Goals, PopUpConstants.popupSelectData, False)
      ElseIf PipeIndex > 0 Then
        globalToolTipShow(objtypesEnum.objtypePipe, PipeObj(PipeIndex).Number, GRD_Goals, PopUpConstants.popupSelectData, False)
      End If
    End If


    Exit Sub

VariablesGrid_MouseDownERROR:

  End Sub


  Private Sub GSCForm_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    ' Processes <F1> key press for Help
    Dim KeyCode As Integer = eventArgs.KeyCode
    ' The high word of KeyData holds the modifier flags. For example, Ctrl alone is &H20000, and
    ' dividing by &H10000 gives 2.
    Dim Shift As Integer = eventArgs.KeyData \ &H10000
    If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then

    ElseIf KeyCode = Keys.F1 Then
      ' F1 reuses the Help button's click handler instead of duplicating its logic.
      BTN_Help_Click(BTN_Help, New System.EventArgs())
    End If
  End Sub


  ''' <summary>
  ''' Shows the default parameter values in the controls without committing them. GSCData is saved,
  ''' overwritten with defaults, read into the controls, then restored. The values only reach
  ''' GSCData later if TransferGSCOptParameters runs.
  ''' </summary>
  Private Sub BTN_Defaults_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Defaults.Click
    Dim CurrGSCData As OptimizationInfo

    ' CurrGSCData is a local snapshot. It is initialized first and then filled from GSCData.
    CurrGSCData.Initialize()
    CurrGSCData.CopyMeFrom(GSCData)

    LoadOptControlDefaults(GSCData, True, False, True, True)

    ' This must run while GSCData still holds the defaults, because LoadGSCOptParameters reads
    ' from GSCData.
    LoadGSCOptParameters()

    ' Clears any description left over from an earlier click on a parameter field.
    LBL_Description.Text = ""

    ' Restores the user's original values, so only the controls show the defaults.
    GSCData.CopyMeFrom(CurrGSCData)


  End Sub

  Private Sub GSCForm_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

    ' The error trap is installed only in EXE_Mode. Otherwise load errors propagate normally.
    If EXE_Mode Then On Error GoTo GSCForm_Load_ERROR

    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    SetFonts(Me)

    SizeGridGeneric(GRD_Goals, 10)
    SizeGridGeneric(GRD_ScaleTable, 10)
    SizeGridGeneric(GRD_Variables, 10)

    ' Auto-sizes the grid columns in the given first-to-last range, adding 20 pixels of extra
    ' space.
    GRD_Goals.AutoSizeCols(1, 13, 20)
    GRD_Variables.AutoSizeCols(2, 8, 20)

    ' Below complexity level 100 the button stays visible but is disabled for scenario number 1.
    ' At level 100 or above it is hidden.
    If ComplexityLevel < 100 Then
      If ScenarioMgr.CurrentNumber = 1 Then
        BTN_SameAsParent.Enabled = False
      End If
    Else
      BTN_SameAsParent.Visible = False
    End If


    'giving combos from grid column collection clones for editors, to get proper formats at the start
    GRD_Variables.ColumnCollection(2).Editor = CMB_VariableEditor
    GRD_Variables.ColumnCollection(3).Editor = CMB_VariableEditor
    GRD_Variables.ColumnCollection(4).Editor = CMB_VariableEditor
    GRD_Variables.ColumnCollection(5).Editor = CMB_VariableEditor
    GRD_Variables.ColumnCollection(6).Editor = CMB_VariableEditor

    ' Goal columns 2–5 and 7–12 share the combo editor. Column 1 (Apply), column 6 (Goal Value)
    ' and column 13 (Weighting Factor) keep the grid's default editing.
    GRD_Goals.ColumnCollection(2).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(3).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(4).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(8).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(10).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(9).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(11).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(5).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(7).Editor = CMB_GoalEditor
    GRD_Goals.ColumnCollection(12).Editor = CMB_GoalEditor

    Exit Sub

GSCForm_Load_ERROR:

  End Sub
  ''' <summary>
  ''' Each combo is emptied with BindStart/BindEnd, then filled with text/value pairs. A stored
  ''' value is selected by looking up its index, not by position. Each control's Tag receives its
  ''' DOTCtrlEnum so UpdateDescription can find its description.
  ''' </summary>
  Private Sub LoadGSCOptParameters()

    With GSCData

      Dim ioptVar As Integer

      With CMB_SearchMethod
        .BindStart()
        .BindEnd()
        ' Search method list values run from 1 to 3.
        For ioptVar = 1 To 3
          .RENVEVIAListAdd(GetGSCSearchMethodText(ioptVar, 0), ioptVar)
        Next
        .SelectedIndex = 0
      End With

      With CMB_GoalSeekingMethod
        .BindStart()
        .BindEnd()
        ' Below level 100, goal-seek methods 0 and 1 are offered; otherwise only method 0 is
        ' offered. A stored 1 then cannot be found, and the fallback at the later SelectedIndex
        ' check picks the first entry.
        If ComplexityLevel < 100 Then
          For ioptVar = 0 To 1
            .RENVEVIAListAdd(GetGSCGoalSeekMethodText(ioptVar, 0), ioptVar)
          Next
        Else
          .RENVEVIAListAdd(GetGSCGoalSeekMethodText(0, 0), 0)
        End If
        .SelectedIndex = 0
      End With

      With CMB_GradientMethod
        .BindStart()
        .BindEnd()
        For ioptVar = -1 To 0
          .RENVEVIAListAdd(GetDerivativeMethodText(ioptVar, False), ioptVar)
        Next
        ' The stored gradient value is rounded. A result of 0 selects the 0 entry, and any other
        ' value, for example 1, selects the -1 entry.
        If NearLong(GSCData.DOTCtrlData(DOTCtrlEnum.DOTCtrlIGRAD).ParamVal, True) = 0 Then
          .SelectedIndex = CMB_GradientMethod.RENVEVIAListGetIndex(0)
        Else
          .SelectedIndex = CMB_GradientMethod.RENVEVIAListGetIndex(-1)
        End If
        .Tag = DOTCtrlEnum.DOTCtrlIGRAD
      End With


      TXT_RelativeFiniteDifference.Text = ToSTR(.DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCH).ParamVal)
      TXT_RelativeFiniteDifference.Tag = DOTCtrlEnum.DOTCtrlFDCH

      TXT_AbsoluteFiniteDifference.Text = ToSTR(.DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCHM).ParamVal)
      TXT_AbsoluteFiniteDifference.Tag = DOTCtrlEnum.DOTCtrlFDCHM

      TXT_RelativeObjConvergence.Text = ToSTR(.DOTCtrlData(DOTCtrlEnum.DOTCtrlDELOBJ).ParamVal)
      TXT_RelativeObjConvergence.Tag = DOTCtrlEnum.DOTCtrlDELOBJ

      TXT_AbsoluteObjConvergence.Text = ToSTR(.DOTCtrlData(DOTCtrlEnum.DOTCtrlDABOBJ).ParamVal)
      TXT_AbsoluteObjConvergence.Tag = DOTCtrlEnum.DOTCtrlDABOBJ

      ' Iteration counts are rounded with NearLong before display, while tolerances are shown as
      ' stored. The objective scale value is also rounded, but the design-variable scale value is
      ' not.
      TXT_MaxIterations.Text = ToSTR(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlITMAX).ParamVal, True))
      TXT_MaxIterations.Tag = DOTCtrlEnum.DOTCtrlITMAX

      TXT_ConsecutiveIterations.Text = ToSTR(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlITRMOP).ParamVal, True))
      TXT_ConsecutiveIterations.Tag = DOTCtrlEnum.DOTCtrlITRMOP

      TXT_MaxSubIterations.Text = ToSTR(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlJTMAX).ParamVal, True))
      TXT_MaxSubIterations.Tag = DOTCtrlEnum.DOTCtrlJTMAX

      TXT_ConsecutiveSubIterations.Text = ToSTR(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlITRMST).ParamVal, True))
      TXT_ConsecutiveSubIterations.Tag = DOTCtrlEnum.DOTCtrlITRMST

      TXT_ObjScaledValue.Text = ToSTR(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlObjScaleValue).ParamVal, True))
      TXT_ObjScaledValue.Tag = DOTCtrlEnum.DOTCtrlObjScaleValue

      TXT_DVScaledValue.Text = ToSTR(.DOTCtrlData(DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal)
      TXT_DVScaledValue.Tag = DOTCtrlEnum.DOTCtrlDVScaleValue

      ' The goal weighting code packs two flags. Adding 1 means do not normalize, and adding 2
      ' means use weight factors, so 3 is both. A code outside 0–3 leaves both controls as they
      ' were.
      Dim usegoalweights = NearInteger(.DOTCtrlData(DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal, True)
      Select Case usegoalweights
        Case 0
          OPT_GoalWeighting_Normalize.Checked = True
          CHK_UseWeightFactorsOnGoals.Checked = False
        Case 1
          OPT_GoalWeighting_DoNotNormalize.Checked = True
          CHK_UseWeightFactorsOnGoals.Checked = False
        Case 2
          OPT_GoalWeighting_Normalize.Checked = True
          CHK_UseWeightFactorsOnGoals.Checked = True
        Case 3
          OPT_GoalWeighting_DoNotNormalize.Checked = True
          CHK_UseWeightFactorsOnGoals.Checked = True
      End Select
      ' The handler is called directly so that dependent controls update even when Checked did not
      ' change.
      CHK_UseWeightFactorsOnGoals_CheckedChanged(CHK_UseWeightFactorsOnGoals, Nothing)

      FRM_GoalWeighting.Tag = DOTCtrlEnum.DOTCtrlGoalWeighting


      ' Levels 0 to 7 in steps of 1, so a list index equals its print level. A stored value of 0
      ' or less only unchecks the box, and the combo keeps its initial selection.
      FillComboNumbers(CMB_IPRINT, 0, 7, 1, "Level", True)
      If .DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal > 0.0 Then
        CHK_IPRINT.CheckState = System.Windows.Forms.CheckState.Checked
        CMB_IPRINT.SelectedIndex = NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal, True)
      Else
        CHK_IPRINT.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If
      CHK_IPRINT.Tag = DOTCtrlEnum.DOTCtrlIPRINT
      CMB_IPRINT.Tag = DOTCtrlEnum.DOTCtrlIPRINT

      With CMB_DebugSeparator
        .BindStart()
        .BindEnd()
        ' Tab has value 2 and comma has value 0. Tab is preselected so the combo has a valid
        ' selection when debug output is off.
        .RENVEVIAListAdd("Tab Separated", 2)
        .RENVEVIAListAdd("Comma Separated", 0)

        .SelectedIndex = CMB_DebugSeparator.RENVEVIAListGetIndex(2)
        If .SelectedIndex < 0 Then .SelectedIndex = 0
      End With


      If .DOTCtrlData(DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal > 0.0 Then
        CHK_TextDebug.CheckState = System.Windows.Forms.CheckState.Checked
        ' OPTDEBUG stores the separator value plus 1 so that 0 can mean off. For example, 3 - 1 =
        ' 2 selects Tab, and 1 - 1 = 0 selects Comma.
        CMB_DebugSeparator.SelectedIndex = CMB_DebugSeparator.RENVEVIAListGetIndex(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal, True) - 1)
      Else
        CHK_TextDebug.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If
      CHK_TextDebug.Tag = DOTCtrlEnum.DOTCtrlOPTDEBUG
      CMB_DebugSeparator.Tag = DOTCtrlEnum.DOTCtrlOPTDEBUG

      CMB_GoalSeekingMethod.RENVEVIAListSetSelectedItem(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlGoalSeekMethod).ParamVal, True), True)
      If CMB_GoalSeekingMethod.SelectedIndex < 0 Then CMB_GoalSeekingMethod.SelectedIndex = 0

      CMB_SearchMethod.RENVEVIAListSetSelectedItem(NearLong(.DOTCtrlData(DOTCtrlEnum.DOTCtrlSearchMethod).ParamVal, True), True)
      If CMB_SearchMethod.SelectedIndex < 0 Then CMB_SearchMethod.SelectedIndex = 0

      ' The beta options are only set for goal-seek method 1. A negative stored BetaInitial means
      ' automatic. For other methods, the option buttons keep their previous state.
      If (CMB_GoalSeekingMethod.RENVEVIAListSelectedValue() = 1) Then
        OPT_BetaAuto.Checked = False
        OPT_BetaUser.Checked = False
        If .DOTCtrlData(DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal < 0.0 Then
          OPT_BetaAuto.Checked = True
        Else
          OPT_BetaUser.Checked = True
          ' The Double is assigned to Text through an implicit conversion, which Option Strict Off
          ' allows.
          TXT_BetaInitial.Text = .DOTCtrlData(DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal
        End If

      End If
    End With

  End Sub
  Private Sub TXT_AbsoluteFiniteDifference_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_AbsoluteFiniteDifference.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_AbsoluteObjConvergence_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_AbsoluteObjConvergence.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_ConsecutiveIterations_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_ConsecutiveIterations.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_ConsecutiveSubIterations_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_ConsecutiveSubIterations.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_DVScaledValue_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_DVScaledValue.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_MaxIterations_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_MaxIterations.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_MaxSubIterations_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_MaxSubIterations.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_ObjScaledValue_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_ObjScaledValue.MouseDown
    UpdateDescription(eventSender)
  End Sub
  Private Sub TXT_RelativeFiniteDifference_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_RelativeFiniteDifference.MouseDown
    UpdateDescription(eventSender)
  End Sub
  ''' <summary>
  ''' Builds the label text from the sender's Tag. The Tag's enum type chooses the DOT, GA or PS
  ''' parameter table, and its integer value is the index into that table. A value of -1 gives the
  ''' fixed search-method text, and 0 leaves only the prefix. When Tag is Nothing, the label is left
  ''' unchanged.
  ''' </summary>
  Private Sub UpdateDescription(ByRef [sender] As Object)
    Dim rsender As Control = DirectCast([sender], Control)
    Dim tsender As String = rsender.Tag
    Dim iparam As Integer
    Dim temp As String
    Dim uaa As DOTCtrlEnum
    Dim uab As GACtrlEnum
    Dim uac As PSCtrlEnum


    iparam = CInteger(tsender, False)

    If rsender.Tag IsNot Nothing Then
      temp = "Description: "

      If iparam > 0 Then
        If (rsender.Tag.[GetType]() Is GetType(DOTCtrlEnum)) Then

          temp += GSCData.DOTCtrlData(iparam).ParamDescription
        ElseIf (rsender.Tag.[GetType]() Is GetType(GACtrlEnum)) Then

          temp += GSCData.GACtrlData(iparam).ParamDescription
        ElseIf (rsender.Tag.[GetType]() Is GetType(PSCtrlEnum)) Then

          temp += GSCData.PSCtrlData(CType(iparam, PSCtrlEnum)).ParamDescription
        End If
      ElseIf iparam = -1 Then
        temp += "Numerical search method."
      End If

      LBL_Description.Text = temp

    End If

  End Sub
  Private Sub TXT_RelativeObjConvergence_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_RelativeObjConvergence.MouseDown
    UpdateDescription(eventSender)
  End Sub
  ''' <summary>
  ''' Reverses LoadGSCOptParameters by parsing text with the project's CDouble/CLong helpers and
  ''' taking combo values by item value. The encodings must match: weighting flags add 1 and 2,
  ''' BetaInitial below 0 means automatic, and the debug separator is stored plus 1.
  ''' </summary>
  Private Sub TransferGSCOptParameters()
    With GSCData
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCH).ParamVal = CDouble(TXT_RelativeFiniteDifference.Text, False, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCHM).ParamVal = CDouble(TXT_AbsoluteFiniteDifference.Text, False, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlDELOBJ).ParamVal = CDouble(TXT_RelativeObjConvergence.Text, False, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlDABOBJ).ParamVal = CDouble(TXT_AbsoluteObjConvergence.Text, False, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlITMAX).ParamVal = CLong(TXT_MaxIterations.Text, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlITRMOP).ParamVal = CLong(TXT_ConsecutiveIterations.Text, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlJTMAX).ParamVal = CLong(TXT_MaxSubIterations.Text, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlITRMST).ParamVal = CLong(TXT_ConsecutiveSubIterations.Text, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlIGRAD).ParamVal = CMB_GradientMethod.RENVEVIAListSelectedValue()
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlObjScaleValue).ParamVal = CDouble(TXT_ObjScaledValue.Text, False, False)
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal = CDouble(TXT_DVScaledValue.Text, False, False)


      ' The base weighting code comes from the normalize options, then 2 is added when weight
      ' factors are checked. For example, do-not-normalize with weights gives 1 + 2 = 3.
      If OPT_GoalWeighting_Normalize.Checked Then
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal = 0
      ElseIf OPT_GoalWeighting_DoNotNormalize.Checked Then
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal = 1
      End If

      If IsCheckBoxChecked(CHK_UseWeightFactorsOnGoals) Then
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal += 2
      End If


      .DOTCtrlData(DOTCtrlEnum.DOTCtrlGoalSeekMethod).ParamVal = CMB_GoalSeekingMethod.RENVEVIAListSelectedValue()
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlSearchMethod).ParamVal = CMB_SearchMethod.RENVEVIAListSelectedValue()
      ' BetaInitial defaults to -1 (automatic), which is the negative value LoadGSCOptParameters
      ' tests for. A user value replaces it only for method 1 with the user option selected.
      .DOTCtrlData(DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal = -1.0

      If (CMB_GoalSeekingMethod.RENVEVIAListSelectedValue() = 1) And (OPT_BetaUser.Checked) Then
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal = CDouble(TXT_BetaInitial.Text, False, False)
      End If


      If CHK_IPRINT.CheckState = CheckState.Checked Then
        ' The list index is stored directly as the print level, which works because the list
        ' starts at 0 in steps of 1.
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal = CMB_IPRINT.SelectedIndex
      Else
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal = 0.0
      End If


      If CHK_TextDebug.CheckState = CheckState.Checked Then
        ' For example, Tab (value 2) is stored as 3, so that 0 can mean debug output is off.
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal = CMB_DebugSeparator.RENVEVIAListSelectedValue() + 1
      Else
        .DOTCtrlData(DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal = 0.0
      End If

    End With


  End Sub
  ''' <summary>
  ''' Resets GRD_Variables to its header row and 9 columns, with column 0 left unlabelled. The event
  ''' handlers depend on this layout: column 2 holds the object type and column 4 the object number
  ''' and name.
  ''' </summary>
  Private Sub SetupGridVariable()
    Dim i As Integer
    Dim row As Integer
    With GRD_Variables

      .Rows = 1 : .Cols = 9

      row = 0

      .set_TextMatrix(row, 1, "Apply")
      .set_TextMatrix(row, 2, "Object Type")
      .set_TextMatrix(row, 3, "Junction Type")
      .set_TextMatrix(row, 4, "Object Number" & vbCrLf & "and Name")
      .set_TextMatrix(row, 5, "Variable" & vbCrLf & "Parameter")
      .set_TextMatrix(row, 6, "Link To")
      .set_TextMatrix(row, 7, "Lower Bound" & vbCrLf & "(Optional)")
      .set_TextMatrix(row, 8, "Upper Bound" & vbCrLf & "(Optional)")


      ' Every column gets the same header and cell alignment codes, and column 0 is then given a
      ' different cell alignment.
      For i = 0 To 8
        .set_FixedAlignment(i, 3)
        .set_ColAlignment(i, 1)
      Next i
      .set_ColAlignment(0, 4)
      .AutoSizeCols(1, 8, 20)

    End With
  End Sub
  ''' <summary>
  ''' Resets GRD_Goals to a header row and 14 columns. The headers are written out of column order,
  ''' with 8–11 before 5–7. Columns 5 (Criteria) and 0 get the same cell alignment code.
  ''' </summary>
  Private Sub SetupGridGoal()
    Dim i As Integer
    Dim row As Integer


    With GRD_Goals

      .Rows = 1 : .Cols = 14

      row = 0

      .set_TextMatrix(row, 1, "Apply")
      .set_TextMatrix(row, 2, "Goal Type")
      .set_TextMatrix(row, 3, "Object" & vbCrLf & "Type")
      .set_TextMatrix(row, 4, "Goal" & vbCrLf & "Parameter")

      .set_TextMatrix(row, 8, "Object" & vbCrLf & "#1 ID")
      .set_TextMatrix(row, 9, "Object #1" & vbCrLf & "Location")
      .set_TextMatrix(row, 10, "Object" & vbCrLf & "#2 ID")
      .set_TextMatrix(row, 11, "Object #2" & vbCrLf & "Location")

      .set_TextMatrix(row, 5, "Criteria")
      .set_TextMatrix(row, 6, "Goal" & vbCrLf & "Value")
      .set_TextMatrix(row, 7, "Goal" & vbCrLf & "Units")

      .set_TextMatrix(row, 12, "Transient Table")
      .set_TextMatrix(row, 13, "Weighting" & vbCrLf & "Factor")


      For i = 0 To 13
        .set_FixedAlignment(i, 3)
        .set_ColAlignment(i, 1)
      Next i
      .set_ColAlignment(5, 4)
      .set_ColAlignment(0, 4)
    End With

    ' Runs after the headers and alignments are set and before auto-sizing, so that hidden
    ' differential-goal columns are left out of the width calculation.
    ShowHideDifferentialGoalColumns()
    GRD_Goals.AutoSizeCols(1, 13, 20)


  End Sub
End Class
