' Handles the group-editing commands of the size and cost assignments grid. These cover adding,
' renaming and deleting common size groups for pipes and maximum cost groups for pumps and control
' valves, moving selected rows into a group, and sorting, colouring or selecting by group. They
' also apply one size and cost option to many rows at once. The move, rename and delete buttons
' set GroupNameListUse, rebuild the shared group-name menu and show it, and
' mGroupNameList_ItemClicked then acts on the picked name by that mode; the single-group header
' menu instead reads the name from the grid cell at MouseRow and MouseCol. Group headers sit in
' grid row 2 and data rows start at row 3, and a header of the sorted group carries a
' four-character prefix while it is the sort column, which the pipe and menu lookups drop before
' comparing names. Handlers that open a menu set ignoreNextGridClick and the menu handlers clear
' it again.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports DevExpress.Utils
Partial Friend Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds mGroupNameList from the workspace groups of the one type that matches the active
    ''' object kind, then appends the extra entry the current GroupNameListUse needs; Rename adds
    ''' nothing after the names. Pipes list common size groups, while pumps and control valves list
    ''' only their material maximum cost groups, whose names AddNewGroup also gives to the
    ''' installation and maintenance groups. Must run after GroupNameListUse is set, as the button
    ''' handlers do.
    ''' </summary>
    Private Sub UpdateGroupNameMenuList()
        Dim i As Integer = Nothing
        Dim GrpType As Group_Cls.grouptypeEnum = Nothing

        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                GrpType = Group_Cls.grouptypeEnum.grouptypeCommonSize
            Case sizecostTypeEnum.sizecostPumps
                GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial
            Case sizecostTypeEnum.sizecostCVs
                GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
        End Select

        ' Items are cleared on every call, so the menu follows the groups and mode current at the
        ' moment it opens.
        With mGroupNameList
            .Items.Clear()
            ' Workspace groups are indexed from 1 to NumGroups. Each item also gets the group name
            ' as its Name, because the rename and move branches of mGroupNameList_ItemClicked read
            ' ClickedItem.Name rather than Text.
            For i = 1 To WkspGroups.NumGroups
                If WkspGroups(i).GroupType = GrpType Then
                    .Items.Add(WkspGroups(i).GroupName)
                    .Items(.Items.Count - 1).Name = WkspGroups(i).GroupName
                End If
            Next

            ' Delete appends a "-" entry and a "Delete All" item; MoveTo appends a separator and
            ' "Not in Group", whose Name is then matched against the grid headers by
            ' MoveSelectedObjToNewGroup.
            Select Case GroupNameListUse
                Case groupNameListUseType.Delete
                    .Items.Add("-")
                    .Items.Add("Delete All")
                    .Items(.Items.Count - 1).Name = "Delete All"
                Case groupNameListUseType.MoveTo
                    .Items.Add(New ToolStripSeparator)
                    .Items.Add("Not in Group")
                    .Items(.Items.Count - 1).Name = "Not in Group"
            End Select
        End With

        GlobalDeclarations.FORMSizingPanel.CheckForEnableUndo()
    End Sub

    ''' <summary>
    ''' The picture beside the edit grouping button forwards its click to that button's handler,
    ''' passing the button as sender.
    ''' </summary>
    Private Sub PIC_EditGrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIC_EditGrouping.Click
        BTN_EditGrouping_Click(BTN_EditGrouping, New System.EventArgs)
    End Sub


    ''' <summary>
    ''' Runs the action chosen from the shared group-name menu, per GroupNameListUse.
    ''' mRenameGroup_Click and mDeleteGroup_Click also call it with e as Nothing while
    ''' groupEditMenuIsSingleCSG is True; on that path only the grid-cell branches run, so e is
    ''' never read.
    ''' </summary>
    Private Sub mGroupNameList_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mGroupNameList.ItemClicked
        Dim GroupName As String

        Select Case GroupNameListUse
            Case groupNameListUseType.Rename
                If groupEditMenuIsSingleCSG Then
                    ' The header cell under the mouse holds the name; when that column is the
                    ' single-group sort column the text starts with four spaces, so Substring(4)
                    ' drops them, e.g. "    Group2" gives "Group2".
                    GroupName = GRD_SizeCostAssignments.TextMatrix(MouseRow, MouseCol)
                    GroupName = GroupName.Substring(If((SortColumn = MouseCol And sortType = sortTypeEnum.sortTypeSingleGroup), 4, 0))
                Else
                    GroupName = e.ClickedItem.Name
                End If
                RenameCommonSizeOrMaxCostGroup(GroupName)
            Case groupNameListUseType.Delete
                If groupEditMenuIsSingleCSG Then
                    GroupName = GRD_SizeCostAssignments.TextMatrix(MouseRow, MouseCol)
                    GroupName = GroupName.Substring(If((SortColumn = MouseCol And sortType = sortTypeEnum.sortTypeSingleGroup), 4, 0))
                Else
                    GroupName = e.ClickedItem.Text
                End If
                DeleteGroup(GroupName)

                UpdateDisplayedNumDesignVariables()
            Case groupNameListUseType.MoveTo
                ' SuppressApplyDisplayText is held True across the move and the grid refresh, and
                ' the text parameters are then applied in one call for both object types, with -1
                ' as the last argument.
                SuppressApplyDisplayText = True
                MoveSelectedObjToNewGroup(e.ClickedItem.Name)
                GRD_SizeCostAssignments.Refresh()
                SuppressApplyDisplayText = False
                LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)
        End Select

        ' Runs for every mode; afterwards the click guard that the opening button set is cleared.
        ShowHidePlaceButtons()

        ignoreNextGridClick = False
    End Sub

    ''' <summary>
    ''' Prompts for a new group name for the given object kind and adds the group, plus for pumps
    ''' and control valves the installation and maintenance groups of the same name. After each add
    ''' it tells the active scenario that the new group starts there. A duplicate name re-prompts;
    ''' cancel is the one path that returns False.
    ''' </summary>
    Private Function AddNewGroup(ByRef LocalActiveSizeCostObjType As sizecostTypeEnum) As Boolean
        Dim GroupStart As Integer = Nothing
        Dim GrpType As Group_Cls.grouptypeEnum
        Dim GrpName As String
        Dim SuccessfulAdd As Boolean

        ' In EXE mode a runtime error resumes at the next statement instead of propagating, so a
        ' failing step inside the add is passed over.
        If EXE_Mode Then On Error Resume Next

