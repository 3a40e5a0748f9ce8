' Holds the object-selection side of the design alert form. It lets the user pick an object type
' for an alert set, which fills the parameter combo and the checked object list. It also lets the
' user check objects in bulk, delete an alert set, and write the checks back into the alert sets.
' FormDesignAlertSet is the form's working copy, and
' DesignAlertMgr.DesignAlertSet(CurrentDASetIndex) is the stored set; a CurrentDASetIndex of 0
' means no stored set is selected. LoadFlag is raised around changes made by code, so that
' handlers reacting to the list and combo exit early. After bulk changes, the handlers call
' UpdateControlsOnSelection(-1) once and then refresh the focused tree node's object count.
Imports System.Drawing
Imports System.Text

Partial Friend Class DesignAlertMgr_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches an alert set to a new object type. The old objects are detached only when the
    ''' stored set already has parameters, is not new, and the old and new types are both valid (0
    ''' or above) and differ. For example, a pipe set with two parameters switched to junction
    ''' removes its pipes, but a set with 0 parameters keeps them. The new type is then written into
    ''' the stored set, the parameter combo is rebuilt for that type, and the object list is
    ''' refilled.
    ''' </summary>
    Private Sub CMB_DAObjectType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_DAObjectType.SelectedIndexChanged

        Dim Newtype As objtypesEnum
        Dim Oldtype As objtypesEnum
        Dim I As Integer
        Dim RemoveObjsFlag As Boolean = False
        ' Code that sets the combo raises LoadFlag or ObjTypeChangeCancel so that this handler
        ' does nothing.
        If LoadFlag Then Exit Sub
        If ObjTypeChangeCancel Then Exit Sub
        Newtype = CMB_DAObjectType.RENVEVIAListSelectedValue
        If FormDesignAlertSet.NumDesignAlertParams > 0 And Not NewAlertFlag Then
            If FormDesignAlertSet.DASetObjType <> Newtype And FormDesignAlertSet.DASetObjType >= 0 And Newtype >= 0 Then
                RemoveObjsFlag = True
            End If
        End If

        ' Read before DASetObjType is overwritten below, so it still holds the type being left.
        Oldtype = FormDesignAlertSet.DASetObjType
        If RemoveObjsFlag Then 'remove old objects

            ' Every old type other than pipe is cleared through JctObj. This matches how the
            ' summary types are looked up in the junction array elsewhere in this file.
            If Oldtype = objtypesEnum.objtypePipe Then

                ' The object arrays are walked from 1 up to their max index, here and in the
                ' junction loop below.
                For I = 1 To MaxPipeIndex
                    PipeObj(I).RemoveDesignAlert(CurrentDASetIndex)
                Next
            Else
                For I = 1 To MaxJctIndex
                    JctObj(I).RemoveDesignAlert(CurrentDASetIndex)
                Next
            End If
            ' Both the stored set and the working copy are emptied so that they agree, and the
            ' tree node then shows the now-empty count.
            DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).ClearAllObjects()
            FormDesignAlertSet.ClearAllObjects()
            Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_NumObjs, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).NumObjectsListed)
        End If

        FormDesignAlertSet.DASetObjType = Newtype
        ' The name is taken from the stored set before copying, so the copy keeps the stored name
        ' rather than whatever the working copy holds.
        FormDesignAlertSet.DASetName = DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).DASetName
        DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).CopyMeFrom(FormDesignAlertSet, False, False)
        Select Case Newtype
            Case objtypesEnum.objtypePipe
                With CMB_AvailableDA
                    ' The flag is True only while BindStart and BindEnd run, not while entries are
                    ' added; every case below repeats this pattern.
                    PreventParamUpdateFlag = True
                    .BindStart()
                    PreventParamUpdateFlag = False
                    ' Each entry shows the parameter's control name passed through StripAvg and
                    ' carries the same array index as its value, so the selected value is a
                    ' parameter index, such as 34 for input pressure. The combo lists entries in
                    ' the order they are added; in the pump, valve and heat exchanger cases this
                    ' is not index order, for example 3 before 2.
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(3).OutputCtrlName), 3)      'avg vel
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(4).OutputCtrlName), 4)      'mass flow
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(7).OutputCtrlName), 7)      'volume flow
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(10).OutputCtrlName), 10)    'energy flow
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(13).OutputCtrlName), 13)    'surge Vel
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(23).OutputCtrlName), 23)    'heat transfer
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(34).OutputCtrlName), 34)    'input pressure
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(37).OutputCtrlName), 37)    'output pressure
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(41).OutputCtrlName), 41)    'density
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(44).OutputCtrlName), 44)    'np
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(85).OutputCtrlName), 85)    'friction factor
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(123).OutputCtrlName), 123)  'delta pressure
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(124).OutputCtrlName), 124)  'input surge pressure
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(125).OutputCtrlName), 125)  'output surge pressure
                    .RENVEVIAListAdd(StripAvg(PipeOutputParams(126).OutputCtrlName), 126)  'delta surge pressure
                    PreventParamUpdateFlag = True
                    .BindEnd()
                    PreventParamUpdateFlag = False
                End With
            Case objtypesEnum.objtypeJct
                With CMB_AvailableDA
                    PreventParamUpdateFlag = True
                    .BindStart()
                    PreventParamUpdateFlag = False
                    .RENVEVIAListAdd(StripAvg(JctOutputParams(1).OutputCtrlName), 1)      'P(kPa)
                    .RENVEVIAListAdd(StripAvg(JctOutputParams(2).OutputCtrlName), 2)      'P(kg/s)
                    .RENVEVIAListAdd(StripAvg(JctOutputParams(3).OutputCtrlName), 3)      'P(m3/s)
                    .RENVEVIAListAdd(StripAvg(JctOutputParams(4).OutputCtrlName), 4)      'H(kJ/s)
                    .RENVEVIAListAdd(StripAvg(JctOutputParams(5).OutputCtrlName), 5)      'T(C)
                    .RENVEVIAListAdd(StripAvg(JctOutputParams(6).OutputCtrlName), 6)      'Density kg/m3
                    Dim AppNum As String = ""
                    ' Element pressure (index 69) is offered for junctions only when GetAppNumber
                    ' returns 6.
                    If GetAppNumber(AppNum) = 6 Then
                        .RENVEVIAListAdd(StripAvg(JctOutputParams(69).OutputCtrlName), 69)  'Element Pressure
                    End If
                    PreventParamUpdateFlag = True
                    .BindEnd()
                    PreventParamUpdateFlag = False
                End With
            Case objtypesEnum.objtypePumpSummary
                With CMB_AvailableDA
                    PreventParamUpdateFlag = True
                    .BindStart()
                    PreventParamUpdateFlag = False
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(3).OutputCtrlName), 3)    'Input Pressure
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(2).OutputCtrlName), 2)    'Output Pressure
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(9).OutputCtrlName), 9)    'dp
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(7).OutputCtrlName), 7)    'flow
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(6).OutputCtrlName), 6)    'eta
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(42).OutputCtrlName), 42)    'power(kw)
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(43).OutputCtrlName), 43)    'power(hp)
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(44).OutputCtrlName), 44)    'power(btuph)
                    .RENVEVIAListAdd(StripAvg(PumpSumOutputParams(45).OutputCtrlName), 45)    'specific energy (kj/kg)
                    PreventParamUpdateFlag = True
                    .BindEnd()
                    PreventParamUpdateFlag = False
                End With
            Case objtypesEnum.objtypeValveSummary
                With CMB_AvailableDA
                    PreventParamUpdateFlag = True
                    .BindStart()
                    PreventParamUpdateFlag = False
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(4).OutputCtrlName), 4)    'flow dp
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(7).OutputCtrlName), 7)    'Input Pressure
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(8).OutputCtrlName), 8)    'Output Pressure
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(23).OutputCtrlName), 23)    'surge pressure
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(9).OutputCtrlName), 9)    'CV
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(10).OutputCtrlName), 10)    'Mass Flow
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(3).OutputCtrlName), 3)    'Input t
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(6).OutputCtrlName), 6)    'Output t
                    .RENVEVIAListAdd(StripAvg(ValveSumOutputParams(17).OutputCtrlName), 17)    'delta t
                    PreventParamUpdateFlag = True
                    .BindEnd()
                    PreventParamUpdateFlag = False
                End With
            Case objtypesEnum.objtypeHexSummary
                With CMB_AvailableDA
                    PreventParamUpdateFlag = True
                    .BindStart()
                    PreventParamUpdateFlag = False
                    .RENVEVIAListAdd(StripAvg(HexSumOutputParams(7).OutputCtrlName), 7)  'dp
                    .RENVEVIAListAdd(StripAvg(HexSumOutputParams(17).OutputCtrlName), 17)  'delta t
                    .RENVEVIAListAdd(StripAvg(HexSumOutputParams(14).OutputCtrlName), 14)  'power
                    .RENVEVIAListAdd(StripAvg(HexSumOutputParams(6).OutputCtrlName), 6)  'output t
                    .RENVEVIAListAdd(StripAvg(HexSumOutputParams(2).OutputCtrlName), 2)  'Input Pressure
                    .RENVEVIAListAdd(StripAvg(HexSumOutputParams(3).OutputCtrlName), 3)  'OutputPressure
                    PreventParamUpdateFlag = True
                    .BindEnd()
                    PreventParamUpdateFlag = False
                End With
            ' Tanks rebind the combo with no entries, so no parameter can be picked for them.
            Case objtypesEnum.objtypeTankSummary
                With CMB_AvailableDA
                    PreventParamUpdateFlag = True
                    .BindStart()
                    PreventParamUpdateFlag = False
                    PreventParamUpdateFlag = True
                    .BindEnd()
                    PreventParamUpdateFlag = False
                End With

            ' For these types, and for any type not named here, the combo is not rebound and keeps
            ' its previous entries.
            Case objtypesEnum.objtypeCostReport
                'this is a catch case only.. cost report has no design alerts
            Case objtypesEnum.objtypeEnergy
                'this is a catch case only.. energy report has no design alerts
        End Select
        FillObjList(Newtype)
        ' After a type change removes objects, every check is cleared, the value becomes "0", the
        ' range goes to its first entry, and parameter 1 takes the new type in both copies before
        ' the parameters are refreshed.
        If RemoveObjsFlag Then
            For I = 0 To LST_ShowPipesJcts.Items.Count - 1
                LST_ShowPipesJcts.SetItemChecked(I, False)
            Next I
            TXT_DAValue.Text = "0"
            CMB_ParamRange.SelectedIndex = 0
            UpdateObjTotalLabel()
            DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).DesignAlertParam(1).ObjType = Newtype
            FormDesignAlertSet.DesignAlertParam(1).ObjType = Newtype
            UpdateParams(Nothing, New System.EventArgs)
            ' The icon is updated only when a tree node has focus; the type's picture is scaled to
            ' 16 by 16.
            If Not Tree_ExistingDAs.FocusedNode Is Nothing Then
                Dim bmp As New Bitmap(GetObjTypePic(DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).DASetObjType), New Size(16, 16))

                Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_ObjPic, bmp)

            End If
        End If
        ' The array is resized to the list's length and filled with its entries. An empty list
        ' gives a bound of -1, which makes a zero-length array, so CopyTo still succeeds.
        ReDim AllObjArray(0)
        ReDim AllObjArray(LST_ShowPipesJcts.Items.Count - 1)
        LST_ShowPipesJcts.RENVEVIAList.CopyTo(AllObjArray, 0)
    End Sub

    ''' <summary>
    ''' Asks before deleting the selected stored set, and deletes nothing if CurrentDASetIndex is 0
    ''' or below. With one parameter the prompt shows that parameter's display string; otherwise it
    ''' shows a count and kind. For example, a junction set with 3 parameters reads "(3 junction
    ''' parameters)?", and 0 parameters also takes this branch. The default button is No.
    ''' </summary>
    Private Sub BTN_DeleteDesignAlert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DeleteDesignAlert.Click
        DeleteFlag = True
        Dim ret As Windows.Forms.DialogResult
        Dim myMsg As New StringBuilder
        Dim CurrentAlert As DesignAlertGroup
        If CurrentDASetIndex <= 0 Then
            Exit Sub
        End If
        CurrentAlert = DesignAlertMgr.DesignAlertSet(CurrentDASetIndex)
        myMsg.AppendLine("Are you sure you want to delete ")
        myMsg.AppendLine()
        myMsg.AppendLine(CurrentAlert.DASetName)
        If CurrentAlert.NumDesignAlertParams = 1 Then
            myMsg.Append(CurrentAlert.DesignAlertParam(1).GetDisplayString)
        Else
            myMsg.Append("(")
            myMsg.Append(CurrentAlert.NumDesignAlertParams.ToString)
            Select Case CurrentAlert.DASetObjType
                Case objtypesEnum.objtypePipe
                    myMsg.Append(" pipe parameters)")
                Case objtypesEnum.objtypeJct
                    myMsg.Append(" junction parameters)")
                Case objtypesEnum.objtypePumpSummary
                    myMsg.Append(" compressor/fan parameters)")
                Case objtypesEnum.objtypeValveSummary
                    myMsg.Append(" valve parameters)")
                Case objtypesEnum.objtypeHexSummary
                    myMsg.Append(" heat exchanger parameters)")
                Case objtypesEnum.objtypeTankSummary
                    myMsg.Append(" tank parameters)")
                Case objtypesEnum.objtypeForceSet
                    myMsg.Append(" force sets)")
            End Select
        End If
        myMsg.AppendLine("?")
        ret = ShowMessage(myMsg.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
        If ret = System.Windows.Forms.DialogResult.Yes Then
            ' After deletion, CurrentDASetIndex 0 marks that nothing is selected. The node is
            ' removed while it is still focused, and only then is focus cleared. Binding the
            ' object list with no entries empties it.
            Call DesignAlertMgr.DeleteDesignAlert(CurrentDASetIndex)
            CurrentDASetIndex = 0
            Tree_ExistingDAs.Nodes.Remove(Tree_ExistingDAs.FocusedNode)
            Call EnableControlsInContainer(Me, FRM_EditDA, False)
            Tree_ExistingDAs.FocusedNode = Nothing
            LST_ShowPipesJcts.BindStart()
            LST_ShowPipesJcts.BindEnd()
            BTN_DeleteDesignAlert.Enabled = False
            BTN_DuplicateAlert.Enabled = False
            BTN_MoveDownInList.Enabled = False
            BTN_MoveUpInList.Enabled = False
        End If
        DeleteFlag = False
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, and a switch fires it for the button being cleared
    ''' and the one being set. The Checked test makes it run once, for the newly set button.
    ''' "Selected" drops the unchecked rows; "All" reloads every object of the list's type and keeps
    ''' the existing checks. Summary types pass a type code to the junction loader, and valves load
    ''' five codes in turn.
    ''' </summary>
    Private Sub OPT_DisplayPipes_All_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_DisplayPipes_Selected.CheckedChanged, OPT_DisplayPipes_All.CheckedChanged
        If SearchTypedFlag Then Exit Sub
        If DirectCast(sender, RadioButton).Checked = True Then
            LoadFlag = True
            ' Errors are skipped only when EXE_Mode is set; otherwise they are raised.
            If EXE_Mode Then
                On Error Resume Next
            End If
            Select Case ListObjType
                Case objtypesEnum.objtypePipe
                    If OPT_DisplayPipes_Selected.Checked Then
                        Call RemoveListBoxUnselectedItems(LST_ShowPipesJcts)
                    Else
                        LoadPipesIntoListAndSelect()
                    End If
                Case objtypesEnum.objtypeJct
                    If OPT_DisplayPipes_Selected.Checked Then
                        Call RemoveListBoxUnselectedItems(LST_ShowPipesJcts)
                    Else
                        LoadJctsIntoListAndSelect(0)
                    End If
                Case objtypesEnum.objtypePumpSummary
                    If OPT_DisplayPipes_Selected.Checked Then
                        Call RemoveListBoxUnselectedItems(LST_ShowPipesJcts)
                    Else
                        LoadJctsIntoListAndSelect(17)
                    End If
                Case objtypesEnum.objtypeValveSummary
                    If OPT_DisplayPipes_Selected.Checked Then
                        Call RemoveListBoxUnselectedItems(LST_ShowPipesJcts)
                    Else
                        LoadJctsIntoListAndSelect(8)
                        LoadJctsIntoListAndSelect(10)
                        LoadJctsIntoListAndSelect(21)
                        LoadJctsIntoListAndSelect(9)
                        LoadJctsIntoListAndSelect(27)
                    End If
                Case objtypesEnum.objtypeHexSummary
                    If OPT_DisplayPipes_Selected.Checked Then
                        Call RemoveListBoxUnselectedItems(LST_ShowPipesJcts)
                    Else
                        LoadJctsIntoListAndSelect(15)
                    End If
                Case objtypesEnum.objtypeTankSummary
                    If OPT_DisplayPipes_Selected.Checked Then
                        Call RemoveListBoxUnselectedItems(LST_ShowPipesJcts)
                    Else
                        LoadJctsIntoListAndSelect(2)
                    End If
                Case objtypesEnum.objtypeForceSet
                    If OPT_DisplayPipes_Selected.Checked Then
                        Call RemoveListBoxUnselectedItems(LST_ShowPipesJcts)
                    Else
                        LoadForceSetsIntoListAndSelect()
                    End If
            End Select

            ' Clears the highlighted row so that no single item looks current after the reload.
            LST_ShowPipesJcts.SelectedIndex = -1
            UpdateObjTotalLabel()
            LoadFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads all pipes while keeping the user's checks. The checked items are saved first, the
    ''' list is refilled, and then the matching items are checked again; without the save, the
    ''' reload would lose every check.
    ''' </summary>
    Private Sub LoadPipesIntoListAndSelect()

        If EXE_Mode Then
            On Error Resume Next
        End If
        LoadFlag = True
        Dim NumPrevItems As Integer
        Dim CheckedPipes As List(Of AFTListItem)
        NumPrevItems = LST_ShowPipesJcts.RENVEVIAList.Count
        CheckedPipes = SaveCheckedItemsInList(LST_ShowPipesJcts)
        Call LoadPipesIntoList(LST_ShowPipesJcts, False)
        Call SelectItemsInListfromListOfAFTITems(LST_ShowPipesJcts, CheckedPipes)
        LST_ShowPipesJcts.SelectedIndex = -1
        UpdateObjTotalLabel()
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' The same reload-and-recheck as for pipes, with JType passed on to select which junctions are
    ''' loaded. There is nothing to load when MaxJctIndex is 0.
    ''' </summary>
    Private Sub LoadJctsIntoListAndSelect(ByVal JType As Integer)

        LoadFlag = True

        If EXE_Mode Then
            On Error Resume Next
        End If
        If MaxJctIndex = 0 Then
            Exit Sub
        End If
        Dim NumPrevItems As Integer
        Dim CheckedPipes As List(Of AFTListItem)
        NumPrevItems = LST_ShowPipesJcts.RENVEVIAList.Count
        CheckedPipes = SaveCheckedItemsInList(LST_ShowPipesJcts)
        Call LoadJctsIntoList(LST_ShowPipesJcts, JType, False)
        Call SelectItemsInListfromListOfAFTITems(LST_ShowPipesJcts, CheckedPipes)
        LST_ShowPipesJcts.SelectedIndex = -1
        UpdateObjTotalLabel()
        LoadFlag = False
    End Sub

    Private Sub LoadForceSetsIntoListAndSelect()

    End Sub

    ''' <summary>
    ''' Action 1 takes a snapshot of the manager into a new SaveDAManager, and action 2 copies that
    ''' snapshot back. Any other value does nothing. Action 2 needs a prior action 1, and the
    ''' objects are restored only after the copy, so that they follow the restored manager.
    ''' </summary>
    Private Sub SaveRestoreDAManager(ByVal Action As Integer)
        Select Case Action
            Case 1 'save current
                SaveDAManager = New DesignAlertMgr_Cls
                SaveDAManager.CopyMeFrom(DesignAlertMgr)
            Case 2
                DesignAlertMgr.CopyMeFrom(SaveDAManager)
                DesignAlertMgr.RestoreObjectsToWhatIsInManager()
        End Select
    End Sub

    ''' <summary>
    ''' Checks every row, and sets only the rows whose state differs. LoadFlag holds back the
    ''' per-row handlers so that the update runs once afterwards through
    ''' UpdateControlsOnSelection(-1). The list is hidden while the checks change and is scrolled
    ''' back to the top.
    ''' </summary>
    Private Sub BTN_SelectPipes_All_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectPipes_All.Click
        If LST_ShowPipesJcts.Items.Count = 0 Then Exit Sub
        LoadFlag = True
        Dim I As Integer
        Dim Selected As Boolean
        With LST_ShowPipesJcts
            .Visible = False
            Selected = True
            For I = 0 To .RENVEVIAList.Count - 1
                If Selected <> DirectCast(.GetItemChecked(I), Boolean) Then
                    .SetItemChecked(I, Selected)
                End If
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With
        LoadFlag = False
        UpdateControlsOnSelection(-1)
        ' The tree node's count is refreshed only in normal form usage.
        If FormUsage = DAFormUsageEnum.formusageNormal Then
            Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_NumObjs, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).NumObjectsListed)

        End If
    End Sub

    ''' <summary>
    ''' Flips each row's check. For example, checked, unchecked, checked becomes unchecked, checked,
    ''' unchecked. It uses the same hide, scroll and single-update steps as the All button.
    ''' </summary>
    Private Sub BTN_SelectPipes_Invert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectPipes_Invert.Click
        If LST_ShowPipesJcts.Items.Count = 0 Then Exit Sub
        LoadFlag = True
        Dim I As Integer
        With LST_ShowPipesJcts
            .Visible = False
            For I = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(I, Not .GetItemChecked(I))
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With
        LoadFlag = False

        UpdateControlsOnSelection(-1)
        If FormUsage = DAFormUsageEnum.formusageNormal Then
            Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_NumObjs, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).NumObjectsListed)

        End If
    End Sub

    ''' <summary>
    ''' Unchecks every row that is currently checked; otherwise it works the same way as the All
    ''' button.
    ''' </summary>
    Private Sub BTN_SelectPipes_None_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectPipes_None.Click
        If LST_ShowPipesJcts.Items.Count = 0 Then Exit Sub
        LoadFlag = True
        Dim I As Integer
        Dim Selected As Boolean
        With LST_ShowPipesJcts
            .Visible = False
            Selected = False
            For I = 0 To LST_ShowPipesJcts.RENVEVIAList.Count - 1
                If Selected <> DirectCast(LST_ShowPipesJcts.GetItemChecked(I), Boolean) Then
                    LST_ShowPipesJcts.SetItemChecked(I, Selected)
                End If
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With
        LoadFlag = False

        UpdateControlsOnSelection(-1)
        If FormUsage = DAFormUsageEnum.formusageNormal Then
            Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_NumObjs, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).NumObjectsListed)

        End If
    End Sub

    ''' <summary>
    ''' Checks exactly the rows whose objects are selected in the workspace and unchecks the rest.
    ''' Each row's value is used as an index into PipeObj or JctObj, depending on the list's type.
    ''' </summary>
    Private Sub BTN_SelectPipes_Workspace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SelectPipes_Workspace.Click
        If LST_ShowPipesJcts.Items.Count = 0 Then Exit Sub
        LoadFlag = True
        Dim I As Integer
        Dim Selected As Boolean

        With LST_ShowPipesJcts
            .Visible = False
            For I = 0 To .RENVEVIAList.Count - 1
                Selected = False

                Select Case ListObjType
                    Case objtypesEnum.objtypePipe
                        If PipeObj(LST_ShowPipesJcts.RENVEVIAList(I).Value).Selected Then
                            Selected = True
                        End If
                    Case objtypesEnum.objtypeJct, objtypesEnum.objtypePumpSummary, objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeValveSummary, objtypesEnum.objtypeTankSummary
                        If JctObj(LST_ShowPipesJcts.RENVEVIAList(I).Value).Selected Then
                            Selected = True
                        End If
                    Case objtypesEnum.objtypeForceSet
                        Exit Sub
                End Select
                If Selected <> DirectCast(.GetItemChecked(I), Boolean) Then
                    .SetItemChecked(I, Selected)

                End If
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With
        LoadFlag = False

        UpdateControlsOnSelection(-1)

        If FormUsage = DAFormUsageEnum.formusageNormal Then
            Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_NumObjs, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).NumObjectsListed)

        End If
    End Sub

    ''' <summary>
    ''' Opens the select-special dialog on pipes or junctions, with its rows seeded from this list's
    ''' checks, and copies the result back when the dialog is not cancelled. Summary and force set
    ''' lists return before the dialog is shown.
    ''' </summary>
    Private Sub BTN_SelectSpecialPipes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSpecialPipes.Click
        Dim PipeOrJctNUmber As Integer 'number of selected pipe or jct
        Dim I As Integer 'index in list of selected pipes
        Dim NewI As Integer 'index of pipes with new selection
        Dim NewParentCtrl As RENVEVIACheckedListBox 'pipelist control on SelectSpecial form
        Dim NewSelectionForm As SelectSpecial_Form
        If LST_ShowPipesJcts.Items.Count = 0 Then Exit Sub
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        NewSelectionForm = New SelectSpecial_Form(False)
        With NewSelectionForm
            Select Case ListObjType
                Case objtypesEnum.objtypePipe
                    .AllowOnlyObjType = SelectSpecialObjType.selectPipeSelection
                    NewParentCtrl = .LST_ShowPipes
                Case objtypesEnum.objtypeJct
                    .AllowOnlyObjType = SelectSpecialObjType.selectNodeSelection
                    NewParentCtrl = .LST_ShowJcts
                Case objtypesEnum.objtypePumpSummary, objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeValveSummary, objtypesEnum.objtypeTankSummary
                    Exit Sub
                Case objtypesEnum.objtypeForceSet
                    Exit Sub
            End Select
            For I = 0 To NewParentCtrl.RENVEVIAList.Count - 1  'go through list of pipes in the table on the screen
                PipeOrJctNUmber = NewParentCtrl.RENVEVIAList(I).Value
                NewI = LST_ShowPipesJcts.RENVEVIAListGetIndex(PipeOrJctNUmber)  'get index of pipe in this form
                ' The dialog's row I takes the check of the same object in this list (row NewI); an
                ' object this list does not show (NewI below 0) starts unchecked.
                If NewI >= 0 AndAlso LST_ShowPipesJcts.GetItemChecked(NewI) = True Then
                    NewParentCtrl.SetItemChecked(I, True)
                Else
                    NewParentCtrl.SetItemChecked(I, False)
                End If
            Next
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            NewSelectionForm.ShowDialog()
            ' A cancelled dialog leaves this list's checks unchanged.
            If FormWasCancelled(NewSelectionForm) Then
                Exit Sub
            End If
            ' Set only here, past the exits above, so none of them leaves it set.
            LoadFlag = True
            LST_ShowPipesJcts.Visible = False
            For I = 0 To NewParentCtrl.RENVEVIAList.Count - 1
                PipeOrJctNUmber = NewParentCtrl.RENVEVIAList(I).Value
                ' Rows are matched by object number, not by position, so the two lists may order
                ' objects differently. An object this list does not show (NewI below 0, as when
                ' only the selected objects are displayed) is passed over.
                NewI = LST_ShowPipesJcts.RENVEVIAListGetIndex(PipeOrJctNUmber)  'get index of pipe in this form
                If NewI < 0 Then
                ElseIf NewParentCtrl.GetItemChecked(I) = True Then
                    LST_ShowPipesJcts.SetItemChecked(NewI, True)
                Else
                    LST_ShowPipesJcts.SetItemChecked(NewI, False)
                End If
            Next
            ' Clears the highlighted row so that no single item looks current after the checks are
            ' copied back.
            LST_ShowPipesJcts.ClearSelected()
            LST_ShowPipesJcts.Visible = True
        End With

        LoadFlag = False

        UpdateControlsOnSelection(-1)
        If FormUsage = DAFormUsageEnum.formusageNormal Then
            Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_NumObjs, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).NumObjectsListed)

        End If
    End Sub

    ''' <summary>
    ''' Writes the list's checks into the working copy when CurrentDASetIndex is 0, and into the
    ''' stored set otherwise. With -1, the set's objects are cleared and every row is added back if
    ''' checked. With an index, only that row is updated; for example, 4 touches row 4 alone.
    ''' Nothing happens while LoadFlag is set.
    ''' </summary>
    Private Sub UpdateDAObjectTags(Optional ByVal CheckListIndex As Integer = -1)
        Dim ObjNumber As Integer
        Dim Selected As Boolean
        Dim I As Integer
        Dim StartIndex As Integer
        Dim EndIndex As Integer
        Dim DAAlert As New DesignAlertGroup
        If LoadFlag Then Exit Sub
        If CheckListIndex < 0 Then 'all pipes
            If CurrentDASetIndex = 0 Then
                FormDesignAlertSet.ClearAllObjects()
            Else
                DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).ClearAllObjects()
            End If
            StartIndex = 0
            EndIndex = LST_ShowPipesJcts.Items.Count - 1
        Else 'one pipe, quick update
            StartIndex = CheckListIndex
            EndIndex = CheckListIndex
        End If
        For I = StartIndex To EndIndex
            If LST_ShowPipesJcts.GetItemChecked(I) Then
                Selected = True
            Else
                Selected = False
            End If
            ' A checked row is added by its list value, which is the array index, but an unchecked
            ' row is removed by that object's Number.
            ObjNumber = DirectCast(LST_ShowPipesJcts.Items(I), AFTListItem).Value
            If CurrentDASetIndex = 0 Then
                DAAlert = FormDesignAlertSet
            Else
                DAAlert = DesignAlertMgr.DesignAlertSet(CurrentDASetIndex)
            End If
            Select Case DAAlert.DASetObjType
                Case objtypesEnum.objtypePipe
                    If Selected Then
                        DAAlert.AddObjectIndex(ObjNumber)
                    Else
                        DAAlert.RemoveObjectTag(PipeObj(ObjNumber).Number)
                    End If
                    ' Only a stored set updates the object's own usage record, because the working
                    ' copy has no set index to record.
                    If CurrentDASetIndex > 0 Then
                        PipeObj(ObjNumber).UpdateDesignAlertUsage(CurrentDASetIndex, Selected)
                    End If
                Case objtypesEnum.objtypeJct, objtypesEnum.objtypePumpSummary, objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeValveSummary, objtypesEnum.objtypeTankSummary
                    If Selected Then
                        DAAlert.AddObjectIndex(ObjNumber)
                    Else
                        DAAlert.RemoveObjectTag(JctObj(ObjNumber).Number)
                    End If
                    If CurrentDASetIndex > 0 Then
                        JctObj(ObjNumber).UpdateDesignAlertUsage(CurrentDASetIndex, Selected)
                    End If
            End Select
        Next I

    End Sub

    ''' <summary>
    ''' Passes the highlighted row to UpdateControlsOnSelection when a stored set is selected, and
    ''' -1 when none is. The whole handler is skipped while LoadFlag is set, which is why the bulk
    ''' handlers raise it.
    ''' </summary>
    Private Sub LST_ShowPipes_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LST_ShowPipesJcts.SelectedIndexChanged

        Dim Index As Integer = -1
        If Not LoadFlag And CurrentDASetIndex > 0 Then
            Index = DirectCast(sender, RENVEVIACheckedListBox).SelectedIndex
        End If
        If Not LoadFlag Then
            UpdateControlsOnSelection(Index)
            If FormUsage = DAFormUsageEnum.formusageNormal Then
                Me.Tree_ExistingDAs.FocusedNode.SetValue(cl_NumObjs, DesignAlertMgr.DesignAlertSet(CurrentDASetIndex).NumObjectsListed)

            End If

        End If
    End Sub

End Class
