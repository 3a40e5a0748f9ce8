Imports System.Runtime.CompilerServices
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Container
Imports DevExpress.Utils

Partial Friend Class DesignAlertMgr_Form
    Inherits System.Windows.Forms.Form

    'Alert set that is being edited in form

    'Current Design Alert Set

    'Flag to track if form is loading

    'Change occured flag.

    'Flag to indicate the user is adding a new alert

    'Flag is used to indicate that parameter should not be updated yet
    'Flag if a copy of a second alert is required

    'This is used to automatically ID new alerts

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        '*******************************************************************************
        'BTN_OK_Click    (UI Routine - Event Procedure)
        '
        'Purpose: Ok button press close routine.
        '
        'Called by:
        '
        'Calls:
        '
        'Side effect:
        '*******************************************************************************
        If FormUsage = DAFormUsageEnum.formusageFromOutputWindow Then
            ' A True result keeps the form open so the entry can be corrected.
            Dim AbortFlag As Boolean = AddNewDAFromOutput()
            If AbortFlag = True Then Exit Sub 'The function makes them fix the error unless they terminate the function first.
            'flag as for results
            If OutputData.IsThereOutput Then ViewResults(True, False, True, -1)
            Call ArrangeFormOutput()
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            DesignAlertMgr.ClearAllDAHitStatus(False)
            ' Only a real change to the alerts remaps objects, marks the model as needing a rerun
            ' and flags the output for erasure. Unchanged alerts keep the existing results.
            If SaveDAManager.IsEquivalentTo(DesignAlertMgr) = False Then
                DesignAlertMgr.ReMapAllObjectsAndSets()
                DesignAlertMgr.ClearAllDAHitStatus(False) 'clear again used to properly set up the hit status dictionary for new alerts
                DesignAlertMgr.WasModifiedSinceLastRun = True

                MessageManager.ClearDAs() 'remove all alerts being used as termination criteria.
                ' True means the alert chosen as the simulation end criterion no longer exists.
                Dim simulationDAwasDeleted As Boolean = CheckandUpdateSimulationEnd()
                If simulationDAwasDeleted = True Then
                    ShowMessage("The Design Alert used to terminate the simulation has been deleted. This is selected in the Analysis Setup window.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing)
                End If
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            Else 'no alerts added/changed
                DesignAlertMgr.RestoreHitStatusDictViaArchiveMessages()
                MessageManager.ClearDAs() 'remove all alerts being used as termination criteria.
            End If

            'Update the listing of design alert IDs for layers
            Dim DesignAlertSetIDsToKeep As New List(Of Integer)
            ' Alert sets are numbered from 1. The IDs collected here are the ones layers may still
            ' show, so layers stop showing alerts deleted in this form.
            For DAN As Integer = 1 To DesignAlertMgr.NumDesignAlertSets
                Dim CurrentSetID As Integer = DesignAlertMgr.DesignAlertSet(DAN).DASetID
                If DesignAlertSetIDsToKeep.Contains(CurrentSetID) = False Then DesignAlertSetIDsToKeep.Add(CurrentSetID)
            Next
            ' Build the kept list in full before clearing, because Intersect is evaluated lazily
            ' over the layer's own list and would yield nothing once that list is cleared.
            ' Intersect also drops repeated IDs, so each layer ends with each surviving alert ID
            ' once.
            For Each Layer As LayerDesignAlertSpec In DesignAlertSpecByLayer.Values
                Dim NewList As New List(Of Integer)
                NewList.AddRange(Layer.DesignAlertSelectedIDs.Intersect(DesignAlertSetIDsToKeep))
                Layer.DesignAlertSelectedIDs.Clear()
                Layer.DesignAlertSelectedIDs.AddRange(NewList)
            Next


            ' Results are only redrawn when output exists.
            If OutputData.IsThereOutput Then
                ViewResults(True, False, True, -1)
                Call ArrangeFormOutput()
            End If

            'define polyline properties for DA elements and extend dagg
            ApplyDesignAlertLayer()
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        '*******************************************************************************
        'BTN_Cancel_Click    (UI Routine - Event Procedure)
        '
        'Purpose: Canel button press close routine.
        '
        'Called by:
        '
        'Calls:      ShowMessage
        '            SaveRestoreDAManager
        '
        '*******************************************************************************
        Dim WarnResponse As Windows.Forms.DialogResult
        ' Changes only trigger a warning when DirtyFlag is set.
        If DirtyFlag = True Then
            WarnResponse = ShowMessage("You have made changes to the design alerts. If you cancel these changes will be lost. Do you want to cancel?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
            If WarnResponse = Windows.Forms.DialogResult.No Then
                ' Setting DialogResult to None keeps the modal form open if the button carries a
                ' dialog result of its own.
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
        End If
        ' Restores the state saved with mode 1 at load, whether or not anything changed.
        Call SaveRestoreDAManager(2)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub BTN_CreateDesignAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CreateDesignAlert.Click
        '*******************************************************************************
        'BTN_BTN_CreateDesignAlert_Click   (UI Routine - Event Procedure)
        '
        'Purpose: Call routine to create a new alert profile
        '
        'Called by:
        '
        'Calls:      FillDAEditArea
        '            GetObjTypePic
        '
        'Side effect:
        '*******************************************************************************

        NewAlertFlag = True
        'Start with new alert group
        FormDesignAlertSet = New DesignAlertGroup()
        ' Str puts a leading space before a positive number, so 3 gives "New Alert 3".
        Dim DAName As String = "New Alert" & Str(NewAlertNameNum)
        Dim DesignAlertIndex As Integer
        Dim ActionType As DesignAlertGroup.actiontypeEnum = DesignAlertGroup.actiontypeEnum.actiontypeAll_AND  '--default

        'Make name unique
        DesignAlertIndex = DesignAlertMgr.GetDAIndexFromName(DAName)
        ' NewAlertNameNum is kept between clicks and only grows, so each new name is checked until
        ' no existing alert has it.
        Do While DesignAlertIndex > 0
            NewAlertNameNum += 1
            DAName = "New Alert" & Str(NewAlertNameNum)
            DesignAlertIndex = DesignAlertMgr.GetDAIndexFromName(DAName)
        Loop

        ' The new set always starts as a pipe alert with the AND action. A duplicate overwrites
        ' this with the copied settings.
        DesignAlertIndex = DesignAlertMgr.CreateNewDASet(DAName, objtypesEnum.objtypePipe, ActionType)

        'Get index
        FormDesignAlertSet.DASetID = DesignAlertMgr.DesignAlertSet(DesignAlertIndex).DASetID
        FormDesignAlertSet.DASetName = DAName

        If Me.DuplicateFlag = True Then
            ' Duplication reads the alert object from the focused tree node, so a node must be
            ' focused. The name and ID are set again after the copy so the duplicate keeps the ID
            ' from CreateNewDASet and a "(Copy) " name.
            DesignAlertMgr.DesignAlertSet(DesignAlertIndex).CopyMeFrom(CType(Tree_ExistingDAs.FocusedNode.GetValue(cl_AlertObject), DesignAlertGroup), False, False)
            DAName = CStr("(Copy) " & Tree_ExistingDAs.FocusedNode.GetValue(cl_AlertName))
            DesignAlertMgr.DesignAlertSet(DesignAlertIndex).DASetName = DAName
            DesignAlertMgr.DesignAlertSet(DesignAlertIndex).DASetID = FormDesignAlertSet.DASetID
            'make the current manager set to the new one ready to receive edits.
            FormDesignAlertSet.CopyMeFrom(DesignAlertMgr.DesignAlertSet(DesignAlertIndex), False, False)
        End If
        ' FillDAEditArea reads from FormDesignAlertSet rather than the manager, so that set has to
        ' be filled before this call.
        CurrentDASetIndex = DesignAlertIndex

        FillDAEditArea(CurrentDASetIndex)
        Call EnableControlsInContainer(Me, FRM_EditDA, True, False, True)

        'add a parameter to new alert
        If Me.DuplicateFlag = False Then
            ' The first parameter takes whatever CMB_AvailableDA and CMB_DAUnits show after
            ' FillDAEditArea loaded them.
            Dim ParamIndex As Integer = FormDesignAlertSet.AddDAParameter(CMB_AvailableDA.RENVEVIAListSelectedValue, 1, 0.0, CMB_DAUnits.Text)

            'add new empty designalert set to the manager
            DesignAlertMgr.DesignAlertSet(DesignAlertIndex).CopyMeFrom(FormDesignAlertSet, False, False)
            'Clear object list
            DesignAlertMgr.DesignAlertSet(DesignAlertIndex).ClearAllObjects()
            ' A new alert starts with no elements, so its object list and every check box are
            ' cleared.
            For i As Integer = 0 To LST_ShowPipesJcts.Items.Count - 1 Step 1
                LST_ShowPipesJcts.SetItemChecked(i, False)
            Next
        Else
            Dim ObjIndex As Integer
            ' The check boxes mirror the objects copied into the duplicate.
            For i As Integer = 0 To LST_ShowPipesJcts.Items.Count - 1 Step 1
                ObjIndex = DirectCast(LST_ShowPipesJcts.Items.Item(i), AFTListItem).Value
                If DesignAlertMgr.DesignAlertSet(DesignAlertIndex).IsObjectIndexUsed(ObjIndex) Then
                    LST_ShowPipesJcts.SetItemChecked(i, True)
                Else
                    LST_ShowPipesJcts.SetItemChecked(i, False)
                End If
            Next
        End If


        UpdateDAObjectTags(-1)

        'Add to existing DA list

        BTN_DeleteDesignAlert.Enabled = True
        BTN_OK.Enabled = True
        BTN_Cancel.Enabled = True

        Dim AlertIcon As New Bitmap(GetObjTypePic(DesignAlertMgr.DesignAlertSet(DesignAlertIndex).DASetObjType), New Size(16, 16))
        Dim NewChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        NewChildNode = Tree_ExistingDAs.AppendNode(New Object() {DesignAlertMgr.DesignAlertSet(DesignAlertIndex), DesignAlertMgr.DesignAlertSet(DesignAlertIndex).DASetName, DesignAlertMgr.DesignAlertSet(DesignAlertIndex).DesignAlertParam(1).GetDisplayString(), CObj(DesignAlertMgr.DesignAlertSet(DesignAlertIndex).NumObjectsListed), AlertIcon}, AlertTreeRootNode)
        Tree_ExistingDAs.FocusedNode = NewChildNode

        'set alert and applications to text
        TXT_DAName.Text = DAName
        TXT_DAName.Focus()
        'make it so new alerts can be duplicated
        Me.BTN_DuplicateAlert.Enabled = True
        ' DuplicateFlag is cleared so the next Create makes a blank alert, not another copy.
        DirtyFlag = True
        NewAlertFlag = False
        DuplicateFlag = False

    End Sub

    Private Sub DesignAlertMgr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*******************************************************************************
        'DesignAlertMgr_Load    (UI Routine - Event Procedure)
        '
        'Purpose: Main initialization routine called each time form is loaded
        '
        'Called by:
        '
        'Calls:      SaveRestoreDAManager
        '
        '*******************************************************************************
        'first set some of the default form colors
        If GeneralPref.EnterToCloseForm = True Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        ' Both flags stay set until the end of load so change handlers skip their work while the
        ' controls are being filled.
        LoadFlag = True
        PreventParamUpdateFlag = True
        Call SetFonts(Me)
        Call SetFormStyles(Me, 0)

        Call EnableControlsInContainer(Me, FRM_EditDA, False, False, True)

        ' Remapping runs before the list is built and before the cancel snapshot is taken, so both
        ' use current object mappings.
        DesignAlertMgr.ReMapAllObjectsAndSets()

        If FormUsage = DAFormUsageEnum.formusageNormal Then
            ' Sets are numbered from 1, so the first set is edited first, matching the focused
            ' first node.
            CurrentDASetIndex = 1
            'Update alert list
            If DesignAlertMgr.NumDesignAlertSets > 0 Then
                For i As Integer = 1 To DesignAlertMgr.NumDesignAlertSets Step 1
                    Dim AlertIcon As New Bitmap(GetObjTypePic(DesignAlertMgr.DesignAlertSet(i).DASetObjType), New Size(16, 16))
                    Tree_ExistingDAs.AppendNode(New Object() {DesignAlertMgr.DesignAlertSet(i), DesignAlertMgr.DesignAlertSet(i).DASetName, DesignAlertMgr.DesignAlertSet(i).DesignAlertParam(1).GetDisplayString(), DesignAlertMgr.DesignAlertSet(i).NumObjectsListed(), AlertIcon}, AlertTreeRootNode)
                Next
                Tree_ExistingDAs.FocusedNode = Me.Tree_ExistingDAs.Nodes.Item(0)
            End If
            If DesignAlertMgr.DesignAlertSet IsNot Nothing Then
                If DesignAlertMgr.DesignAlertSet.Count > 1 Then
                    FormDesignAlertSet = New DesignAlertGroup()
                    FormDesignAlertSet.CopyMeFrom(DesignAlertMgr.DesignAlertSet(CurrentDASetIndex), False, False)
                End If
            End If
        End If

        'Save all information in case of cancel button
        Call SaveRestoreDAManager(1)

        'Make sure the proper grid view is used
        Tree_ExistingDAs.ToolTipController = Me.Tree_ExistingDAs_ToolTipController
        If FormUsage = DAFormUsageEnum.formusageNormal Then
            ' Only normal usage resizes the form. Output-window usage keeps its designed size.
            Me.Size = New System.Drawing.Size(690, 520)
            Me.MinimumSize = New System.Drawing.Size(690, 520)
        End If
        PreventParamUpdateFlag = False
        LoadFlag = False

    End Sub

    Private Sub FillDAEditArea(LocalDASetIndex As Integer)
        '*******************************************************************************
        'FillDAEditArea    (UI Routine - Support)
        '
        'Purpose: Routine is used to fill all the controls in the edit groupbox
        '
        'Called by:
        '
        'Calls:
        '
        '*******************************************************************************
        'Module Declarations

        Dim ObjIndex As Integer
        Dim ListBoxIndex, i As Integer

        'Set the object type list
        TXT_DAName.Text = ""
        ' The flags stop parameter updates while the object type combo is rebuilt.
        PreventParamUpdateFlag = True
        LoadFlag = True
        With CMB_DAObjectType
            .BindStart()
            .RENVEVIAListAdd("Pipes", 2)
            .RENVEVIAListAdd("General Junctions", 1)
            .RENVEVIAListAdd("Compressors/Fans", 21)
            .RENVEVIAListAdd("Valves", 23)
            .RENVEVIAListAdd("Heat Exchangers", 22)
            .BindEnd()
        End With
        ' LoadFlag is cleared before the selection is set, so the object type handler does its
        ' full work.
        LoadFlag = False
        ' An index of 0 means there is no set yet, so the pipe type is used and the range combo
        ' starts at its first entry.
        If LocalDASetIndex = 0 Then 'New alert with no data set yet
            CMB_DAObjectType.RENVEVIAListSetSelectedItem(objtypesEnum.objtypePipe, True)
            ' The handler is called directly so the dependent combos load even if setting the
            ' selection raised no event.
            Call CMB_DAObjectType_SelectedIndexChanged(CMB_DAObjectType, New System.EventArgs)
            CMB_ParamRange.SelectedIndex = 0 'intended to load combos
        Else
            TXT_DAName.Text = FormDesignAlertSet.DASetName
            CMB_DAObjectType.RENVEVIAListSetSelectedItem(FormDesignAlertSet.DASetObjType, True)
            Call CMB_DAObjectType_SelectedIndexChanged(CMB_DAObjectType, New System.EventArgs)
        End If

        PreventParamUpdateFlag = False

        ' The object list follows the set's type, so it must be filled after the type is chosen
        ' and before the check boxes are set.
        FillObjList((FormDesignAlertSet.DASetObjType))

        'fill object controls for selected object
        SearchTypedFlag = True
        If LocalDASetIndex > 0 Then
            For i = 0 To LST_ShowPipesJcts.Items.Count - 1 Step 1
                ObjIndex = DirectCast(LST_ShowPipesJcts.Items.Item(i), AFTListItem).Value
                If FormDesignAlertSet.IsObjectIndexUsed(ObjIndex) Then
                    LST_ShowPipesJcts.SetItemChecked(i, True)
                Else
                    LST_ShowPipesJcts.SetItemChecked(i, False)
                End If
            Next i
        End If

        Call UpdateObjTotalLabel()
        ' The list filter is reset to show all elements each time the edit area is filled.
        Me.OPT_DisplayPipes_All.Checked = True

        SearchTypedFlag = False

    End Sub

    Private Sub CMB_AvailableDA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_AvailableDA.SelectedIndexChanged
        '*******************************************************************************
        'CMB_AvailableDA_SelectedIndexChanged    (UI Routine - Event Procedure)
        '
        'Purpose: Enables the range and units controls for the selected alert parameter.
        '
        'Called by:
        '
        'Calls:      LoadUnitsInCombo
        '
        '*******************************************************************************
        If EXE_Mode Then On Error Resume Next
        Dim OutputType As objtypesEnum
        Dim ObjIndex As Integer

        OutputType = CMB_DAObjectType.RENVEVIAListSelectedValue

        ' With no selection there is no parameter value to read.
        If CMB_AvailableDA.SelectedIndex < 0 Then Exit Sub
        ObjIndex = CMB_AvailableDA.RENVEVIAListSelectedValue
        '-----------------------------
        'Enable or disable data range
        '-----------------------------

        Select Case OutputType
            Case objtypesEnum.objtypePipe
                CMB_ParamRange.Enabled = True
                Dim UsesUnits As Boolean
                ' A negative value picks a slurry parameter by its absolute value, e.g. -3 reads
                ' SlurryOutputParams(3).
                If ObjIndex >= 0 Then
                    UsesUnits = PipeOutputParams(ObjIndex).UsesUnits
                Else
                    UsesUnits = SlurryOutputParams(System.Math.Abs(ObjIndex)).UsesUnits
                End If
                If UsesUnits = True Then
                    'enable units combo
                    CMB_DAUnits.Enabled = True
                    If ObjIndex >= 0 Then
                        Call LoadUnitsInCombo(CMB_DAUnits, PipeOutputParams(ObjIndex).UnitType)
                    Else
                        Call LoadUnitsInCombo(CMB_DAUnits, SlurryOutputParams(System.Math.Abs(ObjIndex)).UnitType)
                    End If
                Else
                    With CMB_DAUnits
                        'disable units combo
                        .BindStart()
                        .BindEnd()
                        .Enabled = False
                    End With
                End If
            Case objtypesEnum.objtypeJct
                CMB_ParamRange.Enabled = True
                ' A negative value for junctions has no units, so the units combo is emptied and
                ' disabled.
                If ObjIndex >= 0 Then
                    Dim UsesUnits = JctOutputParams(ObjIndex).UsesUnits
                    If UsesUnits = True Then
                        CMB_DAUnits.Enabled = True
                        Call LoadUnitsInCombo(CMB_DAUnits, JctOutputParams(ObjIndex).UnitType)
                    Else
                        With CMB_DAUnits
                            .BindStart()
                            .BindEnd()
                            .Enabled = False
                        End With
                    End If
                Else
                    With CMB_DAUnits
                        .BindStart()
                        .BindEnd()
                        .Enabled = False
                    End With
                End If
            Case objtypesEnum.objtypePumpSummary
                CMB_ParamRange.Enabled = True
                ' The If operator evaluates only the chosen branch, so a negative value never
                ' indexes the array.
                Dim UsesUnits = If(ObjIndex >= 0, PumpSumOutputParams(ObjIndex).UsesUnits, False)
                If UsesUnits = True Then
                    CMB_DAUnits.Enabled = True
                    Call LoadUnitsInCombo(CMB_DAUnits, PumpSumOutputParams(ObjIndex).UnitType)
                Else
                    With CMB_DAUnits
                        'disable units combo
                        .BindStart()
                        .BindEnd()
                        .Enabled = False
                    End With
                End If
            Case objtypesEnum.objtypeValveSummary
                CMB_ParamRange.Enabled = True
                Dim UsesUnits = If(ObjIndex >= 0, ValveSumOutputParams(ObjIndex).UsesUnits, False)
                If UsesUnits = True Then
                    CMB_DAUnits.Enabled = True
                    Call LoadUnitsInCombo(CMB_DAUnits, ValveSumOutputParams(ObjIndex).UnitType)
                Else
                    With CMB_DAUnits
                        'disable units combo
                        .BindStart()
                        .BindEnd()
                        .Enabled = False
                    End With
                End If
            Case objtypesEnum.objtypeHexSummary
                CMB_ParamRange.Enabled = True
                Dim UsesUnits = If(ObjIndex >= 0, HexSumOutputParams(ObjIndex).UsesUnits, False)

                If UsesUnits = True Then
                    CMB_DAUnits.Enabled = True
                    Call LoadUnitsInCombo(CMB_DAUnits, HexSumOutputParams(ObjIndex).UnitType)
                Else
                    With CMB_DAUnits
                        'disable units combo
                        .BindStart()
                        .BindEnd()
                        .Enabled = False
                    End With
                End If
            Case objtypesEnum.objtypeTankSummary
                CMB_ParamRange.Enabled = True
                Dim UsesUnits = If(ObjIndex >= 0, TankSumOutputParams(ObjIndex).UsesUnits, False)

                If UsesUnits = True Then
                    CMB_DAUnits.Enabled = True
                    Call LoadUnitsInCombo(CMB_DAUnits, TankSumOutputParams(ObjIndex).UnitType)
                Else
                    With CMB_DAUnits
                        'disable units combo
                        .BindStart()
                        .BindEnd()
                        .Enabled = False
                    End With
                End If

            Case objtypesEnum.objtypeForceSet
                'do nothing. This is required so the rest of the screen doesn't get overwritten
                'due to gammachange.
            Case objtypesEnum.objtypeCostReport
                'do nothing
            Case objtypesEnum.objtypeControlReport
                'do nothing
            Case Else
        End Select


    End Sub


End Class
