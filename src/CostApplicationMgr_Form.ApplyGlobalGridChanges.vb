' Copies cost settings from one working pipe or junction onto the matching rows of the
' GRD_CostApply grid, and composes hyphen-separated row ID strings from an object type, object
' index, category and item. Each grid row carries an ID in its RowData, which is split into object
' type, object index, category and item string. The Mask arguments decide which rows are touched.
' Matched rows get column 1 checked or clicked, or column 2 text set, and the grid's own Click or
' AfterEdit handler is then called directly so the change runs through the same handling as a user
' edit. A reset-defaults change writes fixed default values instead of reading the working object.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.DataVisualization.Charting
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports Arrow.AdditionalCode
Imports DevExpress.XtraEditors
Imports Arrow.Admin

Partial Friend Class CostApplicationMgr_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters rows with four masks: MaskObjType -1 means every pipe and junction, AllJctFlag means
    ''' any junction type above 0, and any other value must equal the row's type; MaskObjIndex -1
    ''' means every object; MaskCat catNone means every category; MaskItemDesc "None" means every
    ''' item. Values are read from PipeObj(WorkingObjIndex) when MaskObjType is 0, otherwise from
    ''' JctObj(WorkingObjIndex). None of the ByRef arguments is reassigned here.
    ''' </summary>
    Private Sub ApplyGlobalGridChanges(ByRef ChangeType As cngtypeEnum, ByRef WorkingObjIndex As Integer, ByRef MaskObjType As Integer, ByRef MaskObjIndex As Integer, ByRef MaskCat As catEnum, ByRef MaskItemDesc As String)
        Dim CurPipeOrJctType As Integer
        Dim CurObjIndex As Integer
        Dim CurCatype As catEnum
        Dim CurItemNum As String
        Dim GlobalApply As Boolean
        Dim SomethingApplied As Boolean
        Dim CostDBDesc As String
        Dim RowNum As Integer
        ' Tracks whether any row has matched yet, which drives the early exit further down.
        SomethingApplied = False
        With GRD_CostApply
            ' Starts at row 1, so row 0 is never parsed as an ID row.
            For RowNum = 1 To .Rows - 1
                GlobalApply = False
                ' Every row is checked against the object-type mask first. The later tests only
                ' run while GlobalApply is still True, so each row is parsed for only as many
                ' parts as it needs.
                CurPipeOrJctType = GetPipeOrJctTypeFromID(CStr(.get_RowData(RowNum)))
                Select Case MaskObjType
                    Case -1 'All pipes and junctions
                        GlobalApply = True
                    ' Type 0 is a pipe, so a junction-only mask accepts only positive types.
                    Case AllJctFlag  'All junctions
                        If CurPipeOrJctType > 0 Then GlobalApply = True
                    Case Else
                        If CurPipeOrJctType = MaskObjType Then GlobalApply = True
                End Select
                If GlobalApply = True Then
                    CurObjIndex = GetObjIndexFromID(CStr(.get_RowData(RowNum)))
                    ' With MaskObjIndex 3, a row for object 2 is dropped, while -1 keeps rows for
                    ' every index.
                    If MaskObjIndex <> -1 Then 'Not all objects
                        If MaskObjIndex <> CurObjIndex Then
                            GlobalApply = False
                        End If
                    End If
                End If
                If GlobalApply = True Then
                    CurCatype = GetCategoryFromID(CStr(.get_RowData(RowNum)))
                    ' The empty Then branch leaves every category accepted when the mask is
                    ' catNone.
                    If MaskCat = catEnum.catNone Then
                    Else
                        If MaskCat <> CurCatype Then
                            GlobalApply = False
                        End If
                    End If
                End If
                If GlobalApply = True Then
                    CurItemNum = GetItemStringFromID(CStr(.get_RowData(RowNum)))
                    ' Rows whose item is "None" are never applied, even when MaskItemDesc is also
                    ' "None", because in the mask "None" means "any item" rather than that row.
                    If CurItemNum = "None" Then
                        GlobalApply = False
                    Else
                        If MaskItemDesc <> "None" Then
                            If MaskItemDesc <> CurItemNum Then GlobalApply = False
                        End If
                    End If
                End If
                ' When a single object is targeted, the first non-matching row after a match ends
                ' the whole sub. This relies on one object's rows being contiguous in the grid.
                ' Rows before the first match are still scanned in full.
                If GlobalApply = False And MaskObjIndex >= 0 And SomethingApplied = True Then Exit Sub 'Done
                If GlobalApply = True Then
                    SomethingApplied = True
                    ' By this point CurCatype and CurItemNum have both been set for this row,
                    ' because GlobalApply can only be True after every filter has run.
                    Select Case CurCatype
                        Case catEnum.catCostDBs, catEnum.catEnergyCostDBs
                            Select Case ChangeType
                                ' On reset, only the "A" row is clicked. Individual cost DB rows
                                ' are left untouched here.
                                Case cngtypeEnum.chngtypeResetDefaults
                                    If CurItemNum = "A" Then 'If user added all cost DBs then there are new Cost DBs
                                        .Row = RowNum
                                        .Col = 1
                                        ' Row and Col are set before the direct call to the click
                                        ' handler, because the handler is given no row or column
                                        ' in its EventArgs.
                                        GRD_CostApply_Click(GRD_CostApply, New System.EventArgs())
                                    End If
                                Case Else
                                    Select Case CurItemNum
                                        Case "None"
                                        Case "A" 'Apply all cost dbs
                                            ' The source object is chosen by MaskObjType, not by
                                            ' the row's own type, so a mask other than 0 always
                                            ' reads JctObj.
                                            If MaskObjType = 0 Then
                                                If PipeObj(WorkingObjIndex).IsAllCostDBsSelected() = True Then
                                                    .Row = RowNum
                                                    .Col = 1
                                                    GRD_CostApply_Click(GRD_CostApply, New System.EventArgs())
                                                End If
                                            Else
                                                If JctObj(WorkingObjIndex).IsAllCostDBsSelected(False) = True Then
                                                    .Row = RowNum
                                                    .Col = 1
                                                    GRD_CostApply_Click(GRD_CostApply, New System.EventArgs())
                                                End If
                                            End If
                                        ' This is the inverse of the "A" case: the row is clicked
                                        ' when the working object does not report all cost DBs
                                        ' selected.
                                        Case "S" 'Unapply all cost dbs
                                            If MaskObjType = 0 Then
                                                If PipeObj(WorkingObjIndex).IsAllCostDBsSelected() = False Then
                                                    .Row = RowNum
                                                    .Col = 1
                                                    GRD_CostApply_Click(GRD_CostApply, New System.EventArgs())
                                                End If
                                            Else
                                                If JctObj(WorkingObjIndex).IsAllCostDBsSelected(False) = False Then
                                                    .Row = RowNum
                                                    .Col = 1
                                                    GRD_CostApply_Click(GRD_CostApply, New System.EventArgs())
                                                End If
                                            End If
                                        ' Any other item string is treated as a cost DB number and
                                        ' passed through CInt. For example, item "3" on a pipe row
                                        ' looks up GetGridCostDBDesc(objtypePipe, 3). Energy rows
                                        ' always use objtypeEnergy, whatever the row's object
                                        ' type.
                                        Case Else 'Apply to new Cost db.
                                            If CurCatype = catEnum.catCostDBs Then
                                                If CurPipeOrJctType = 0 Then
                                                    CostDBDesc = GetGridCostDBDesc(ComponentData.objtypesEnum.objtypePipe, CInt(CurItemNum))
                                                Else
                                                    CostDBDesc = GetGridCostDBDesc(ComponentData.objtypesEnum.objtypeJct, CInt(CurItemNum))
                                                End If
                                            Else 'Energy cost db
                                                CostDBDesc = GetGridCostDBDesc(ComponentData.objtypesEnum.objtypeEnergy, CInt(CurItemNum))
                                            End If
                                            ' The check state mirrors whether the working object
                                            ' uses that description. It is set directly, not
                                            ' toggled, so running this twice gives the same
                                            ' result.
                                            If MaskObjType = 0 Then
                                                If PipeObj(WorkingObjIndex).IsCostDBUsed(CostDBDesc) Then
                                                    .Cell(CellPropertySettings.flexcpChecked, RowNum, 1) = CellCheckedSettings.flexChecked
                                                Else
                                                    .Cell(CellPropertySettings.flexcpChecked, RowNum, 1) = CellCheckedSettings.flexUnchecked
                                                End If
                                            Else
                                                If JctObj(WorkingObjIndex).IsCostDBUsed(CostDBDesc, False) Then
                                                    .Cell(CellPropertySettings.flexcpChecked, RowNum, 1) = CellCheckedSettings.flexChecked
                                                Else
                                                    .Cell(CellPropertySettings.flexcpChecked, RowNum, 1) = CellCheckedSettings.flexUnchecked
                                                End If
                                            End If
                                            ' Column 1's new check state is set in code, so
                                            ' AfterEdit is invoked by hand to run the same
                                            ' follow-up as a user edit.
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 1))
                                    End Select
                            End Select
                        ' Multiplier and service rows hold their value as text in column 2, and
                        ' each write is followed by an AfterEdit call on that cell.
                        Case catEnum.catMultipliers
                            Select Case CurItemNum
                                Case "None"
                                Case "U" 'Apply customized units
                                    ' On reset, units go back to "Percent" and multipliers to
                                    ' "100". Otherwise they are copied from the working object.
                                    If ChangeType = cngtypeEnum.chngtypeResetDefaults Then
                                        .set_TextMatrix(RowNum, 2, "Percent")
                                        GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                    Else
                                        If MaskObjType = 0 Then
                                            .set_TextMatrix(RowNum, 2, PipeObj(WorkingObjIndex).CostMultUnits)
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        Else
                                            .set_TextMatrix(RowNum, 2, JctObj(WorkingObjIndex).CostMultUnits)
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        End If
                                    End If
                                Case Else 'Apply customized multiplier
                                    If ChangeType = cngtypeEnum.chngtypeResetDefaults Then
                                        .set_TextMatrix(RowNum, 2, "100")
                                        GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                    Else
                                        If MaskObjType = 0 Then
                                            ' The item string becomes the cost type. For example,
                                            ' "2" is turned into 2 by CInt and then cast to
                                            ' optobjCostTypeEnum, and the returned multiplier is
                                            ' written as text via CStr.
                                            .set_TextMatrix(RowNum, 2, CStr(PipeObj(WorkingObjIndex).GetCostMult(CType(CInt(CurItemNum), optobjCostTypeEnum))))
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        Else
                                            .set_TextMatrix(RowNum, 2, CStr(JctObj(WorkingObjIndex).GetCostMult(CType(CInt(CurItemNum), optobjCostTypeEnum))))
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        End If
                                    End If
                            End Select
                        ' Max cost group rows have no units row; every item other than "None" is a
                        ' cost type number.
                        Case catEnum.catMaxCostGroups
                            Select Case CurItemNum
                                Case "None"
                                Case Else 'Apply Max Cost Group
                                    If ChangeType = cngtypeEnum.chngtypeResetDefaults Then
                                        .set_TextMatrix(RowNum, 2, "EMPTY_VALUE")
                                        GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                    Else
                                        ' This reads from JctObj regardless of MaskObjType, and on
                                        ' reset the literal text "EMPTY_VALUE" is written instead.
                                        .set_TextMatrix(RowNum, 2, JctObj(WorkingObjIndex).GetMaxCostGroup(CType(CInt(CurItemNum), optobjCostTypeEnum)))
                                        GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                    End If
                            End Select
                        ' Service rows use item "U" for units, "S" for start and "E" for end. On
                        ' reset, units become "years" and start and end become empty text.
                        Case catEnum.catService
                            Select Case CurItemNum
                                Case "None"
                                Case "U" 'Apply service units
                                    If ChangeType = cngtypeEnum.chngtypeResetDefaults Then
                                        .set_TextMatrix(RowNum, 2, "years")
                                        GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                    Else
                                        If MaskObjType = 0 Then
                                            .set_TextMatrix(RowNum, 2, PipeObj(WorkingObjIndex).ServiceUnits)
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        Else
                                            .set_TextMatrix(RowNum, 2, JctObj(WorkingObjIndex).ServiceUnits)
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        End If
                                    End If
                                Case "S" 'Apply service start
                                    If ChangeType = cngtypeEnum.chngtypeResetDefaults Then
                                        .set_TextMatrix(RowNum, 2, "")
                                        GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                    Else
                                        If MaskObjType = 0 Then
                                            .set_TextMatrix(RowNum, 2, CStr(PipeObj(WorkingObjIndex).ServiceStart))
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        Else
                                            .set_TextMatrix(RowNum, 2, CStr(JctObj(WorkingObjIndex).ServiceStart))
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        End If
                                    End If
                                Case "E" 'Apply service end
                                    If ChangeType = cngtypeEnum.chngtypeResetDefaults Then
                                        .set_TextMatrix(RowNum, 2, "")
                                        GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                    Else
                                        If MaskObjType = 0 Then
                                            .set_TextMatrix(RowNum, 2, CStr(PipeObj(WorkingObjIndex).ServiceEnd))
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        Else
                                            .set_TextMatrix(RowNum, 2, CStr(JctObj(WorkingObjIndex).ServiceEnd))
                                            GRD_CostApply_AfterEdit(GRD_CostApply, New RowColEventArgs(RowNum, 2))
                                        End If
                                    End If
                            End Select
                    End Select
                End If
            Next RowNum
        End With
    End Sub

    ''' <summary>
    ''' The ID begins with "P" for type 0, RangeSetFlag for -1, or JctTypeFlag followed by the type.
    ''' Each further part is added only if the part before it was given. For example, (0, 5,
    ''' catCostDBs, 2) gives "P-" &amp; ToSTR(5) &amp; "-" &amp; the category symbol &amp; "-" &amp;
    ''' ToSTR(2). None of the ByRef arguments is reassigned.
    ''' </summary>
    Private Function BuildRowID(ByRef PipeOrJctType As Integer, Optional ByRef ObjIndex As Integer = -1, Optional ByRef CatType As catEnum = catEnum.catNone, Optional ByRef CatItemNum As Integer = -9999, Optional ByRef CatItemString As String = "") As String
        Dim RowID As String
        If PipeOrJctType = 0 Then
            RowID = "P" 'Pipe
        ElseIf PipeOrJctType = -1 Then 'Range of Pipes or Range of Junctions
            RowID = RangeSetFlag
        Else
            RowID = JctTypeFlag & ToSTR(PipeOrJctType)
        End If
        ' An ObjIndex below 0, including the default -1, stops the ID at the type prefix, so any
        ' category and item arguments are ignored.
        If ObjIndex >= 0 Then
            RowID = RowID & "-" & ToSTR(ObjIndex)
            If CatType <> catEnum.catNone Then
                RowID = RowID & "-" & GetCatSymbol(CatType)
                ' -9999 marks "no item number". A real number takes precedence over CatItemString,
                ' and an empty or Nothing string adds no item part at all.
                If CatItemNum > -9999 Then
                    RowID = RowID & "-" & ToSTR(CatItemNum)
                ElseIf Not String.IsNullOrEmpty(CatItemString) Then
                    RowID = RowID & "-" & CatItemString
                End If
            End If
        End If
        BuildRowID = RowID
    End Function
End Class
