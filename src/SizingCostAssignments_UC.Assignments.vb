Option Strict Off
Option Explicit On

Partial Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Entry 1 of the sizing panel locks: while locked, the lock box shows it and the group and
    ''' size/cost buttons are disabled (grid clicks are refused in the click handler).
    ''' </summary>
    Friend Sub LockStatusChanged()
        Dim Locked As Boolean = OptimizationData.PanelLockStatus(1)

        ' Set only on a change, so loading a locked panel does not store the lock again.
        If CHK_Lock.Checked <> Locked Then CHK_Lock.Checked = Locked

        BTN_NewGroup.Enabled = Not Locked
        BTN_RenameGroup.Enabled = Not Locked
        BTN_DeleteGroup.Enabled = Not Locked
        BTN_EditGrouping.Enabled = Not Locked
        PIC_EditGrouping.Enabled = Not Locked
        BTN_SizeAndCostOptions.Enabled = Not Locked
        PIC_SizeAndCostOptions.Enabled = Not Locked
        If Locked Then
            BTN_MoveSelected.Enabled = False
            BTN_AlwaysInclude.Enabled = False
            BTN_SizeChanges.Enabled = False
            BTN_IncludeNoSize.Enabled = False
            BTN_NoInclude.Enabled = False
        Else
            SetButtonsSelected()
        End If
    End Sub

    ''' <summary>
    ''' The buttons over the size/cost option columns move the selected rows to that column; their
    ''' tips name the option as the header menu does. They are usable while rows are selected.
    ''' </summary>
    Private Sub SetupCostOptionButtons()
        SetupEditSizeCostMenus()
        For Each Item As Tuple(Of Button, ToolStripMenuItem) In {Tuple.Create(BTN_AlwaysInclude, mAutoAlwaysInclude), Tuple.Create(BTN_SizeChanges, mAutoSizeChanges),
                                                                  Tuple.Create(BTN_IncludeNoSize, mDoNotSizeInclude), Tuple.Create(BTN_NoInclude, mDoNotSizeNotInclude)}
            ToolTip1.SetToolTip(Item.Item1, Item.Item2.Text)
        Next
        If OptimizationData.PanelLockStatus(1) Then
            LockStatusChanged()
        Else
            SetButtonsSelected()
        End If
    End Sub

    ''' <summary>
    ''' Names the size/cost option menu items after the option columns of the active object type.
    ''' Only pipes have the include-if-size-changes option.
    ''' </summary>
    Private Sub SetupEditSizeCostMenus()
        Dim SizeCostStr As String = GetSizingCostString(False)
        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
            mAutoAlwaysInclude.Text = "Move Selected to: Auto Size - Always Include"
            mAutoSizeChanges.Text = "Move Selected to: Auto Size - Include if Size Changes"
            mAutoSizeChanges.Visible = True
            mDoNotSizeInclude.Text = "Move Selected to: Do Not Size - Include"
            mDoNotSizeNotInclude.Text = "Move Selected to: Do Not Size - Do Not Include"
        Else
            mAutoAlwaysInclude.Text = "Move Selected to: Include in " & SizeCostStr & " Report and Sizing"
            mAutoSizeChanges.Visible = False
            mDoNotSizeInclude.Text = "Move Selected to: Include in " & SizeCostStr & " Report Only"
            mDoNotSizeNotInclude.Text = "Move Selected to: Do Not Include " & SizeCostStr
        End If
    End Sub

    ''' <summary>
    ''' Option number kept in the size option undo records (ActionSet.UndoAction_SizeOptions):
    ''' 1 sized/in the objective, 2 pipe sized but costed only if its size changes, 3 cost report
    ''' only, 4 not included.
    ''' </summary>
    Private Function GetSizeOptionNumber(ByVal OptFlag As Integer, ByVal ZeroCostIfOptIsInitial As Integer) As Integer
        Select Case OptFlag
            Case optlevelEnum.optlevelDiscrete
                Return If(ZeroCostIfOptIsInitial <> 0, 2, 1)
            Case optlevelEnum.optlevelCostInObjective
                Return If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes, 3, 1)
            Case optlevelEnum.optlevelCostReportOnly
                Return 3
            Case Else
                Return 4
        End Select
    End Function

    ''' <summary>
    ''' Gives the object of one grid row a size/cost option. For pipes optlevelDiscrete sizes the
    ''' pipe and always includes its cost, optlevelCostInObjective sizes it but costs it only if its
    ''' size changes; a pipe that is no longer sized leaves its common size group. For junctions the
    ''' level is stored as it is. The change is recorded for undo; callers finish the undo set.
    ''' </summary>
    Private Sub SetCostAssignmentOnObject(ByVal ObjectIndex As Integer, ByVal Row As Integer, ByVal Level As optlevelEnum)
        Dim OldOption, NewOption As Integer
        Dim PrevGroupName As String = "!!NOCHANGE!!"

        If ObjectIndex < 1 Then Exit Sub

        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
            With PipeObj(ObjectIndex)
                OldOption = GetSizeOptionNumber(.OptimizeFlag, .ZeroCostIfOptIsInitial)
                Select Case Level
                    Case optlevelEnum.optlevelDiscrete
                        NewOption = 1
                    Case optlevelEnum.optlevelCostInObjective
                        NewOption = 2
                    Case optlevelEnum.optlevelCostReportOnly
                        NewOption = 3
                    Case Else
                        NewOption = 4
                End Select
                If NewOption = OldOption Then Exit Sub

                If NewOption <= 2 Then
                    .OptimizeFlag = optlevelEnum.optlevelDiscrete
                    .ZeroCostIfOptIsInitial = If(NewOption = 2, -1, 0)
                Else
                    Dim GroupIndex As Integer = GetPipeCommonSizeGroupIndex(ObjectIndex)
                    If GroupIndex > 0 Then
                        PrevGroupName = WkspGroups.Group(GroupIndex).GroupName
                        WkspGroups.Group(GroupIndex).RemovePipe(.Number)
                    End If
                    .OptimizeFlag = If(NewOption = 3, optlevelEnum.optlevelCostReportOnly, optlevelEnum.optlevelNone)
                    .PipeSizeRangeName = "None"
                    .LinkData = 0
                    If GroupIndex > 0 Then ResetLinksFromCustomSizeGroups()
                End If
                UndoRedoManager.AddAction_SizeOptions(ActiveSizeCostObjType, .Number, OldOption, NewOption, PrevGroupName, UndoRedoMgr.ActionSetTypeEnum.actionSetSizeOptions)
            End With
        Else
            With JctObj(ObjectIndex)
                OldOption = GetSizeOptionNumber(.SpecificJunctionType.OptimizeFlag, 0)
                Select Case Level
                    Case optlevelEnum.optlevelCostInObjective, optlevelEnum.optlevelDiscrete
                        NewOption = 1
                        .SpecificJunctionType.OptimizeFlag = optlevelEnum.optlevelCostInObjective
                    Case optlevelEnum.optlevelCostReportOnly
                        NewOption = 3
                        .SpecificJunctionType.OptimizeFlag = optlevelEnum.optlevelCostReportOnly
                    Case Else
                        NewOption = 4
                        .SpecificJunctionType.OptimizeFlag = optlevelEnum.optlevelNone
                End Select
                If NewOption = OldOption Then Exit Sub
                UndoRedoManager.AddAction_SizeOptions(ActiveSizeCostObjType, .Number, OldOption, NewOption, PrevGroupName, UndoRedoMgr.ActionSetTypeEnum.actionSetSizeOptions)
            End With
        End If

        ShowRowCostImages(ActiveSizeCostObjType, ObjectIndex, Row)
        SetGridRowColors(ActiveSizeCostObjType, Row)
        GlobalDeclarations.FORMSizingPanel.SetModelSaveFlag()
    End Sub

    ''' <summary>
    ''' Opens the grouping menu under the grouping button.
    ''' </summary>
    Private Sub ShowEditCSGButtonMenu()
        mEditGrouping.Show(BTN_EditGrouping, 0, BTN_EditGrouping.Height)
    End Sub

    ''' <summary>
    ''' Opens the group name list, built by UpdateGroupNameMenuList, under the clicked group button.
    ''' </summary>
    Private Sub ShowCSGButtonMenu(ByVal GroupButton As Control)
        mGroupNameList.Show(GroupButton, 0, GroupButton.Height)
    End Sub

    ''' <summary>
    ''' Deletes the named group of the active object type, or all of them for "Delete All". Pumps
    ''' and control valves delete the installation and maintenance groups of the same name too.
    ''' The grid is rebuilt without the deleted group columns.
    ''' </summary>
    Private Sub DeleteGroup(ByVal GroupName As String)
        Dim GroupTypes() As Group_Cls.grouptypeEnum
        Dim Names As New List(Of String)

        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                GroupTypes = {Group_Cls.grouptypeEnum.grouptypeCommonSize}
            Case sizecostTypeEnum.sizecostPumps
                GroupTypes = {Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint}
            Case sizecostTypeEnum.sizecostCVs
                GroupTypes = {Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint}
            Case Else
                Exit Sub
        End Select

        If GroupName = "Delete All" Then
            For i As Integer = 1 To WkspGroups.NumGroups
                If WkspGroups(i).GroupType = GroupTypes(0) Then Names.Add(WkspGroups(i).GroupName)
            Next
        Else
            Names.Add(GroupName)
        End If

        For Each Name As String In Names
            For Each GroupType As Group_Cls.grouptypeEnum In GroupTypes
                WkspGroups.DeleteGroup(Name, GroupType)
            Next
            ' A sort on a deleted group goes back to the number order.
            If sortType = sortTypeEnum.sortTypeSingleGroup And sortedGroup = Name Then
                sortType = sortTypeEnum.sortTypeNumber
                sortedGroup = ""
            End If
        Next

        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then ResetLinksFromCustomSizeGroups()
        SetupSizeCostGrid(ActiveSizeCostObjType)
        GlobalDeclarations.FORMSizingPanel.SetModelSaveFlag()
    End Sub

End Class
