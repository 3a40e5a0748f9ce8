' Lays out the three header rows of the sizing/cost assignment grid and builds the ordered list of
' pipe or junction indices that the grid rows follow. Both methods branch on the shared
' ActiveSizeCostObjType; SetColumnHeaders also reads sortType and SortColumn to place a four-space
' prefix on the header of the column being sorted. GetSortedObjectList reads sortType,
' SortAscending, SortColumn and sortedGroup, and uses the WkspGroups membership of common size
' groups to order pipes. Group columns get their WkspGroups index in ColData, so group-based
' sorting and header text both depend on the order in which WkspGroups lists groups.
Partial Friend Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

#Region "Sort Parameters"
#End Region

#Region "Column Header Assignments"
    ''' <summary>
    ''' Header rows 0 to 2 are filled in three passes over ActiveSizeCostObjType: the object-type
    ''' column, then the sizing/cost option columns, then the group columns. Group column counts are
    ''' taken first because they fix how wide the merged "Pipe Grouping" and "Maximum Cost Groups"
    ''' spans are.
    ''' </summary>
    Private Sub SetColumnHeaders()
        ' The sizing/cost wording from Optimization_Mod is reused in every option header below, so
        ' those labels all follow whatever this call returns.
        Dim SizeCostStr As String = Optimization_Mod.GetSizingCostString(True)
        Dim tempCellRange As C1.Win.C1FlexGrid.CellRange
        Dim NumCommonSizeGrp As Integer
        Dim NumMaxCostPumpMaterialGrp As Integer 'NumMaxCostPumpMaterialGrp
        Dim NumMaxCostPumpInstallGrp As Integer 'NumMaxCostPumpInstallGrp
        Dim NumMaxCostPumpMaintGrp As Integer 'NumMaxCostPumpMaintGrp
        Dim grouptype As Group_Cls.grouptypeEnum
        Dim GridPtr As RENVEVIAGrid

        ' GridPtr and GRD_SizeCostAssignments refer to the same grid; the With block uses GridPtr
        ' while the cell ranges are taken from the field directly.
        GridPtr = GRD_SizeCostAssignments
        GRD_SizeCostAssignments.BringToFront()
        ' For control valves the three NumMaxCostPump... variables hold the control valve group
        ' counts, because both kinds share the column layout built later. Junctions fall to Case
        ' Else and get no group columns.
        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                NumCommonSizeGrp = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)
            Case sizecostTypeEnum.sizecostPumps
                NumMaxCostPumpMaterialGrp = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                NumMaxCostPumpInstallGrp = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                NumMaxCostPumpMaintGrp = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
            Case sizecostTypeEnum.sizecostCVs
                NumMaxCostPumpMaterialGrp = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
                NumMaxCostPumpInstallGrp = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
                NumMaxCostPumpMaintGrp = Optimization_Mod.GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
            Case Else
                NumCommonSizeGrp = 0
        End Select

        ' Each header label is written to a CellRange whose Data spans the merged cells, so
        ' MergeCol or MergeRow is set on the column or row before the range is filled.
        With GridPtr
            ' The object-type header covers rows 0 to 2 of grdcolObjType. It gets the four-space
            ' prefix only while sortType is sortTypeNumber, so the label moves when the user sorts
            ' by object number.
            Select Case ActiveSizeCostObjType
                Case sizecostTypeEnum.sizecostPipes
                    .MergeCol(grdcolObjType) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolObjType, 2, grdcolObjType)
                    ' For example, with sortType = sortTypeNumber this cell reads "    Pipes";
                    ' with any other sort it reads "Pipes".
                    tempCellRange.Data = If(sortType = sortTypeEnum.sortTypeNumber, "    ", "") & "Pipes"

                Case sizecostTypeEnum.sizecostPumps
                    .MergeCol(grdcolObjType) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolObjType, 2, grdcolObjType)
                    tempCellRange.Data = If(sortType = sortTypeEnum.sortTypeNumber, "    ", "") & "Comp./" & vbCrLf & "Fans"
                Case sizecostTypeEnum.sizecostCVs
                    .MergeCol(grdcolObjType) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolObjType, 2, grdcolObjType)
                    tempCellRange.Data = If(sortType = sortTypeEnum.sortTypeNumber, "    ", "") & "Control" & vbCrLf & If(sortType = sortTypeEnum.sortTypeNumber, "    ", "") & "Valves"
                Case sizecostTypeEnum.sizecostJcts
                    .MergeCol(grdcolObjType) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolObjType, 2, grdcolObjType)
                    tempCellRange.Data = If(sortType = sortTypeEnum.sortTypeNumber, "    ", "") & "General" & vbCrLf & If(sortType = sortTypeEnum.sortTypeNumber, "    ", "") & "Junctions"

                    ' Only junctions get a second descriptive column, the junction type in
                    ' grdcolObjType + 1, which takes the prefix when sortType is sortTypeJctType.
                    .MergeCol(grdcolObjType + 1) = True 'JctType
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolObjType + 1, 2, grdcolObjType + 1)
                    tempCellRange.Data = If(sortType = sortTypeEnum.sortTypeJctType, "    ", "") & "Junction" & vbCrLf & If(sortType = sortTypeEnum.sortTypeJctType, "    ", "") & "Type"
            End Select

            ' Pipes get a three-level header in which row 1 splits the options into "Automatically
            ' Size" and "Do Not Size" pairs, with the detailed choice in row 2. The other kinds
            ' merge each option column over rows 1 and 2 under a single "Options" banner.
            Select Case ActiveSizeCostObjType
                Case sizecostTypeEnum.sizecostPipes
                    .MergeRow(0) = True
                    ' Row 0 spans from grdcolSizeObject to grdcolDontSizeNoCost, so the option
                    ' columns are taken to be contiguous in that order.
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolSizeObject, 0, grdcolDontSizeNoCost)
                    tempCellRange.Data = "Sizing and " & SizeCostStr & " Options"

                    .MergeRow(1) = True
                    ' "Automatically Size" covers grdcolSizeObject through
                    ' grdcolSizeObjIgnoreExisting, and the two row-2 texts below label each half.
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolSizeObject, 1, grdcolSizeObjIgnoreExisting)
                    tempCellRange.Data = "Automatically Size"
                    .TextMatrix(2, grdcolSizeObject) = "Always" & vbCrLf & "Include in " & SizeCostStr 'SizeObjIgnoreExisting
                    .TextMatrix(2, grdcolSizeObjIgnoreExisting) = "Include in " & SizeCostStr & vbCrLf & "if Size Changes"

                    .MergeRow(1) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolDontSizeIncCost, 1, grdcolDontSizeNoCost)
                    tempCellRange.Data = "Do Not Size"
                    .TextMatrix(2, grdcolDontSizeIncCost) = "Include" & vbCrLf & "in " & SizeCostStr 'DontSizeIncCost
                    .TextMatrix(2, grdcolDontSizeNoCost) = "Do Not" & vbCrLf & "Include in " & SizeCostStr
                Case Else
                    .MergeRow(0) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolSizeObject, 0, grdcolDontSizeNoCost)
                    tempCellRange.Data = SizeCostStr & " Options"

                    ' Outside pipes there is no sizing split, so each option header fills rows 1
                    ' and 2 of its own column.
                    .MergeCol(grdcolSizeObject) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolSizeObject, 2, grdcolSizeObject)
                    tempCellRange.Data = "Include in " & SizeCostStr & vbCrLf & "Report and Sizing"

                    .MergeCol(grdcolDontSizeIncCost) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolDontSizeIncCost, 2, grdcolDontSizeIncCost)
                    tempCellRange.Data = "Include in " & vbCrLf & SizeCostStr & " Report Only"

                    .MergeCol(grdcolDontSizeNoCost) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolDontSizeNoCost, 2, grdcolDontSizeNoCost)
                    tempCellRange.Data = "Do Not" & vbCrLf & "Include " & SizeCostStr
            End Select

            ' Group headers: pipes show one "Not in Group" column and then one column per common
            ' size group. Pumps and control valves show Material, Installation and Maintenance
            ' blocks, each made of a "Not in Group" column followed by its groups.
            Select Case ActiveSizeCostObjType
                Case sizecostTypeEnum.sizecostPipes
                    .MergeRow(0) = True
                    ' The row-0 span ends at grdcolStartGroupNames + NumCommonSizeGrp - 1. With 3
                    ' common size groups it reaches grdcolStartGroupNames + 2, the last group
                    ' column.
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolIndidual, 0, grdcolStartGroupNames + NumCommonSizeGrp - 1)
                    tempCellRange.Data = "Pipe Grouping"

                    .MergeCol(grdcolIndidual) = True
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolIndidual, 2, grdcolIndidual)
                    tempCellRange.Data = If(sortType = sortTypeEnum.sortTypeNotInGroup, "    ", "") & "Not in" & vbCrLf & If(sortType = sortTypeEnum.sortTypeNotInGroup, "    ", "") & "Group"
                    ' A ColData of -1 marks the "Not in Group" column, so it cannot be mistaken
                    ' for a group index, which is always 1 or more.
                    .ColData(grdcolIndidual) = -1 'clear copy string

                    If NumCommonSizeGrp > 0 Then
                        .MergeRow(1) = True
                        tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolStartGroupNames, 1, grdcolStartGroupNames + NumCommonSizeGrp - 1)
                        ' The banner takes the sort prefix only when there is exactly one common
                        ' size group and the sort covers all groups except ungrouped pipes,
                        ' because the banner then sits over a single column.
                        tempCellRange.Data = If(NumCommonSizeGrp = 1 And sortType = sortTypeEnum.sortTypeAllGroupsExcludeNotInGroup, "    ", "") & "Common Size Groups"

                        ' NextColumn starts one column before the first group column and advances
                        ' only on common size groups, so group columns follow WkspGroups order
                        ' with no gaps for other group types.
                        Dim NextColumn As Integer = grdcolStartGroupNames - 1
                        For GroupIndex As Integer = 1 To WkspGroups.NumGroups
                            If WkspGroups(GroupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                                NextColumn += 1
                                .MergeCol(NextColumn) = True
                                ' A single group column is marked as sorted only when it is the
                                ' active SortColumn and the sort type is sortTypeSingleGroup.
                                .TextMatrix(2, NextColumn) = If(NextColumn = SortColumn And sortType = sortTypeEnum.sortTypeSingleGroup, "    ", "") & WkspGroups(GroupIndex).GroupName
                                .ColData(NextColumn) = GroupIndex ' store the group index - not column index
                            End If
                        Next
                    End If
                ' Pumps and control valves share this layout and differ only in which group types
                ' fill each block.
                Case sizecostTypeEnum.sizecostPumps, sizecostTypeEnum.sizecostCVs
                    ' Column count: 4 leading columns, one per maximum-cost group, and 3 "Not in
                    ' Group" columns. For example, 2 material, 1 installation and 0 maintenance
                    ' groups give 4 + 3 + 3 = 10 columns.
                    .Cols = 4 + (NumMaxCostPumpMaterialGrp + NumMaxCostPumpInstallGrp + NumMaxCostPumpMaintGrp) + 3
                    .MergeRow(0) = True
                    ' The banner ends at grdcolMaintenanceStart + NumMaxCostPumpMaintGrp, which is
                    ' the last maintenance group column, or the maintenance "Not in Group" column
                    ' when there are none.
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(0, grdcolMaterialStart, 0, grdcolMaintenanceStart + NumMaxCostPumpMaintGrp)
                    tempCellRange.Data = "Maximum Cost Groups"

                    .MergeRow(1) = True
                    ' Each block spans its start column plus its group count. With 2 material
                    ' groups that is grdcolMaterialStart to grdcolMaterialStart + 2: one "Not in
                    ' Group" column and two group columns.
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolMaterialStart, 1, grdcolMaterialStart + NumMaxCostPumpMaterialGrp)
                    tempCellRange.Data = "Material"
                    .ColData(grdcolMaterialStart) = -1 'clear copy string
                    .TextMatrix(2, grdcolMaterialStart) = "Not in Group"

                    If NumMaxCostPumpMaterialGrp > 0 Then
                        ' Counting starts at the block's "Not in Group" column, so the first
                        ' matching group lands one column to its right.
                        Dim NextColumn As Integer = grdcolMaterialStart
                        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                            grouptype = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial
                        ElseIf ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs Then
                            grouptype = Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
                        End If
                        For GroupIndex As Integer = 1 To WkspGroups.NumGroups
                            If WkspGroups(GroupIndex).GroupType = grouptype Then
                                NextColumn += 1
                                .MergeCol(NextColumn) = True
                                .TextMatrix(2, NextColumn) = WkspGroups(GroupIndex).GroupName
                                .ColData(NextColumn) = GroupIndex ' store the group index - not column index
                            End If
                        Next
                    End If

                    .MergeRow(1) = True
                    ' The installation block follows the same pattern as the material block,
                    ' starting at grdcolInstallationStart. Its span and group columns take for
                    ' granted that grdcolInstallationStart leaves room after the material groups.
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolInstallationStart, 1, grdcolInstallationStart + NumMaxCostPumpInstallGrp)
                    tempCellRange.Data = "Installation"
                    .ColData(grdcolInstallationStart) = -1 'clear copy string
                    .TextMatrix(2, grdcolInstallationStart) = "Not in Group"

                    If NumMaxCostPumpInstallGrp > 0 Then
                        Dim NextColumn As Integer = grdcolInstallationStart
                        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                            grouptype = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall
                        ElseIf ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs Then
                            grouptype = Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall
                        End If
                        For GroupIndex As Integer = 1 To WkspGroups.NumGroups
                            If WkspGroups(GroupIndex).GroupType = grouptype Then
                                NextColumn += 1
                                .MergeCol(NextColumn) = True
                                .TextMatrix(2, NextColumn) = WkspGroups(GroupIndex).GroupName
                                .ColData(NextColumn) = GroupIndex ' store the group index - not column index
                            End If
                        Next
                    End If

                    .MergeRow(1) = True
                    ' The maintenance block is laid out like the other two blocks. Choosing the
                    ' group type inside the loop here gives the same result, because
                    ' ActiveSizeCostObjType does not change during the loop.
                    tempCellRange = GRD_SizeCostAssignments.GetCellRange(1, grdcolMaintenanceStart, 1, grdcolMaintenanceStart + NumMaxCostPumpMaintGrp)
                    tempCellRange.Data = "Maintenance"
                    .ColData(grdcolMaintenanceStart) = -1 'clear copy string
                    .TextMatrix(2, grdcolMaintenanceStart) = "Not in Group"

                    If NumMaxCostPumpMaintGrp > 0 Then
                        Dim NextColumn As Integer = grdcolMaintenanceStart
                        For GroupIndex As Integer = 1 To WkspGroups.NumGroups
                            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps Then
                                grouptype = Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint
                            ElseIf ActiveSizeCostObjType = sizecostTypeEnum.sizecostCVs Then
                                grouptype = Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint
                            End If
                            If WkspGroups(GroupIndex).GroupType = grouptype Then
                                NextColumn += 1
                                .MergeCol(NextColumn) = True
                                .TextMatrix(2, NextColumn) = WkspGroups(GroupIndex).GroupName
                                .ColData(NextColumn) = GroupIndex ' store the group index - not column index
                            End If
                        Next
                    End If
                ' Junctions and any other kind get no group header columns.
                Case sizecostTypeEnum.sizecostJcts
                Case Else
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Builds an array of object indices in display order, used from index 1 upward; index 0
    ''' carries no ordering meaning. TempInt is passed by reference straight into FillPipeArray or
    ''' FillJctArray, so whatever those set is returned to the caller. For a kind with no matching
    ''' branch, the zero-filled array is returned unchanged.
    ''' </summary>
    Private Function GetSortedObjectList(ByRef TempInt As Integer) As Integer()
        ' The array is sized by MaxPipeIndex for pipes and by MaxJctIndex for every junction-based
        ' kind, so slots 1 to the maximum index can hold one entry per object.
        Dim RetList(If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes, MaxPipeIndex, MaxJctIndex)) As Integer
        Dim ListIndex As Integer
        Dim grp As Integer
        Dim PipeIdx As Integer
        Dim ObjIdx As Integer
        Dim ListCount As Integer

        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                ReDim RetList(MaxPipeIndex)
                ' A number sort uses FillPipeArray's order as it stands when ascending. When
                ' descending, that order is copied in reverse.
                If sortType = sortTypeEnum.sortTypeNumber Then
                    If SortAscending = True Then
                        FillPipeArray(ObjSelectEnum.ObjSelectAll, RetList, TempInt, True, -1)
                    Else
                        Dim TempList() As Integer
                        ReDim TempList(MaxPipeIndex)
                        FillPipeArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1)
                        Dim count As Integer = TempList.Length - 1
                        ' The reverse copy maps TempList(i) to RetList(Length - i). With
                        ' MaxPipeIndex = 3, TempList slots 1..3 holding a, b, c give RetList slots
                        ' 1..3 holding c, b, a.
                        For i As Integer = count To 1 Step -1
                            RetList(TempList.Length - i) = TempList(i)
                        Next
                    End If
                ElseIf sortType = sortTypeEnum.sortTypeSingleGroup And SortColumn > 0 Then
                    Dim TempList(MaxPipeIndex) As Integer
                    Dim ListCol As New Collections.Generic.List(Of Integer)
                    FillPipeArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1)
                    'First copy the pipes from that group
                    Dim grpIdx As Integer = -1
                    ' ListCount is the next free slot in RetList. The chosen group's pipes fill
                    ' slots 1 to n, so ListCount ends at n + 1 before the other groups are
                    ' appended.
                    ListCount = 1
                    For grp = 1 To WkspGroups.NumGroups
                        ' The group is matched by name against sortedGroup, and only the first
                        ' WkspGroups entry with that name is used, whatever its type.
                        If WkspGroups(grp).GroupName = sortedGroup Then
                            grpIdx = grp
                            For PipeIdx = 1 To WkspGroups(grp).NumPipes
                                ListCol.Add(WkspGroups(grp).PipeIndex(PipeIdx))
                                RetList(PipeIdx) = WkspGroups(grp).PipeIndex(PipeIdx)
                                ListCount += 1
                            Next
                            Exit For
                        End If
                    Next

                    'If the group was not found return nothing
                    If grpIdx = -1 Then
                        ' Leaving here without a Return makes the function return Nothing, so
                        ' callers must allow for a missing array when the named group is gone.
                        Exit Function
                    Else
                        'If the group was found - then go through the groups that this group will cause pipes to be in 
                        'like followers for a common size group.
                        For groupIndex As Integer = grpIdx + 1 To WkspGroups.NumGroups
                            ' After the chosen group, the order continues with the common size
                            ' groups that follow it in WkspGroups, then wraps around to those
                            ' before it. This makes the order cyclic, starting at the selected
                            ' group.
                            If WkspGroups(groupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                                Dim NumPipes As Integer = WkspGroups(groupIndex).NumPipes
                                For PipeInd As Integer = 1 To NumPipes
                                    ListCol.Add(ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd))
                                    RetList(ListCount) = ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd)
                                    ListCount += 1
                                Next
                            End If
                        Next

                        'Now add the pipes before this group
                        For groupIndex As Integer = 1 To grpIdx - 1
                            If WkspGroups(groupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                                Dim NumPipes As Integer = WkspGroups(groupIndex).NumPipes
                                For PipeInd As Integer = 1 To NumPipes
                                    ListCol.Add(ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd))
                                    RetList(ListCount) = ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd)
                                    ListCount += 1
                                Next
                            End If
                        Next

                        'Now add the remaining pipes which are not in the selected group
                        For ListIndex = 1 To TempList.Length - 1
                            ' ListCol keeps every pipe already placed. Pipes that are in no common
                            ' size group, or only in other group types, are appended in
                            ' FillPipeArray order.
                            If ListCol.Contains(TempList(ListIndex)) = False Then
                                RetList(ListCount) = TempList(ListIndex)
                                ListCount += 1
                            End If
                        Next

                        'If this is an descending sort reverse the order of the array
                        If SortAscending = False Then
                            ' Reversing the whole array moves the unused slot 0 to the end. The
                            ' loop below then shifts everything up by one, so slots
                            ' 1..MaxPipeIndex hold the reversed order. For example, [_, a, b, c]
                            ' becomes [c, c, b, a], where slot 0 is ignored.
                            Array.Reverse(RetList)
                            For i As Integer = RetList.Length - 2 To 0 Step -1
                                RetList(i + 1) = RetList(i)
                            Next
                        End If
                    End If
                ElseIf sortType = sortTypeEnum.sortTypeNotInGroup Then
                    ' In the not-in-group sort, an ascending sort lists ungrouped pipes first and
                    ' common-size-grouped pipes second, both in FillPipeArray order. A descending
                    ' sort swaps the two blocks and keeps order within each.
                    Dim TempList(MaxPipeIndex) As Integer
                    Dim ListCol As New Collections.Generic.List(Of Integer)
                    ListCount = 1
                    FillPipeArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1)
                    'First add pipes in common size groups to a indexed listcollection
                    For groupIndex As Integer = 1 To WkspGroups.NumGroups
                        If WkspGroups(groupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                            Dim NumPipes As Integer = WkspGroups(groupIndex).NumPipes
                            For PipeInd As Integer = 1 To NumPipes
                                ListCol.Add(ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd))
                            Next
                        End If
                    Next
                    'Now go through the list of all pipes and if the pipe is not in the listcollection
                    'then add it to to the return list
                    For ListIndex = 1 To TempList.Length - 1
                        ' The XOR-like test selects ungrouped pipes on ascending passes and
                        ' grouped pipes on descending passes, so the second loop picks exactly the
                        ' pipes the first one skipped.
                        If (SortAscending = True And ListCol.Contains(TempList(ListIndex)) = False) Or (SortAscending = False And ListCol.Contains(TempList(ListIndex)) = True) Then
                            RetList(ListCount) = TempList(ListIndex)
                            ListCount += 1
                        End If
                    Next
                    'Now add all the pipes in common size groups
                    For ListIndex = 1 To TempList.Length - 1
                        If (SortAscending = True And ListCol.Contains(TempList(ListIndex)) = True) Or (SortAscending = False And ListCol.Contains(TempList(ListIndex)) = False) Then
                            RetList(ListCount) = TempList(ListIndex)
                            ListCount += 1
                        End If
                    Next
                ElseIf sortType = sortTypeEnum.sortTypeAllGroupsExcludeNotInGroup Then
                    Dim TempList(MaxPipeIndex) As Integer
                    Dim ListCol As New Collections.Generic.List(Of Integer)
                    ListCount = 1
                    ' Here grouped pipes come first, listed group by group in WkspGroups order.
                    ' All other pipes follow in FillPipeArray order.
                    FillPipeArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1)
                    'Add all the pipes to a collection which are in a group
                    For groupIndex As Integer = 1 To WkspGroups.NumGroups
                        If WkspGroups(groupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                            Dim NumPipes As Integer = WkspGroups(groupIndex).NumPipes
                            For PipeInd As Integer = 1 To NumPipes
                                ListCol.Add(ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd))
                                ' Grouped pipes are written straight into RetList, so after this
                                ' loop slots 1 to ListCount - 1 hold them and later slots are
                                ' still empty.
                                RetList(ListCount) = ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd)
                                ListCount += 1
                            Next
                        End If
                    Next
                    ' When descending, only the grouped block is reversed; the ungrouped pipes
                    ' appended afterwards stay ascending.
                    If SortAscending = False Then
                        'Reverse the array
                        Array.Reverse(RetList)
                        'Reverse the order of the pipes in groups
                        If (MaxPipeIndex - ListCount) = -1 Then
                            ' ListCount = MaxPipeIndex + 1 means the grouped block fills every
                            ' slot. The simple shift up by one then restores 1-based order, as in
                            ' the other descending branches.
                            For i As Integer = RetList.Length - 2 To 0 Step -1
                                RetList(i + 1) = RetList(i)
                            Next
                        Else
                            ' Otherwise, after the reverse the grouped block sits at the tail, and
                            ' shifting left by d = MaxPipeIndex - ListCount moves it back to slot
                            ' 1. With MaxPipeIndex = 5 and grouped pipes a, b (ListCount = 3), the
                            ' reverse gives b, a in slots 3 and 4, and d = 2 moves them to slots 1
                            ' and 2.
                            For i As Integer = 1 To RetList.Length - (MaxPipeIndex - ListCount) - 1
                                RetList(i) = RetList(i + (MaxPipeIndex - ListCount))
                            Next
                        End If

                    End If
                    'Now add the pipes which are not in any common size group
                    For ListIndex = 1 To TempList.Length - 1
                        ' The ungrouped pipes then overwrite the slots from ListCount on,
                        ' replacing whatever the shift left there.
                        If ListCol.Contains(TempList(ListIndex)) = False Then
                            RetList(ListCount) = TempList(ListIndex)
                            ListCount += 1
                        End If
                    Next
                ElseIf sortType = sortTypeEnum.sortTypeAllGroupsIncludeNotInGroup Then
                    ' This sort puts ungrouped pipes first, then grouped pipes group by group.
                    ' Descending reverses the whole sequence, so grouped pipes lead in reverse
                    ' group order.
                    Dim TempList(MaxPipeIndex) As Integer
                    Dim ListCol As New Collections.Generic.List(Of Integer)
                    ListCount = 1
                    FillPipeArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1)
                    'Add all the pipes to a collection which are in a group
                    For groupIndex As Integer = 1 To WkspGroups.NumGroups
                        If WkspGroups(groupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                            Dim NumPipes As Integer = WkspGroups(groupIndex).NumPipes
                            For PipeInd As Integer = 1 To NumPipes
                                ListCol.Add(ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd))
                            Next
                        End If
                    Next
                    'Now add the pipes which are not in any common size group
                    For ListIndex = 1 To TempList.Length - 1
                        If ListCol.Contains(TempList(ListIndex)) = False Then
                            RetList(ListCount) = TempList(ListIndex)
                            ListCount += 1
                        End If
                    Next
                    'Now add all the pipes in common size groups
                    For groupIndex As Integer = 1 To WkspGroups.NumGroups
                        If WkspGroups(groupIndex).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                            Dim NumPipes As Integer = WkspGroups(groupIndex).NumPipes
                            For PipeInd As Integer = 1 To NumPipes
                                ' A pipe that belongs to more than one common size group is
                                ' written once per group here, because this loop does not check
                                ' ListCol.
                                RetList(ListCount) = ComponentData.WkspGroups(groupIndex).PipeIndex(PipeInd)
                                ListCount += 1
                            Next
                        End If
                    Next
                    'if this is a descending sort then reverse the order
                    If SortAscending = False Then
                        ' Same reverse-then-shift-up step as in the single-group sort, which
                        ' restores slot-1-based order.
                        Array.Reverse(RetList)
                        For i As Integer = RetList.Length - 2 To 0 Step -1
                            RetList(i + 1) = RetList(i)
                        Next
                    End If
                Else
                    ' Any other pipe sort type uses FillPipeArray's order unchanged, and the sort
                    ' direction is not applied.
                    FillPipeArray(ObjSelectEnum.ObjSelectAll, RetList, TempInt, True, -1)
                End If
            ' Pumps and control valves have a single sort key, so only the direction matters.
            ' FillJctArray is filtered by junction type, and the reverse copy maps TempList(i) to
            ' RetList(Length - i) as in the pipe number sort.
            Case sizecostTypeEnum.sizecostPumps
                If SortAscending = True Then
                    FillJctArray(ObjSelectEnum.ObjSelectAll, RetList, TempInt, True, -1, JunctionTypeEnum.PUMP)
                Else
                    Dim TempList(MaxJctIndex) As Integer
                    FillJctArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1, JunctionTypeEnum.PUMP)
                    Dim count As Integer = TempList.Length - 1
                    For i As Integer = count To 1 Step -1
                        RetList(TempList.Length - i) = TempList(i)
                    Next

                End If
            Case sizecostTypeEnum.sizecostCVs
                If SortAscending = True Then
                    FillJctArray(ObjSelectEnum.ObjSelectAll, RetList, TempInt, True, -1, JunctionTypeEnum.CONTROL_VALVE)
                Else
                    Dim TempList(MaxJctIndex) As Integer
                    FillJctArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1, JunctionTypeEnum.CONTROL_VALVE)
                    Dim count As Integer = TempList.Length - 1
                    For i As Integer = count To 1 Step -1
                        RetList(TempList.Length - i) = TempList(i)
                    Next
                End If
            Case sizecostTypeEnum.sizecostJcts
                ' General junctions are read from a list of every junction type, filtered by
                ' FillJctArray's type argument of 0. Control valves, pumps, volume balances and
                ' weirs are left out because they do not belong in this grid.
                Dim AscLowJct As Integer = 1
                Dim AscHighJct As Integer = MaxJctIndex
                Dim ReturnIdx As Integer = 1
                ReDim RetList(MaxJctIndex)
                Dim JctIdx As Integer
                Dim TempList(MaxJctIndex) As Integer
                ' TempList is read for slots 1 to MaxJctIndex and each value is used to index
                ' JctObj, so FillJctArray is relied on to put a usable junction index in every one
                ' of those slots.
                FillJctArray(ObjSelectEnum.ObjSelectAll, TempList, TempInt, True, -1, 0)
                If sortType = sortTypeEnum.sortTypeNumber Then
                    For ObjectIndex As Integer = AscLowJct To AscHighJct
                        JctIdx = TempList(ObjectIndex)
                        Select Case JctObj(JctIdx).JctType
                            'Skip these junction types
                            Case JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.PUMP, JunctionTypeEnum.VOLUME_BALANCE, JunctionTypeEnum.WEIR
                            Case Else
                                RetList(ReturnIdx) = JctIdx
                                ReturnIdx = ReturnIdx + 1
                        End Select
                    Next
                    ' ReDim Preserve trims RetList to the kept junctions. With 10 junctions of
                    ' which 3 are skipped, ReturnIdx ends at 8 and the array keeps slots 0..7.
                    ReDim Preserve RetList(ReturnIdx - 1)

                    If SortAscending = False Then
                        ' The reverse and shift-up act on the trimmed array, so the descending
                        ' list has exactly the kept junctions in slots 1..ReturnIdx - 1.
                        Array.Reverse(RetList)
                        For i As Integer = RetList.Length - 2 To 0 Step -1
                            RetList(i + 1) = RetList(i)
                        Next
                    End If
                ElseIf sortType = sortTypeEnum.sortTypeJctType Then
                    ' SortedList orders by its key, so junction types are visited alphabetically
                    ' by JunctionTypeText. SortedList.Add throws on a duplicate key, so type texts
                    ' of the included types must be distinct.
                    Dim JctTypeList As New SortedList
                    For jctTypeindex As Integer = 1 To 29
                        If IsJctTypeValidForApp(jctTypeindex) And ComponentData.NumberOfComponentTypes(jctTypeindex) > 0 Then
                            ' Only types 1 to 29 are checked, and a type is added only when it is
                            ' valid for the application and at least one component of that type
                            ' exists. Types with no junctions therefore never get a pass.
                            JctTypeList.Add(JunctionTypeText(jctTypeindex), jctTypeindex)
                        End If
                    Next

                    ' GetValueList(i) returns the type number at the i-th alphabetical position.
                    ' Skipped types are tested here by value, the same four excluded from the
                    ' number sort.
                    For jctTypeindex As Integer = 0 To JctTypeList.Count - 1
                        'Skip these junction types
                        If JctTypeList.GetValueList(jctTypeindex) = JunctionTypeEnum.CONTROL_VALVE _
                           OrElse JctTypeList.GetValueList(jctTypeindex) = JunctionTypeEnum.PUMP _
                           OrElse JctTypeList.GetValueList(jctTypeindex) = JunctionTypeEnum.VOLUME_BALANCE _
                           OrElse JctTypeList.GetValueList(jctTypeindex) = JunctionTypeEnum.WEIR Then
                            Continue For
                        End If

                        ' For each type, every junction is scanned and the matching ones are
                        ' appended. Within a type, junctions keep FillJctArray's order.
                        For JctObjIndex As Integer = AscLowJct To AscHighJct
                            JctIdx = TempList(JctObjIndex)
                            If JctObj(JctIdx).JctType = JctTypeList.GetValueList(jctTypeindex) Then
                                RetList(ReturnIdx) = JctIdx
                                ReturnIdx = ReturnIdx + 1
                            End If
                        Next
                    Next
                    ' As in the number sort, the array is trimmed to the appended junctions before
                    ' any reversal.
                    ReDim Preserve RetList(ReturnIdx - 1)

                    ' Descending reverses the whole list, so both the alphabetical type order and
                    ' the order within each type are flipped.
                    If SortAscending = False Then
                        Array.Reverse(RetList)
                        For i As Integer = RetList.Length - 2 To 0 Step -1
                            RetList(i + 1) = RetList(i)
                        Next
                    End If
                End If

            ' Any other kind returns the zero-filled array sized by MaxJctIndex.
            Case Else
        End Select

        ' Callers get the array with slot 0 unused. For pipe sorts that do not trim, slots past
        ' the last written entry stay 0.
        Return RetList
    End Function
#End Region

End Class