' A duplicate name jumps back here; the earlier dialog was already disposed, so a fresh one is
' created and the suggested name computed again.
RETRY:
        Dim dform As New General_Textbox_Form

        With dform
            Select Case LocalActiveSizeCostObjType
                Case sizecostTypeEnum.sizecostPipes
                    GrpType = Group_Cls.grouptypeEnum.grouptypeCommonSize
                    .Text = "New Common Size Group"
                    .LBL_Header.Text = "New Common Size Group Name"
                Case sizecostTypeEnum.sizecostPumps
                    GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial
                    .Text = "New Pump Maximum Cost Group"
                    .LBL_Header.Text = "New Maximum Cost Group Name"
                Case sizecostTypeEnum.sizecostCVs
                    GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
                    .Text = "New Control Valve Maximum Cost Group"
                    .LBL_Header.Text = "New Maximum Cost Group Name"
            End Select

            ' The suggestion is the first "GroupN" not yet used by a group of this type: with
            ' Group1 and Group2 present, GetGroupNameIndex returns at least 1 for N = 1 and 2, and
            ' the loop stops at Group3. Without workspace groups the suggestion is Group1.
            If WkspGroups IsNot Nothing Then
                GroupStart = 1
                While GroupMasterRegistry.GetGroupNameIndex("Group" & GroupStart.ToString, GrpType) >= 1
                    GroupStart += 1
                End While
                .TXT_Name.Text = "Group" & GroupStart.ToString
            Else
                .TXT_Name.Text = "Group1"
            End If

            Dim dr As System.Windows.Forms.DialogResult = dform.ShowDialog
            If dr = Windows.Forms.DialogResult.OK Then
                GrpName = .TXT_Name.Text.Trim
                dform.Dispose()

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' A False return from AddGroup is treated as a duplicate name; the cursor is reset
                ' before the message so the wait cursor does not remain over it.
                SuccessfulAdd = WkspGroups.AddGroup(GrpName, GrpType, True)
                If Not SuccessfulAdd Then
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    ShowMessage("That group name already exists. Please enter a new name.",
                              MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    GoTo RETRY
                End If
            Else 'user clicked cancel
                dform.Dispose()
                Return False
            End If
        End With


        ' Each add is followed by a scenario call built from WkspGroups(NumGroups).BuildData(),
        ' which takes the last group in the list as the one just added, so nothing may be added to
        ' WkspGroups between the two calls.
        If SuccessfulAdd Then
            'force this scenario to start with the new group
            ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData(), GrpName, GrpType, True)
            'add groups for New Group first and add matching group in same order fro remaining group types
            Select Case LocalActiveSizeCostObjType

                ' Pumps and control valves keep three parallel group sets for material,
                ' installation and maintenance; the material group was added above, and the other
                ' two follow at once under the same name. Pipes need only the one common size
                ' group.
                Case sizecostTypeEnum.sizecostPumps
                    GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall
                    SuccessfulAdd = WkspGroups.AddGroup(GrpName, GrpType, True)
                    ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData(), GrpName, GrpType, True)
                    GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint
                    SuccessfulAdd = WkspGroups.AddGroup(GrpName, GrpType, True)
                    ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData(), GrpName, GrpType, True)
                Case sizecostTypeEnum.sizecostCVs
                    GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall
                    SuccessfulAdd = WkspGroups.AddGroup(GrpName, GrpType, True)
                    ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData(), GrpName, GrpType, True)
                    GrpType = Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint
                    SuccessfulAdd = WkspGroups.AddGroup(GrpName, GrpType, True)
                    ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(WkspGroups(WkspGroups.NumGroups).BuildData(), GrpName, GrpType, True)
            End Select

        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Reached after the add loop ends with an accepted name; only the cancel branch above
        ' returns False.
        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the grid for the active kind only when AddNewGroup returned True, so the new group
    ''' column appears, and marks the model as needing a save; a cancel leaves both untouched.
    ''' </summary>
    Private Sub AddNewGroupFromCommand()
        If AddNewGroup(ActiveSizeCostObjType) Then
            SetupSizeCostGrid(ActiveSizeCostObjType)
            GlobalDeclarations.FORMSizingPanel.SetModelSaveFlag()
        End If
        ignoreNextGridClick = False
    End Sub
    ''' <summary>
    ''' Only the New Group item is handled here; every click on this menu clears
    ''' ignoreNextGridClick.
    ''' </summary>
    Private Sub mEditGrouping_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrouping.ItemClicked
        Select Case e.ClickedItem.Name
            Case mNewGroup.Name
                AddNewGroupFromCommand()
                groupEditMenuIsSingleCSG = False
        End Select
        ignoreNextGridClick = False

    End Sub
    ''' <summary>
    ''' Unlike the menu path, the button also refreshes the placement buttons and the
    ''' design-variable count after the add.
    ''' </summary>
    Private Sub BTN_NewGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_NewGroup.Click
        AddNewGroupFromCommand()
        ShowHidePlaceButtons()
        UpdateDisplayedNumDesignVariables()
        ignoreNextGridClick = False
    End Sub
    ''' <summary>
    ''' Renames a group of the active kind through a dialog prefilled with OldName. It then updates
    ''' sortedGroup, the matching grid headers and, for pumps and control valves, the installation
    ''' and maintenance groups of the same name. Finally it re-places the sort icon and marks the
    ''' model for saving.
    ''' </summary>
    Private Sub RenameCommonSizeOrMaxCostGroup(OldName As String)
        Dim NewName As String
        Dim groupIndex As Integer, iszndx As Integer
        Dim numCSGs As Integer
        Dim CSGType As Group_Cls.grouptypeEnum

        ' The dialog is created once and shown again on every retry.
        Dim dform As New General_Textbox_Form


        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                CSGType = Group_Cls.grouptypeEnum.grouptypeCommonSize
                ' The group count is needed only for pipes, where it bounds the header columns
                ' searched below; for the other kinds it stays 0 and is not used.
                numCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)
            Case sizecostTypeEnum.sizecostPumps
                CSGType = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial
            Case sizecostTypeEnum.sizecostCVs
                CSGType = Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
        End Select

