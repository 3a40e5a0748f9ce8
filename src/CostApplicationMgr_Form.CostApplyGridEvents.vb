Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CostApplicationMgr_Form
    Inherits System.Windows.Forms.Form

    'Used to keep track of cell on focus. Used to return focus to this
    'cell after a dialog box is closed.

    ''' <summary>
    ''' Writes an edited cell back to the pipe, range set or junction the row belongs to. The Click
    ''' handler also calls this directly with the clicked cell to apply option changes.
    ''' </summary>
    Private Sub GRD_CostApply_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CostApply.AfterEdit

        ' In EXE_Mode any run-time error skips to the next statement instead of stopping the
        ' handler.
        If EXE_Mode Then On Error Resume Next

        'Clear these variables as the cell looses focus (set the next time the cell gets focus)
        RowOnFocus = 0
        ColOnFocus = 0

        Dim GridRow As Integer
        Dim CellType As celltypeEnum
        Dim Category As catEnum
        Dim itemstring As String
        Dim obj As Integer
        Dim ObjIndex As Integer
        Dim PriorCostGrp As String
        Dim NewCostGrp As String
        Dim GrpChange As CstGrpChngEnum
        Dim tempValue As Single
        Dim result As System.Windows.Forms.DialogResult
        Dim piperange As Boolean
        Dim Msg As String

        With GRD_CostApply
            'Get scenario number and object index along with category and item string
            'from the Row data in column zero.
            If e.Col <> 0 Then
                ' Column zero holds no editable data, so only other columns are processed. The row
                ' ID string in RowData carries object type, index, category and item string.
                obj = GetPipeOrJctTypeFromID(CStr(.RowData(e.Row)))
                ObjIndex = GetObjIndexFromID(CStr(.RowData(e.Row)))
                Category = GetCategoryFromID(CStr(.RowData(e.Row)))
                itemstring = GetItemStringFromID(CStr(.RowData(e.Row)))
            Else
                Exit Sub
            End If

            'Grab the cell type
            CellType = CommonControls.GetGridCellDataInteger(GRD_CostApply, e.Row, e.Col)

            ' Each category maps to one group of rows. The item string says which setting within
            ' that group the row edits.
            Select Case Category
                Case catEnum.catCostDBs
                    Select Case itemstring
                        ' The category heading row carries no setting to store.
                        Case "None"
                            'Don't care what happens here
                        Case "A"
                            ' obj 0 is a pipe, -1 is a pipe size range set and anything else is a
                            ' junction. ObjIndex indexes the matching array.
                            If obj = 0 Then
                                PipeObj(ObjIndex).ClearAllCostDBs()
                                ' "%ALL%" is stored as the single entry to mean every database
                                ' applies. It is later detected by checking entry 1.
                                PipeObj(ObjIndex).AddCostDB("%ALL%")
                            ElseIf obj = -1 Then
                                ClearAllRangeSetCostDBs(ObjIndex)
                                AddRangeSetCostDB(ObjIndex, "%ALL%")
                            Else
                                JctObj(ObjIndex).ClearAllCostDBs(False)
                                JctObj(ObjIndex).AddCostDB("%ALL%", False)
                            End If
                        Case "S"
                            'Note that when setting for single applications, start at the top and
                            'add the cost databases in order.
                            If obj = 0 Then
                                PipeObj(ObjIndex).ClearAllCostDBs()
                                ' Rows directly below the "S" row are read top-down until the
                                ' first row that is not a database description. The databases are
                                ' added in grid order, so the description rows must sit together
                                ' right under the option row.
                                For GridRow = e.Row + 1 To .Rows - 1
                                    Select Case CommonControls.GetGridCellDataInteger(GRD_CostApply, GridRow, e.Col)
                                        Case celltypeEnum.celltypeDBDesc    'not an indicator in next column
                                            If .Cell(CellPropertySettings.flexcpChecked, GridRow, e.Col) = CellCheckedSettings.flexChecked Then
                                                'Add database.
                                                PipeObj(ObjIndex).AddCostDB(.TextMatrix(GridRow, e.Col).Trim())
                                            End If
                                        Case Else
                                            Exit For    'escape from loop, we are done with this scenario
                                    End Select
                                Next GridRow
                            ElseIf obj = -1 Then
                                ClearAllRangeSetCostDBs(ObjIndex)
                                For GridRow = e.Row + 1 To .Rows - 1
                                    Select Case CommonControls.GetGridCellDataInteger(GRD_CostApply, GridRow, e.Col)
                                        Case celltypeEnum.celltypeDBDesc    'not an indicator in next column
                                            If .Cell(CellPropertySettings.flexcpChecked, GridRow, e.Col) = CellCheckedSettings.flexChecked Then
                                                'Add database.
                                                AddRangeSetCostDB(ObjIndex, .TextMatrix(GridRow, e.Col).Trim())
                                            End If
                                        Case Else
                                            Exit For    'escape from loop, we are done with this scenario
                                    End Select
                                Next GridRow
                            Else
                                ' The False argument selects the cost database list. The energy
                                ' category passes True for the same calls.
                                Call JctObj(ObjIndex).ClearAllCostDBs(False) 'clear cost DBs for these DONT DEL CO STACKS
                                For GridRow = e.Row + 1 To .Rows - 1
                                    Select Case CommonControls.GetGridCellDataInteger(GRD_CostApply, GridRow, e.Col)
                                        Case celltypeEnum.celltypeDBDesc    'not an indicator in next column
                                            If .Cell(CellPropertySettings.flexcpChecked, GridRow, e.Col) = CellCheckedSettings.flexChecked Then
                                                'Add database.
                                                Call JctObj(ObjIndex).AddCostDB(.TextMatrix(GridRow, e.Col).Trim(), False)
                                            End If
                                        Case Else
                                            Exit For    'escape from loop, we are done with this scenario
                                    End Select
                                Next GridRow
                            End If
                        Case Else
                            'A specific cost DB was selected or de-selected.
                            If obj = 0 Then
                                ' While the first entry is "%ALL%", the object is on the All
                                ' option and single checkbox changes are ignored. They only take
                                ' effect once the Select option has rebuilt the list.
                                If PipeObj(ObjIndex).CostDBDesc(1) <> "%ALL%" Then
                                    'For individual cost DB selections, it is possible that all DBs
                                    'are removed so NO cost database will be assigned.
                                    If .Cell(CellPropertySettings.flexcpChecked, e.Row, e.Col) = CellCheckedSettings.flexChecked Then
                                        'Add database.
                                        PipeObj(ObjIndex).AddCostDB(.TextMatrix(e.Row, e.Col).Trim())
                                    Else
                                        'Remove the database
                                        PipeObj(ObjIndex).RemoveCostDB(.TextMatrix(e.Row, e.Col).Trim())
                                    End If
                                End If
                            ElseIf obj = -1 Then
                                piperange = False  'assume not set
                                ' A range set with no databases counts as individually selected.
                                ' Testing the count first also means CostDBDesc(1) is only read
                                ' when at least one entry exists.
                                If PipeSizeRange(ObjIndex).NumCostDBsUsed = 0 Then
                                    piperange = True
                                ElseIf PipeSizeRange(ObjIndex).CostDBDesc(1) <> "%ALL%" Then
                                    piperange = True
                                End If
                                If piperange Then
                                    If .Cell(CellPropertySettings.flexcpChecked, e.Row, e.Col) = CellCheckedSettings.flexChecked Then
                                        AddRangeSetCostDB(ObjIndex, .TextMatrix(e.Row, e.Col).Trim())
                                    Else
                                        RemoveRangeSetCostDB(ObjIndex, .TextMatrix(e.Row, e.Col).Trim())
                                    End If
                                End If
                            Else
                                If JctObj(ObjIndex).CostDBDesc(1) <> "%ALL%" Then
                                    If .Cell(CellPropertySettings.flexcpChecked, e.Row, e.Col) = CellCheckedSettings.flexChecked Then
                                        'Add database.
                                        Call JctObj(ObjIndex).AddCostDB(.TextMatrix(e.Row, e.Col).Trim(), False)   'DONT DEL CO STACKS
                                    Else
                                        'Remove the database
                                        Call JctObj(ObjIndex).RemoveCostDB(.TextMatrix(e.Row, e.Col).Trim(), False)  'DONT DEL CO STACKS
                                    End If
                                End If
                            End If
                    End Select
                Case catEnum.catEnergyCostDBs
                    Select Case itemstring
                        Case "None"
                            'Don't care what happens here
                        Case "A"
                            ' Energy cost databases apply only to junction rows (obj > 0). Pipe
                            ' and range set rows in this category change nothing.
                            If obj > 0 Then
                                'Set to all pump energy costs.
                                JctObj(ObjIndex).ClearAllCostDBs(True)
                                JctObj(ObjIndex).AddCostDB("%ALL%", True)
                            End If
                        Case "S"
                            'Note that when setting for single applications, start at the top and
                            'add the cost databases in order.
                            If obj > 0 Then
                                Call JctObj(ObjIndex).ClearAllCostDBs(True)
                                For GridRow = e.Row + 1 To .Rows - 1
                                    Select Case CommonControls.GetGridCellDataInteger(GRD_CostApply, GridRow, e.Col)
                                        Case celltypeEnum.celltypeDBDesc    'not an indicator in next column
                                            If .Cell(CellPropertySettings.flexcpChecked, GridRow, e.Col) = CellCheckedSettings.flexChecked Then
                                                'Add database.
                                                Call JctObj(ObjIndex).AddCostDB(.TextMatrix(GridRow, e.Col).Trim(), True)
                                            End If
                                        Case Else
                                            Exit For    'escape from loop, we are done with this scenario
                                    End Select
                                Next GridRow
                            End If
                        Case Else
                            'A specific cost DB was selected or de-selected.
                            If obj > 0 Then
                                ' This checks the energy list for "%ALL%", not the cost list, so
                                ' the two All settings are independent.
                                If JctObj(ObjIndex).EnergyCostDBDesc(1) <> "%ALL%" Then
                                    'For individual cost DB selections, it is possible that all DBs
                                    'are removed so NO cost database will be assigned.
                                    If .Cell(CellPropertySettings.flexcpChecked, e.Row, e.Col) = CellCheckedSettings.flexChecked Then
                                        'Add database.
                                        Call JctObj(ObjIndex).AddCostDB(.TextMatrix(e.Row, e.Col).Trim(), True)
                                    Else
                                        'Remove the database
                                        Call JctObj(ObjIndex).RemoveCostDB(.TextMatrix(e.Row, e.Col).Trim(), True)
                                    End If
                                End If
                            End If
                    End Select
                Case catEnum.catMultipliers
                    Select Case itemstring
                        Case "None"
                        Case "U"
                            If obj = 0 Then
                                ' The units text is stored as typed or as picked from the unit
                                ' list.
                                PipeObj(ObjIndex).CostMultUnits = .TextMatrix(e.Row, e.Col)
                            Else
                                JctObj(ObjIndex).CostMultUnits = .TextMatrix(e.Row, e.Col)
                            End If
                        Case Else
                            'This is a multiplier value change.
                            If obj = 0 Then
                                ' itemstring is the multiplier index, read as an integer, and the
                                ' cell text is read as the multiplier value.
                                Call PipeObj(ObjIndex).SetCostMult(CommonNumbers.CInteger(itemstring, False), CommonNumbers.CSingle(.TextMatrix(e.Row, e.Col), False, False))
                            Else
                                Call JctObj(ObjIndex).SetCostMult(CommonNumbers.CInteger(itemstring, False), CommonNumbers.CSingle(.TextMatrix(e.Row, e.Col), False, False))
                            End If
                    End Select
                Case catEnum.catMaxCostGroups
                    Select Case itemstring
                        Case "None"
                        Case Else
                            'This is a max cost group change.  itemstring denotes material, install, or maint (1,2 or 3)
                            If obj > 0 Then
                                'Check to see if other junctions of same type in this group should also be changed.
                                PriorCostGrp = JctObj(ObjIndex).GetMaxCostGroup(CommonNumbers.CInteger(itemstring, False))
                                ' The prior group has to be read before SetMaxCostGroup overwrites
                                ' it, because both old and new names are passed to
                                ' CheckJctsInMaxCostGroup.
                                NewCostGrp = .TextMatrix(e.Row, e.Col).Trim
                                Call JctObj(ObjIndex).SetMaxCostGroup(CInt(itemstring), NewCostGrp)
                                If ObjIndex <> 0 Then
                                    'Do not need to check for the wksp object (ObjIndex = 0).  Count could
                                    'be large in this case and will always return False in CheckJctsInCostGroup.
                                    GrpChange = CheckJctsInMaxCostGroup(ObjIndex, CInt(itemstring), PriorCostGrp, NewCostGrp, False)
                                    ' A result above zero means other junctions share the prior
                                    ' group, and only then is the user prompted.
                                    If GrpChange > 0 Then
                                        ' The prompt names the junction type from obj so the user
                                        ' knows which junctions would follow the change.
                                        Msg = "Do you want all other " & CommonStrings.ToLowerAFT(ComponentData.JunctionTypeText(obj)) & " in the group to be included in the new Maximum Cost Group settings?"
                                        result = ShowMessage(Msg, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                                        If result = DialogResult.Yes Then
                                            GrpChange = CheckJctsInMaxCostGroup(ObjIndex, CInt(itemstring), PriorCostGrp, NewCostGrp, True)
                                            ' The group info for this cost type (1, 2 or 3) is
                                            ' refreshed only when other junctions were changed.
                                            Call UpdateMaxCostGroupInfo(CInt(itemstring))
                                        End If
                                    End If
                                End If
                            End If
                    End Select
                Case catEnum.catService
                    Select Case itemstring
                        Case "None"
                        Case "U"
                            If obj = 0 Then
                                PipeObj(ObjIndex).ServiceUnits = .TextMatrix(e.Row, e.Col)
                            Else
                                JctObj(ObjIndex).ServiceUnits = .TextMatrix(e.Row, e.Col)
                            End If
                        Case "S"
                            ' An empty cell and a value of zero are both stored as -9999, so zero
                            ' cannot be kept as a real start time. For example "0" and "" both
                            ' give -9999, while "2.5" gives 2.5.
                            If String.IsNullOrEmpty(.TextMatrix(e.Row, e.Col)) Then
                                tempValue = -9999
                            Else
                                tempValue = CommonNumbers.CSingle(.TextMatrix(e.Row, e.Col), False, False)
                                If tempValue = 0 Then tempValue = -9999
                            End If
                            If obj = 0 Then
                                PipeObj(ObjIndex).ServiceStart = tempValue
                            Else
                                JctObj(ObjIndex).ServiceStart = tempValue
                            End If
                        Case "E"
                            ' The end time follows the same rule as the start: empty or zero input
                            ' is stored as -9999, so both read back the same.
                            If String.IsNullOrEmpty(.TextMatrix(e.Row, e.Col)) Then
                                tempValue = -9999
                            Else
                                tempValue = CommonNumbers.CSingle(.TextMatrix(e.Row, e.Col), False, False)
                                If tempValue = 0 Then tempValue = -9999
                            End If
                            If obj = 0 Then
                                PipeObj(ObjIndex).ServiceEnd = tempValue
                            Else
                                JctObj(ObjIndex).ServiceEnd = tempValue
                            End If
                    End Select
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Decides which cells may be edited and loads the drop-down list for drop-down cells before
    ''' editing starts.
    ''' </summary>
    Private Sub GRD_CostApply_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CostApply.BeforeEdit
        If EXE_Mode Then On Error Resume Next

        Dim Category As catEnum
        Dim ObjType As Integer
        Dim ObjIndex As Integer
        Dim itemstring As String

        With GRD_CostApply
            ' The combo list is cleared first so a list set for an earlier cell never carries
            ' over. Only drop-down cells set a new one below.
            .ComboList = ""
            'Set the option image selected state to match the grid cell value
            SetOptionCaptions()
            If e.Col <> 0 Then
                'Do not allow editing of first column
            Else
                ' Column zero carries the row ID, so editing it is always cancelled.
                e.Cancel = True
                Exit Sub
            End If
            Select Case CommonControls.GetGridCellDataInteger(GRD_CostApply, e.Row, e.Col)
                ' Option cells and empty cells cannot be edited in place. Option changes are made
                ' through the Click handler instead.
                Case celltypeEnum.celltypeNone
                    e.Cancel = True
                Case celltypeEnum.celltypeDBAll_True
                    e.Cancel = True
                Case celltypeEnum.celltypeDBAll_False
                    e.Cancel = True
                Case celltypeEnum.celltypeDBSelect_True
                    e.Cancel = True
                Case celltypeEnum.celltypeDBSelect_False
                    e.Cancel = True
                Case celltypeEnum.celltypeDBDesc
                    'Do nothing
                Case celltypeEnum.celltypeMult
                    'Do nothing
                Case celltypeEnum.celltypeStartStop
                    'Do nothing - called to set data from click event
                Case celltypeEnum.celltypeDropDown
                    'Determine column from category name in first col
                    Category = GetCategoryFromID(CStr(.RowData(e.Row)))
                    Select Case Category
                        Case catEnum.catMultipliers
                            'Columns to accept numbers and text are next to each other - no need to check column
                            'Only cost multiplier on this is unit conversion.
                            .ComboList = GetGridComboUnitString(22, False)
                        Case catEnum.catService
                            'Columns to accept numbers and text are next to each other - no need to check column
                            'Selected from combo list of standard units
                            .ComboList = GetGridComboUnitString(35, False)
                        Case catEnum.catMaxCostGroups
                            'Set valid group list for cell
                            ObjType = GetPipeOrJctTypeFromID(CStr(.RowData(e.Row)))
                            ObjIndex = GetObjIndexFromID(CStr(.RowData(e.Row)))
                            itemstring = GetItemStringFromID(CStr(.RowData(e.Row)))
                            ' Only junction rows get a group list. Type 17 uses the pump group
                            ' types and type 9 the CV group types, so any other type keeps the
                            ' empty list.
                            If ObjType > 0 And ObjIndex >= 0 Then
                                Select Case ObjType
                                    Case 17
                                        ' Item "1", "2" or "3" picks the material, install or
                                        ' maintenance group type, matching the numbering used in
                                        ' AfterEdit.
                                        Select Case itemstring
                                            Case "1"
                                                .ComboList = ComponentData.WkspGroups.GetGroupComboString(ComponentData.objtypesEnum.objtypeJct, _
                                                    JctObj(ObjIndex).Number, _
                                                    ObjType, _
                                                    True, _
                                                    Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                                            Case "2"
                                                .ComboList = ComponentData.WkspGroups.GetGroupComboString(ComponentData.objtypesEnum.objtypeJct, _
                                                    JctObj(ObjIndex).Number, _
                                                    ObjType, _
                                                    True, _
                                                    Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                                            Case "3"
                                                .ComboList = ComponentData.WkspGroups.GetGroupComboString(ComponentData.objtypesEnum.objtypeJct, _
                                                    JctObj(ObjIndex).Number, _
                                                    ObjType, _
                                                    True, _
                                                    Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
                                        End Select
                                    Case 9
                                        Select Case itemstring
                                            Case "1"
                                                .ComboList = ComponentData.WkspGroups.GetGroupComboString(ComponentData.objtypesEnum.objtypeJct, _
                                                    JctObj(ObjIndex).Number, _
                                                    ObjType, _
                                                    True, _
                                                    Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
                                            Case "2"
                                                .ComboList = ComponentData.WkspGroups.GetGroupComboString(ComponentData.objtypesEnum.objtypeJct, _
                                                    JctObj(ObjIndex).Number, _
                                                    ObjType, _
                                                    True, _
                                                    Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall)
                                            Case "3"
                                                .ComboList = ComponentData.WkspGroups.GetGroupComboString(ComponentData.objtypesEnum.objtypeJct, _
                                                    JctObj(ObjIndex).Number, _
                                                    ObjType, _
                                                    True, _
                                                    Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint)
                                        End Select
                                End Select
                            End If
                    End Select
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Handles clicks on the All and Select option pictures. These live in column 1, with the All
    ''' row directly above its Select row.
    ''' </summary>
    Private Sub GRD_CostApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRD_CostApply.Click
        If EXE_Mode Then On Error Resume Next

        Dim row As Integer

        With GRD_CostApply
            row = .Row
            Select Case CommonControls.GetGridCellDataInteger(GRD_CostApply, row, .Col)
                ' A click on an option that is already selected does nothing.
                Case celltypeEnum.celltypeDBAll_True
                    'Do nothing - no button
                Case celltypeEnum.celltypeDBAll_False
                    'This is a click on the ALL option (false).
                    'Set this one to true and set false on prior select field in next row.
                    .Cell(CellPropertySettings.flexcpPicture, row, 1) = IMG_OptSelected.Image
                    CommonControls.SetGridCellDataInteger(GRD_CostApply, celltypeEnum.celltypeDBAll_True, row, 1)
                    'Need to set the next row to unselected.
                    .Cell(CellPropertySettings.flexcpPicture, row + 1, 1) = IMG_OptUnSelected.Image
                    CommonControls.SetGridCellDataInteger(GRD_CostApply, celltypeEnum.celltypeDBSelect_False, row + 1, 1)

                    .Cell(CellPropertySettings.flexcpPicture, row + 1, 1) = IMG_OptUnSelected.Image

                    'Call the afteredit routine with the click cell
                    Call GRD_CostApply_AfterEdit(GRD_CostApply, _
                        New C1.Win.C1FlexGrid.RowColEventArgs(row, .Col))

                Case celltypeEnum.celltypeDBSelect_True
                    'Do nothing - no button
                Case celltypeEnum.celltypeDBSelect_False
                    'This is a click on the SELECT option (false). 
                    'Set this one to true and set false on prior select field in prior row.
                    .Cell(CellPropertySettings.flexcpPicture, row, 1) = IMG_OptSelected.Image
                    CommonControls.SetGridCellDataInteger(GRD_CostApply, celltypeEnum.celltypeDBSelect_True, row, 1)
                    'Need to set the prior row to unselected.
                    .Cell(CellPropertySettings.flexcpPicture, row - 1, 1) = IMG_OptUnSelected.Image
                    CommonControls.SetGridCellDataInteger(GRD_CostApply, celltypeEnum.celltypeDBAll_False, row - 1, 1)
                    'Call the afteredit routine with the click cell
                    Call GRD_CostApply_AfterEdit(GRD_CostApply, _
                        New C1.Win.C1FlexGrid.RowColEventArgs(row, .Col))

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Copies the picked combo text into the cell as soon as the list closes, and only when it
    ''' differs from the current text.
    ''' </summary>
    Private Sub GRD_CostApply_ComboCloseUp(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CostApply.ComboCloseUp
        With GRD_CostApply
            If .EditText <> .TextMatrix(e.Row, e.Col) Then
                Dim editstring As String = .EditText
                .TextMatrix(e.Row, e.Col) = .EditText
            End If
        End With
    End Sub

    Private Sub GRD_CostApply_OwnerDrawCell(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_CostApply.OwnerDrawCell

    End Sub

End Class