' On a duplicate name control returns here and shows the same dialog again, prefilled with OldName
' and with all of it selected, so typing replaces it.
RETRY:
        With dform
            .Text = "Rename Group"
            .LBL_Header.Text = "New Group Name"

            With .TXT_Name
                .Text = OldName
                .SelectionStart = 0
                .SelectionLength = OldName.Length
            End With

            ' Any result other than OK leaves the group unchanged.
            dform.ShowDialog(Me)

            If dform.DialogResult = Windows.Forms.DialogResult.OK Then
                NewName = .TXT_Name.Text.Trim
            Else
                Exit Sub
            End If
        End With

        ' The return code from RenameGroup decides what follows: 1 re-prompts as a duplicate name,
        ' 3 ends quietly, any other value above 1 reports an error, and 0 or below goes on to
        ' update the grid.
        groupIndex = WkspGroups.RenameGroup(OldName, NewName, CSGType)

        If groupIndex = 1 Then
            Cursor.Current = Cursors.Default
            ShowMessage("That group name already exists. Please enter a new name.",
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            GoTo RETRY
        ElseIf groupIndex = 3 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        ElseIf groupIndex > 1 Then
            Cursor.Current = Cursors.Default
            ShowMessage("Error renaming group.",
                      MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If

        ' Keeps the single-group sort pointing at the same group after its name changes.
        If sortType = sortTypeEnum.sortTypeSingleGroup Then
            If OldName = sortedGroup Then
                sortedGroup = NewName
            End If
        End If

        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                With GRD_SizeCostAssignments
                    ' Pipe group headers span numCSGs columns from grdcolStartGroupNames in row 2.
                    ' The sort column's header is rewritten with its four-space prefix kept, and
                    ' the loop stops at the first match.
                    For iszndx = grdcolStartGroupNames To grdcolStartGroupNames + numCSGs - 1
                        If .TextMatrix(2, iszndx).Substring(If((sortType = sortTypeEnum.sortTypeSingleGroup And SortColumn = iszndx), 4, 0)) = OldName Then
                            .TextMatrix(2, iszndx) = (If((sortType = sortTypeEnum.sortTypeSingleGroup And SortColumn = iszndx), "    ", "") + NewName)
                            .AutoSizeCol(iszndx)
                            Exit For
                        End If
                    Next iszndx
                End With
            Case sizecostTypeEnum.sizecostPumps, sizecostTypeEnum.sizecostCVs
                ' This loop does not stop at the first match, so every header from
                ' grdcolMaterialStart to the last column that equals OldName is renamed.
                With GRD_SizeCostAssignments
                    For iszndx = grdcolMaterialStart To .Cols - 1
                        If .TextMatrix(2, iszndx) = OldName Then
                            .TextMatrix(2, iszndx) = NewName
                            .AutoSizeCol(iszndx)
                        End If
                    Next iszndx
                End With
        End Select

        ' The dialog renamed only the material group; the installation and maintenance groups of
        ' the same name are renamed here, and their return codes are not checked.
        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPumps
                groupIndex = WkspGroups.RenameGroup(OldName, NewName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                groupIndex = WkspGroups.RenameGroup(OldName, NewName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
            Case sizecostTypeEnum.sizecostCVs
                groupIndex = WkspGroups.RenameGroup(OldName, NewName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
                groupIndex = WkspGroups.RenameGroup(OldName, NewName, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
        End Select
        PlaceSortIcon(True)

        GlobalDeclarations.FORMSizingPanel.SetModelSaveFlag()

    End Sub

    Private Sub mRenameGroup_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mRenameGroup.DropDownItemClicked
        RenameCommonSizeOrMaxCostGroup(e.ClickedItem.Text)
        ignoreNextGridClick = False
    End Sub

    Private Sub mRenameGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mRenameGroup.Click
        ' Acts only when the menu was opened on a single group header; otherwise
        ' DropDownItemClicked does the rename. The mode must be Rename before the shared handler
        ' is called.
        If Not groupEditMenuIsSingleCSG Then Exit Sub

        GroupNameListUse = groupNameListUseType.Rename
        mGroupNameList_ItemClicked(Me, Nothing)
        groupEditMenuIsSingleCSG = False
        ignoreNextGridClick = False
    End Sub


    ''' <summary>
    ''' Moves one grid row's object into the group of column SelCol. For a band, it reads the column
    ''' checked in row SelRow before the move (-1 when none) and the target column's ColData, which
    ''' is -1 when SelCol is grdcolIndidual for pipes or the band's start column for the others. It
    ''' passes both to the setter and, when PutOnUndoStack is True and the two differ, records the
    ''' pair for undo. Pipes use one band; pumps and control valves have material, installation and
    ''' maintenance bands, and only a band whose range holds SelCol is set.
    ''' </summary>
    Private Sub MoveObjToNewGroup(ByRef ObjectIndex As Integer, ByRef SelRow As Integer, ByRef SelCol As Integer,
          PutOnUndoStack As Boolean)
        Dim cindx As Integer, NewCSGValue As Integer, NewMCGValue As Integer
        Dim numCSGs As Integer, numInstallCSGs As Integer, numMaintCSGs As Integer
        Dim indx As Integer

        With GRD_SizeCostAssignments
            Select Case ActiveSizeCostObjType
                Case sizecostTypeEnum.sizecostPipes
                    numCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)

                    NewCSGValue = -1
                    For cindx = grdcolStartGroupNames To grdcolStartGroupNames + numCSGs - 1
                        ' The value stays -1 until the first checked column is met, then the loop
                        ' stops; that column's ColData identifies the current group.
                        If Not (GetGridRadioButtonState(GRD_SizeCostAssignments, SelRow, cindx) = 1) Then
                            NewCSGValue = -1
                        Else
                            NewCSGValue = .ColData(cindx)
                            Exit For
                        End If
                    Next cindx
                    If Not SelCol = grdcolIndidual Then
                        NewMCGValue = .ColData(SelCol)
                    Else
                        NewMCGValue = -1
                    End If

                    SetCSGOnSinglePipe(ObjectIndex, NewCSGValue, NewMCGValue, False, PutOnUndoStack)

                    ShowRowCostImages(sizecostTypeEnum.sizecostPipes, ObjectIndex, SelRow)
                    If PutOnUndoStack And NewMCGValue <> NewCSGValue Then
                        UndoRedoManager.AddAction_CSGMCGSetting(sizecostTypeEnum.sizecostPipes, PipeObj(ObjectIndex).Number, Group_Cls.grouptypeEnum.grouptypeGeneral, NewCSGValue, NewMCGValue,
                            UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                    End If

                ' Pumps and control valves count the groups of each of their three types
                ' separately, so each band's width comes from its own type.
                Case sizecostTypeEnum.sizecostPumps, sizecostTypeEnum.sizecostCVs
                    If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                        numCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                        numInstallCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                        numMaintCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
                    ElseIf ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs Then
                        numCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
                        numInstallCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
                        numMaintCSGs = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
                    End If

                    ' A band spans its start column plus numCSGs more, inclusive: with
                    ' grdcolMaterialStart at 5 and two material groups, columns 5 to 7 form the
                    ' band, SelCol 6 gives ColData(6) as the new value and SelCol 5 gives -1.
                    If SelCol >= grdcolMaterialStart And SelCol <= grdcolMaterialStart + numCSGs Then
                        NewCSGValue = -1
                        For cindx = grdcolMaterialStart To grdcolMaterialStart + numCSGs
                            If (GetGridRadioButtonState(GRD_SizeCostAssignments, SelRow, cindx) = 1) Then
                                NewCSGValue = .ColData(cindx)
                                Exit For
                            End If
                        Next cindx
                        If Not SelCol = grdcolMaterialStart Then
                            NewMCGValue = .ColData(SelCol)
                        Else
                            NewMCGValue = -1
                        End If

                        SetMCGOnSingleJunction(ObjectIndex,
                                               NewCSGValue,
                                               NewMCGValue,
                                               If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial),
                                               optobjCostTypeEnum.optobjCostTypeMaterial,
                                               False,
                                               PutOnUndoStack)
                        If PutOnUndoStack And NewMCGValue <> NewCSGValue Then
                            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                                UndoRedoManager.AddAction_CSGMCGSetting(ActiveSizeCostObjType, JctObj(ObjectIndex).Number, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial, NewCSGValue, NewMCGValue, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                            Else
                                UndoRedoManager.AddAction_CSGMCGSetting(ActiveSizeCostObjType, JctObj(ObjectIndex).Number, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial, NewCSGValue, NewMCGValue, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                            End If
                        End If

                    End If

                    ' The installation band follows the material band's rules with its own start
                    ' column and count, and passes the installation cost type to
                    ' SetMCGOnSingleJunction.
                    If SelCol >= grdcolInstallationStart And SelCol <= grdcolInstallationStart + numInstallCSGs Then
                        NewCSGValue = -1
                        For cindx = grdcolInstallationStart To grdcolInstallationStart + numInstallCSGs
                            If (GetGridRadioButtonState(GRD_SizeCostAssignments, SelRow, cindx) = 1) Then
                                NewCSGValue = .ColData(cindx)
                                Exit For
                            End If
                        Next cindx
                        If Not SelCol = grdcolInstallationStart Then
                            NewMCGValue = .ColData(SelCol)
                        Else
                            NewMCGValue = -1
                        End If

                        SetMCGOnSingleJunction(ObjectIndex,
                                               NewCSGValue,
                                               NewMCGValue,
                                               If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall),
                                               optobjCostTypeEnum.optobjCostTypeInstallation,
                                               False,
                                               PutOnUndoStack)
                        If PutOnUndoStack And NewMCGValue <> NewCSGValue Then
                            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                                UndoRedoManager.AddAction_CSGMCGSetting(ActiveSizeCostObjType, JctObj(ObjectIndex).Number, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall, NewCSGValue, NewMCGValue, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                            Else
                                UndoRedoManager.AddAction_CSGMCGSetting(ActiveSizeCostObjType, JctObj(ObjectIndex).Number, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall, NewCSGValue, NewMCGValue, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                            End If
                        End If
                    End If

                    If SelCol >= grdcolMaintenanceStart And SelCol <= grdcolMaintenanceStart + numMaintCSGs Then
                        NewCSGValue = -1
                        For cindx = grdcolMaintenanceStart To grdcolMaintenanceStart + numMaintCSGs
                            If (GetGridRadioButtonState(GRD_SizeCostAssignments, SelRow, cindx) = 1) Then
                                NewCSGValue = .ColData(cindx)
                            End If
                        Next cindx
                        If Not SelCol = grdcolMaintenanceStart Then
                            NewMCGValue = .ColData(SelCol)
                        Else
                            NewMCGValue = -1
                        End If

                        SetMCGOnSingleJunction(ObjectIndex,
                                               NewCSGValue,
                                               NewMCGValue,
                                               If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint),
                                               optobjCostTypeEnum.optobjCostTypeMaintenance,
                                               False,
                                               PutOnUndoStack)
                        If PutOnUndoStack And NewMCGValue <> NewCSGValue Then
                            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                                UndoRedoManager.AddAction_CSGMCGSetting(ActiveSizeCostObjType, JctObj(ObjectIndex).Number, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint, NewCSGValue, NewMCGValue, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                            Else
                                UndoRedoManager.AddAction_CSGMCGSetting(ActiveSizeCostObjType, JctObj(ObjectIndex).Number, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint, NewCSGValue, NewMCGValue, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                            End If
                        End If

                    End If

                    ' The row's cost images are redrawn for the object's kind once its groups are
                    ' set.
                    If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                        ShowRowCostImages(sizecostTypeEnum.sizecostPumps, ObjectIndex, SelRow)
                    ElseIf ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs Then
                        ShowRowCostImages(sizecostTypeEnum.sizecostCVs, ObjectIndex, SelRow)
                    End If
            End Select
        End With

        ' Only a pipe move marks the current sort as indeterminate; junction moves leave it as it
        ' was.
        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
            SortingIndeterminate = True
        End If

        PlaceSortIcon(True)

        ' Batch callers such as MoveSelectedObjToNewGroup set StatusUpdateQueued and call
        ' SetOptControlStatus once at the end, so it is not run here for each object.
        If Not StatusUpdateQueued Then
            SetOptControlStatus()
        End If
        GlobalDeclarations.FORMSizingPanel.SetModelSaveFlag()

    End Sub

    ''' <summary>
    ''' Moves every selected grid row into the group named NewGroupName and finalizes one undo set
    ''' for all of those moves. Only pipes are handled; for other kinds no row moves, but the grid
    ''' is still refilled and the undo set finalized.
    ''' </summary>
    Private Sub MoveSelectedObjToNewGroup(ByRef NewGroupName As String)
        Dim ObjectIndex As Integer
        Dim SIndx As Integer, cindx As Integer, NewGrpColNum As Integer

        StatusUpdateQueued = True
        With GRD_SizeCostAssignments
            Select Case ActiveSizeCostObjType
                Case sizecostTypeEnum.sizecostPipes
                    ' Data rows start at 3; GridSelectionArray is indexed by grid row, and RowData
                    ' holds the index of the row's pipe.
                    For SIndx = 3 To .Rows - 1
                        If GridSelectionArray(SIndx) Then
                            ObjectIndex = .RowData(SIndx)
                            ' Pipes whose OptimizeFlag is neither 5 nor 1 are skipped and keep
                            ' their group.
                            If PipeObj(ObjectIndex).OptimizeFlag <> 5 And
                                PipeObj(ObjectIndex).OptimizeFlag <> 1 Then Continue For
                            ' The target column is found by header text in row 2 with the sort
                            ' prefix dropped; a later match overwrites an earlier one, and when
                            ' none matches NewGrpColNum keeps its value from the previous row, 0
                            ' at first.
                            For cindx = 1 To .Cols - 1
                                If .TextMatrix(2, cindx).Substring(If((sortType = sortTypeEnum.sortTypeSingleGroup And SortColumn = cindx), 4, 0)) = NewGroupName Then _
                                    NewGrpColNum = cindx
                            Next cindx
                            MoveObjToNewGroup(ObjectIndex, SIndx, NewGrpColNum, True)
                        End If
                    Next SIndx

            End Select
        End With


        ' The grid is refilled once after all the moves rather than after each row.
        FillCostGridObjects(True)

        GlobalDeclarations.FORMSizingPanel.SetModelSaveFlag()
        ' FinalizeUndoSet closes the set that the per-row undo actions were added to, and
        ' CheckForEnableUndo then updates the undo control.
        UndoRedoManager.FinalizeUndoSet(False)
        GlobalDeclarations.FORMSizingPanel.CheckForEnableUndo()
        ' Status is set once here, then the queue flag is cleared so that a single move updates
        ' the status itself again.
        SetOptControlStatus()
        StatusUpdateQueued = False
    End Sub


    ''' <summary>
    ''' Only the pipes case acts; the pumps case is empty and other kinds match no case, but the
    ''' grid is refreshed either way.
    ''' </summary>
    Private Sub mAddSelectedtoGroup_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mAddSelectedtoGroup.DropDownItemClicked
        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                MoveSelectedObjToNewGroup(e.ClickedItem.Text)
            Case sizecostTypeEnum.sizecostPumps

        End Select


        GRD_SizeCostAssignments.Refresh()
        ignoreNextGridClick = False

    End Sub

    ''' <summary>
    ''' From the single-group header menu the target group is the header under the mouse, with the
    ''' sort prefix dropped.
    ''' </summary>
    Private Sub mAddSelectedtoGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mAddSelectedtoGroup.Click
        Dim GroupName As String
        If Not groupEditMenuIsSingleCSG Then Exit Sub

        GroupName = GRD_SizeCostAssignments.TextMatrix(MouseRow, MouseCol)
        GroupName = GroupName.Substring(If((SortColumn = MouseCol And sortType = sortTypeEnum.sortTypeSingleGroup), 4, 0))

        MoveSelectedObjToNewGroup(GroupName)
        GRD_SizeCostAssignments.Refresh()

        groupEditMenuIsSingleCSG = False
        ignoreNextGridClick = False
    End Sub

    ''' <summary>
    ''' The arrow part of the split button does what its main part does.
    ''' </summary>
    Private Sub BTN_MoveSelected_ArrowButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MoveSelected.ArrowButtonClick
        BTN_MoveSelected_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The mode is set before UpdateGroupNameMenuList, which appends the mode's items, and
    ''' ignoreNextGridClick stays True until a menu handler clears it.
    ''' </summary>
    Private Sub BTN_MoveSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MoveSelected.Click

        GroupNameListUse = groupNameListUseType.MoveTo
        UpdateGroupNameMenuList()
        ignoreNextGridClick = True
        ShowCSGButtonMenu(BTN_MoveSelected)
    End Sub

    ''' <summary>
    ''' The rename and delete buttons open the group list the way BTN_MoveSelected does; the list
    ''' handler then acts on the group picked.
    ''' </summary>
    Private Sub BTN_RenameGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_RenameGroup.Click, BTN_RenameGroup.ArrowButtonClick
        GroupNameListUse = groupNameListUseType.Rename
        UpdateGroupNameMenuList()
        ignoreNextGridClick = True
        ShowCSGButtonMenu(BTN_RenameGroup)
    End Sub

    Private Sub BTN_DeleteGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DeleteGroup.Click, BTN_DeleteGroup.ArrowButtonClick
        GroupNameListUse = groupNameListUseType.Delete
        UpdateGroupNameMenuList()
        ignoreNextGridClick = True
        ShowCSGButtonMenu(BTN_DeleteGroup)
    End Sub

    ''' <summary>
    ''' Acts only for the single-group header menu; from the drop-down list, DropDownItemClicked
    ''' does the delete.
    ''' </summary>
    Private Sub mDeleteGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mDeleteGroup.Click
        If Not groupEditMenuIsSingleCSG Then Exit Sub

        GroupNameListUse = groupNameListUseType.Delete
        ' As for rename, the single-group menu reads the name from the grid cell and not from e.
        mGroupNameList_ItemClicked(Me, Nothing)
        groupEditMenuIsSingleCSG = False
        ignoreNextGridClick = False
    End Sub

    Private Sub mDeleteGroup_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mDeleteGroup.DropDownItemClicked
        ' The drop-down path deletes by item Text and refreshes the same displays the list menu
        ' refreshes after a delete.
        DeleteGroup(e.ClickedItem.Text)
        UpdateDisplayedNumDesignVariables()
        ShowHidePlaceButtons()
        ignoreNextGridClick = False
    End Sub

    ''' <summary>
    ''' The group named in the header cell the single-group menu was opened on, without the prefix
    ''' its header carries while it is the sorted group.
    ''' </summary>
    Private Function ClickedHeaderGroupName() As String
        ' The length of four matches the four spaces that RenameCommonSizeOrMaxCostGroup writes
        ' before the sorted group's header.
        Return GRD_SizeCostAssignments.TextMatrix(MouseRow, MouseCol).Substring(If((SortColumn = MouseCol And sortType = sortTypeEnum.sortTypeSingleGroup), 4, 0))
    End Function

    ''' <summary>
    ''' Colors the pipes of one common size group on the workspace, as the link color menu does.
    ''' </summary>
    Private Sub ColorGroupOnWorkspace(ByVal GroupName As String)
        ShowLinkPipesInColor(0, False)
        ' GetCommonSizeGroupIndex turns the name into the index passed on, after a first call with
        ' index 0 and False.
        ShowLinkPipesInColor(GetCommonSizeGroupIndex(GroupName), True)
        ignoreNextGridClick = False
    End Sub

    Private Sub mColorGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mColorGroup.Click
        If groupEditMenuIsSingleCSG Then ColorGroupOnWorkspace(ClickedHeaderGroupName())
        groupEditMenuIsSingleCSG = False
    End Sub

    Private Sub mColorGroup_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mColorGroup.DropDownItemClicked
        ColorGroupOnWorkspace(e.ClickedItem.Text)
    End Sub

    Private Sub mSelectGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mSelectGroup.Click
        ' The header's name is turned into a common size group index, which SelectCSGOnWorkspace
        ' uses.
        If groupEditMenuIsSingleCSG Then SelectCSGOnWorkspace(GetCommonSizeGroupIndex(ClickedHeaderGroupName()))
        groupEditMenuIsSingleCSG = False
        ignoreNextGridClick = False
    End Sub

    Private Sub mSelectGroup_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mSelectGroup.DropDownItemClicked
        SelectCSGOnWorkspace(GetCommonSizeGroupIndex(e.ClickedItem.Text))
        ignoreNextGridClick = False
    End Sub

    ''' <summary>
    ''' Sorts the grid by one group, as a left click on that group's header does.
    ''' </summary>
    Private Sub OrganizeGridByGroup(ByVal GroupName As String)
        ' The click guard is cleared even when no header matches.
        ignoreNextGridClick = False
        With GRD_SizeCostAssignments
            ' The first header from grdcolStartGroupNames that equals GroupName, with the current
            ' sort column's prefix dropped, becomes the single-group sort column, sorted
            ' ascending, and the grid is refilled. No match leaves the sort unchanged.
            For i As Integer = grdcolStartGroupNames To .Cols - 1
                If .TextMatrix(2, i).Substring(If(SortColumn = i And sortType = sortTypeEnum.sortTypeSingleGroup, 4, 0)) = GroupName Then
                    sortType = sortTypeEnum.sortTypeSingleGroup
                    SortColumn = i
                    sortedGroup = GroupName
                    SortAscending = True
                    SortingIndeterminate = False
                    FillCostGridObjects(True)
                    Exit Sub
                End If
            Next
        End With
    End Sub

    Private Sub mOrganizeGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mOrganizeGroup.Click
        If groupEditMenuIsSingleCSG Then OrganizeGridByGroup(ClickedHeaderGroupName())
        groupEditMenuIsSingleCSG = False
    End Sub

    Private Sub mOrganizeGroup_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mOrganizeGroup.DropDownItemClicked
        OrganizeGridByGroup(e.ClickedItem.Text)
    End Sub

    ''' <summary>
    ''' Gives the selected rows, or every row when none is selected, one size and cost option, as
    ''' a click in that option's column gives it to one row.
    ''' </summary>
    Private Sub ApplySizeCostOption(ByVal Level As optlevelEnum)
        ' Array.IndexOf returns -1 when no entry is True, so with nothing selected Level is
        ' applied to every data row from 3 on; with only rows 4 and 6 selected, only those two
        ' change.
        Dim AnySelected As Boolean = Array.IndexOf(GridSelectionArray, True) >= 0
        With GRD_SizeCostAssignments
            For RowIndex As Integer = 3 To .Rows - 1
                If GridSelectionArray(RowIndex) Or Not AnySelected Then SetCostAssignmentOnObject(.RowData(RowIndex), RowIndex, Level)
            Next
        End With
        ' The per-row assignments are closed as one undo set, then the undo control, grid and
        ' design-variable count are refreshed.
        UndoRedoManager.FinalizeUndoSet(False)
        FORMSizingPanel.CheckForEnableUndo()
        GRD_SizeCostAssignments.Refresh()
        UpdateDisplayedNumDesignVariables()
    End Sub

    Private Sub BTN_AlwaysInclude_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_AlwaysInclude.Click
        ' Pipes map this button to the discrete level; pumps and control valves map it to cost in
        ' objective, the same level BTN_SizeChanges_Click uses.
        ApplySizeCostOption(If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes, optlevelEnum.optlevelDiscrete, optlevelEnum.optlevelCostInObjective))
    End Sub

    Private Sub BTN_SizeChanges_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SizeChanges.Click
        ApplySizeCostOption(optlevelEnum.optlevelCostInObjective)
    End Sub

    Private Sub BTN_IncludeNoSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_IncludeNoSize.Click
        ApplySizeCostOption(optlevelEnum.optlevelCostReportOnly)
    End Sub

    Private Sub BTN_NoInclude_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_NoInclude.Click
        ApplySizeCostOption(optlevelEnum.optlevelNone)
    End Sub

    Private Sub BTN_SizeAndCostOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SizeAndCostOptions.Click
        ' The options menu opens directly under the button, at its left edge.
        mEditSizeCostOptions.Show(BTN_SizeAndCostOptions, 0, BTN_SizeAndCostOptions.Height)
    End Sub

    ''' <summary>
    ''' The four items are the four option columns, in the order of the buttons above them.
    ''' </summary>
    Private Sub mEditSizeCostOptions_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditSizeCostOptions.ItemClicked
        ' Select Case True matches the clicked item by reference, so item text and names do not
        ' matter; the matching button handler gets the menu's arguments, which it does not read.
        Select Case True
            Case e.ClickedItem Is mAutoAlwaysInclude
                BTN_AlwaysInclude_Click(sender, e)
            Case e.ClickedItem Is mAutoSizeChanges
                BTN_SizeChanges_Click(sender, e)
            Case e.ClickedItem Is mDoNotSizeInclude
                BTN_IncludeNoSize_Click(sender, e)
            Case e.ClickedItem Is mDoNotSizeNotInclude
                BTN_NoInclude_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Selects the rows whose pipe or junction is selected on the workspace.
    ''' </summary>
    Private Sub BTN_Select_Workspace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_Workspace.Click
        With GRD_SizeCostAssignments
            ' Every data row is rewritten, so rows whose object is not selected on the workspace
            ' lose their grid selection. Borders and colours are redrawn row by row, then the
            ' count and button states once.
            For RowIndex As Integer = 3 To .Rows - 1
                If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
                    GridSelectionArray(RowIndex) = PipeObj(.RowData(RowIndex)).Selected
                Else
                    GridSelectionArray(RowIndex) = JctObj(.RowData(RowIndex)).Selected
                End If
                SetGridRowBorders(ActiveSizeCostObjType, RowIndex)
                SetGridRowColors(ActiveSizeCostObjType, RowIndex)
            Next RowIndex
        End With
        UpdateSelectionCount()
        SetButtonsSelected()
    End Sub

    ''' <summary>
    ''' Selects the rows whose pipe or junction is checked in the special selection window.
    ''' </summary>
    Private Sub BTN_Select_Special_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_Special.Click
        Dim Picked As New List(Of Integer)
        Dim fs As New SelectSpecial_Form(False)
        ' The list is chosen before the dialog runs: pipes read LST_ShowPipes and other kinds
        ' LST_ShowJcts; for pipes the dialog is also limited to pipe objects.
        Dim PickList As RENVEVIACheckedListBox = If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes, fs.LST_ShowPipes, fs.LST_ShowJcts)

        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then fs.AllowOnlyObjType = RENVEVIAObjectType.PipeObj
        fs.ShowDialog()
        ' Cancel leaves the grid selection as it was.
        If FormWasCancelled(fs) Then Exit Sub
        ' The values of the checked entries are collected and compared with each row object's
        ' Number below, so any row whose object is not checked is deselected.
        For j As Integer = 0 To PickList.RENVEVIAList.Count - 1
            If PickList.GetItemChecked(j) Then Picked.Add(PickList.RENVEVIAList(j).Value)
        Next j

        With GRD_SizeCostAssignments
            For RowIndex As Integer = 3 To .Rows - 1
                If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
                    GridSelectionArray(RowIndex) = Picked.Contains(PipeObj(.RowData(RowIndex)).Number)
                Else
                    GridSelectionArray(RowIndex) = Picked.Contains(JctObj(.RowData(RowIndex)).Number)
                End If
                SetGridRowBorders(ActiveSizeCostObjType, RowIndex)
                SetGridRowColors(ActiveSizeCostObjType, RowIndex)
            Next RowIndex
        End With
        UpdateSelectionCount()
        SetButtonsSelected()
    End Sub

    ''' <summary>
    ''' This panel's lock is entry 1 of the sizing panel locks, the one the grid click tests.
    ''' </summary>
    Private Sub CHK_Lock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_Lock.CheckedChanged
        FORMSizingPanel.SetLockStatus(1, CHK_Lock.Checked)
        If CHK_Lock.Checked Then
            CHK_Lock.Image = My.Resources.Sizing_16x16_Locked
            CHK_Lock.BackColor = System.Windows.Forms.ControlPaint.Light(SystemColors.Info)
        Else
            CHK_Lock.Image = My.Resources.Sizing_16x16_Unlocked
            CHK_Lock.BackColor = SystemColors.ControlLight
        End If
        ' The controls are re-evaluated after every change of the lock, whichever way it goes.
        SetOptControlStatus()
    End Sub

    ''' <summary>
    ''' The group editor moves the selected rows to the group picked; Escape closes it unchanged.
    ''' </summary>
    Private Sub CMB_CostGroupEditor_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_CostGroupEditor.SelectionChangeCommitted
        ' The editor is hidden before the move, and the text of the committed item is the group
        ' name passed on.
        CMB_CostGroupEditor.Visible = False
        MoveSelectedObjToNewGroup(CMB_CostGroupEditor.Text)
        GRD_SizeCostAssignments.Refresh()
        ShowHidePlaceButtons()
    End Sub

    Private Sub CMB_CostGroupEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CMB_CostGroupEditor.KeyDown
        If e.KeyCode = Keys.Escape Then CMB_CostGroupEditor.Visible = False
    End Sub

    ''' <summary>
    ''' As in BeforeEdit, no cell is edited in place.
    ''' </summary>
    Private Sub GRD_SizeCostAssignments_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SizeCostAssignments.SetupEditor
        ' Cancelling here keeps the grid from opening its own cell editor.
        e.Cancel = True
    End Sub

    Private Sub FRM_ButtonHolder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FRM_ButtonHolder.Paint
        ' A dark edge sets the group buttons off from the grid behind them.
        e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, FRM_ButtonHolder.Width - 1, FRM_ButtonHolder.Height - 1)
    End Sub

    ''' <summary>
    ''' The sort marker reverses the current sort, as a second click on its header does.
    ''' </summary>
    Private Sub PIC_SortIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC_SortIcon.Click
        ' Only the direction flips; the sort column and sort type stay as they were before the
        ' refill.
        SortAscending = Not SortAscending
        FillCostGridObjects(True)
    End Sub

    ''' <summary>
    ''' True when any data row of the grid is selected.
    ''' </summary>
    Private Function RowsAreSelected() As Boolean
        ' Scans GridSelectionArray by grid row from 1 and returns at the first True; when the grid
        ' has no row past 0 it returns False.
        For i As Integer = 1 To GRD_SizeCostAssignments.Rows - 1
            If GridSelectionArray(i) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows the lock icon at the stored mouse position in the grid (it is a child of
    ''' GRD_SizeCostAssignments) until TIM_ShowLock_Tick hides it.
    ''' </summary>
    Private Sub ShowLockNearMouse()
        PIC_LockMouseIcon.Location = New Point(MouseX, MouseY)
        PIC_LockMouseIcon.Visible = True
        ' The timer's first tick hides the icon, so it stays up for one timer interval.
        TIM_ShowLock.Start()
    End Sub

    ''' <summary>
    ''' The lock shown near the mouse on a locked panel goes away at the first tick.
    ''' </summary>
    Private Sub TIM_ShowLock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TIM_ShowLock.Tick
        ' Stopping the timer first means each ShowLockNearMouse call gets a single tick.
        TIM_ShowLock.Stop()
        PIC_LockMouseIcon.Visible = False
    End Sub

End Class
