' Builds the pick lists, grid layout and cell colors for the cost-entry grids. It reads the
' tree-node tags that identify the selected material, size, junction or fitting, and writes
' junction and fitting/loss cost columns back into CostDB. The tree helpers parse the selected
' node's Tag string, whose first character gives the node level, and return an index or -1.
' SetupGrid fixes the 14-row layout whose row numbers UpdateJunctionCosts and UpdateAddLossCosts
' read back; each update first empties the active cost group, then re-adds one item per qualifying
' column, warns about each rejected column, and marks the database unsaved. LoadAddLosses rebuilds
' TempAddLossMgr from the engineering database file and hides the fittings tab when that section
' is absent or empty.
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraNavBar
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the size index for the node selected in TVW_Materials, decoded from its Tag.
    ''' SelectedNode must be set and its Tag non-empty, because Substring runs with no check. The
    ''' first character picks the case: "o" gives -1, "m" gives 0, "s" reads the first field, and
    ''' "t" reads the second field located by GetFieldPosition. Any other first character leaves the
    ''' default 0.
    ''' </summary>
    Private Function GetSizeIndexFromSelected() As Integer

        Dim Tag As String
        Dim StartPos As Integer
        Dim NextPos As Integer
        Dim SubStr As String
        Dim sLen As Integer
        Dim SizeID As String
        Dim SizeIndex As Integer

        ' StartPos and NextPos start at 1, so GetStringData reads from the beginning of the Tag
        ' when no field position is looked up first.
        StartPos = 1
        NextPos = 1
        Tag = CStr(TVW_Materials.SelectedNode.Tag)
        Select Case Tag.Substring(0, 1)
        Case "o"
            SizeIndex = -1
        Case "t"
            ' For "t" tags the size sits in the second field, so its position is found before
            ' reading; "s" tags hold it in the first field and are read directly.
            StartPos = GetFieldPosition(Tag, NextPos, 2, sLen, 1)
            GetStringData(Tag, StartPos, NextPos, SubStr, sLen, True)
            SizeID = RightX(SubStr, 1)
            SizeIndex = CInteger(SizeID, False)
        Case "s"
            GetStringData(Tag, StartPos, NextPos, SubStr, sLen, True)
            SizeID = RightX(SubStr, 1)
            SizeIndex = CInteger(SizeID, False)
        Case "m"
            SizeIndex = 0
        End Select

        Return SizeIndex

    End Function

    ''' <summary>
    ''' Uses the same Tag decoding as GetSizeIndexFromSelected, but for the material index: "o"
    ''' gives -1, "m" reads field 1, "s" field 2 and "t" field 3, so each deeper node level stores
    ''' the material one field later. An unlisted first character returns 0.
    ''' </summary>
    Private Function GetMaterialIndexFromSelected() As Integer

        Dim Tag As String
        Dim StartPos As Integer
        Dim NextPos As Integer
        Dim SubStr As String
        Dim sLen As Integer
        Dim MatID As String
        Dim MatIndex As Integer

        StartPos = 1
        NextPos = 1
        Tag = CStr(TVW_Materials.SelectedNode.Tag)
        Select Case Tag.Substring(0, 1)
        Case "o"
            MatIndex = -1
        Case "t"
            StartPos = GetFieldPosition(Tag, NextPos, 3, sLen, 1)
            GetStringData(Tag, StartPos, NextPos, SubStr, sLen, True)
            MatID = RightX(SubStr, 1)
            MatIndex = CInteger(MatID, False)
        Case "s"
            StartPos = GetFieldPosition(Tag, NextPos, 2, sLen, 1)
            GetStringData(Tag, StartPos, NextPos, SubStr, sLen, True)
            MatID = RightX(SubStr, 1)
            MatIndex = CInteger(MatID, False)
        Case "m"
            GetStringData(Tag, StartPos, NextPos, SubStr, sLen, True)
            MatID = RightX(SubStr, 1)
            MatIndex = CInteger(MatID, False)
        End Select

        Return MatIndex

    End Function

    ''' <summary>
    ''' Rewrites the active junction cost group in CostDB from the columns of GRD_JctCosts. Nothing
    ''' happens when ActiveJctRefersTo is empty. Otherwise the group is emptied before the columns
    ''' are re-added from the grid.
    ''' </summary>
    Private Sub UpdateJunctionCosts()

        Dim tableUsage As Integer
        Dim firstRow As Integer
        Dim JctName As String
        Dim JctIndex As Integer
        Dim ColJctIndex As Integer
        Dim CostperIndex As Optimization_Mod.costperEnum
        Dim ObjType As GlobalDeclarations.optobjCostTypeEnum
        Dim Tag As Integer
        Dim Unit As String
        Dim Currency As String
        Dim MultUsageGrp As String, SizeScaleGrp As String, FlwScaleGrp As String
        Dim AddItem As Boolean
        Dim colPos As Integer
        Dim col_tag As String
        Dim Msg As String
        Dim uid As Integer
        Dim Mult As Single
        Dim RetVal As Integer
        Dim Mat As String, Size As String, Type As String

        If String.IsNullOrEmpty(ActiveJctRefersTo) Then Exit Sub

        'default values
        JctName = "None"
        ' JctName, MultUsageGrp and SizeScaleGrp are overwritten for each column, but FlwScaleGrp
        ' is never read from the grid, so every item is added with "None".
        MultUsageGrp = "None"
        SizeScaleGrp = "None"
        FlwScaleGrp = "None"

        JctIndex = CostDB.FindCostGroupIndex(ActiveJctRefersTo, ComponentData.objtypesEnum.objtypeBoth)

        ' Only a positive index from FindCostGroupIndex is cleared; for any other value nothing is
        ' removed, and items are still added under ActiveJctRefersTo.
        If JctIndex > 0 Then CostDB.RemoveAllCostItemsFromGroup(JctIndex)

        With GRD_JctCosts
            ' Column 0 holds the row labels, so data columns start at 1.
            For colPos = 1 To .Cols - 1
                col_tag = CStr(.get_ColData(colPos))
                ' A column's ColData tag can carry the junction index before "-id", starting after
                ' its first character: for "J12-id", uid is 3 and Substring(1, 2) gives "12".
                ' Untagged columns keep ColJctIndex 0 and are always processed; tagged ones are
                ' processed only when they match the active group index.
                uid = col_tag.IndexOf("-id")
                ColJctIndex = 0
                If uid >= 0 Then
                    Dim tempStr As String = col_tag.Substring(1, uid - 1)
                    ColJctIndex = CInteger(tempStr, False)
                End If
                If ColJctIndex = 0 Or ColJctIndex = JctIndex Then
                    ' AddItem starts True and any failed check below clears it. All checks still
                    ' run, and a cleared item is reported with code -999 instead of being sent to
                    ' CostDB.
                    AddItem = True
                    'Jct Name
                    If String.IsNullOrEmpty(.get_TextMatrix(1, colPos)) Then JctName = "" Else JctName = .get_TextMatrix(1, colPos).Trim
                    'objective cost type
                    ObjType = GetObjectiveCostTypeFromName(.get_TextMatrix(2, colPos), True)
                    If ObjType = 0 Then AddItem = False
                    ' Row 6 holds the table usage text. The other rows read are 1 for the name, 2
                    ' for the cost type, 3 to 5 for material, size and type, 8 for cost per, 9 for
                    ' currency, and 12 and 13 for the two group names.
                    tableUsage = GetTableUsageFromText(.get_TextMatrix(6, colPos))
                    ' The table usage picks the row holding the value: row 7 (Cost) for no table,
                    ' multiplier and size-scale usage, and row 11 (Multiplier) for flow-scale usage.
                    Select Case tableUsage
                        Case tableUsageEnum.tableUsageNone, tableUsageEnum.tableUsageMultiplier, tableUsageEnum.tableUsageSizeScale
                            firstRow = 7
                        Case tableUsageEnum.tableUsageFlowScale
                            firstRow = 11
                    End Select
                    ' Only a numeric value in the chosen row is converted; non-numeric text, such
                    ' as an empty cell, blocks the item.
                    If IsNumeric(.get_TextMatrix(firstRow, colPos)) Then
                        Mult = CSingle(.get_TextMatrix(firstRow, colPos), False, False)
                    Else
                        AddItem = False
                    End If
                    Mat = .get_TextMatrix(3, colPos)
                    Size = .get_TextMatrix(4, colPos)
                    Type = .get_TextMatrix(5, colPos)
                    ' Blank material, size or type cells are stored as the literal "None" rather
                    ' than as empty text.
                    If EmptyString(Mat) Then Mat = "None"
                    If EmptyString(Size) Then Size = "None"
                    If EmptyString(Type) Then Type = "None"
                    CostperIndex = GetCostPerFromText(.get_TextMatrix(8, colPos))
                    If CostperIndex = 0 Then AddItem = False
                    Currency = .get_TextMatrix(9, colPos).Trim
                    If String.IsNullOrEmpty(Currency) Then AddItem = False
                    ' The monetary unit comes from CMB_MonetaryUnit, not from the grid, so every
                    ' item in one update shares the same unit.
                    Unit = CMB_MonetaryUnit.Text.Trim
                    MultUsageGrp = .get_TextMatrix(12, colPos).Trim
                    If EmptyString(MultUsageGrp) Then MultUsageGrp = "None"
                    SizeScaleGrp = .get_TextMatrix(13, colPos).Trim
                    If EmptyString(SizeScaleGrp) Then SizeScaleGrp = "None"
                    If AddItem Then
                        ' The integer Tag is built as text: "10", then the objective type and the
                        ' cost-per index, each padded to two digits by "0#", then "10". For
                        ' ObjType 3 and CostperIndex 5 the text is "10030510", giving 10030510.
                        Msg = "10"
                        Msg = Msg & Format(CInt(ObjType), "0#")
                        Msg = Msg & Format(CInt(CostperIndex), "0#")
                        Msg = Msg & "10"    'Cost item applies to either linear or cost tables
                        Tag = CInt(Msg)
                        RetVal = CostDB.AddJctCost(CostDBFilename, 1, ActiveJctRefersTo, JctName, Tag, _
                                    Mat, Size, Type, Unit, Currency, FlwScaleGrp, tableUsage, Mult, MultUsageGrp, SizeScaleGrp)
                    Else
                        ' -999 is a local code, kept apart from the 0, -1 and -2 results that the
                        ' message below reads from AddJctCost.
                        RetVal = -999
                    End If
                    ' Any non-zero result shows one warning per failed column, so several bad
                    ' columns give several dialogs. The loop continues with the next column either
                    ' way.
                    If RetVal <> 0 Then
                        Select Case RetVal
                            Case -999
                                Msg = "the data for the cost item was either invalid or incomplete."
                            Case -2
                                Msg = "the material, size or type designation was invalid."
                            Case -1
                                Msg = "it was a duplicate cost item."
                            Case Else
                                Msg = "of an unknown error adding cost item."
                        End Select
                        Msg = "A cost item for the previous junction was not added because " & Msg
                        Msg = Msg & vbNewLine & vbNewLine & "Please reselect the previous junction and reenter the data as needed."
                        Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                    End If
                End If
            Next colPos
        End With

        ' Clearing CostDBSaved marks the database as changed, and JctGridChanged is reset after
        ' the grid has been written out.
        CostDBSaved = False
        JctGridChanged = False

    End Sub

    ''' <summary>
    ''' Returns the custom junction index for the node selected in TVW_Junctions. It returns -1 when
    ''' nothing is selected or the node's Tag starts with "T". A "C" node reads the index from its
    ''' own Tag and a "P" node from its parent's Tag, which must exist. Any other first character
    ''' returns the default 0.
    ''' </summary>
    Private Function GetCustomJctIndex() As Integer

        Dim StartPos As Integer
        Dim Tag As String
        Dim NextPos As Integer
        Dim SubStr As String
        Dim sLen As Integer
        Dim JctID As String

        If TVW_Junctions.SelectedNode Is Nothing Then Return -1
        StartPos = 1
        NextPos = 1
        Tag = CStr(TVW_Junctions.SelectedNode.Tag)
        Select Case Tag.Substring(0, 1)
        Case "T"
            Return -1
        Case "C"
            Tag = CStr(TVW_Junctions.SelectedNode.Tag)
            GetStringData(Tag, StartPos, NextPos, SubStr, sLen, True)
            JctID = RightX(SubStr, 1)
            Return CInteger(JctID, False)
        Case "P"
            Tag = CStr(TVW_Junctions.SelectedNode.Parent.Tag)
            GetStringData(Tag, StartPos, NextPos, SubStr, sLen, True)
            JctID = RightX(SubStr, 1)
            Return CInteger(JctID, False)
        End Select

    End Function

    ''' <summary>
    ''' Junctions use the same cost list that CostListMaterial returns for pipe materials.
    ''' </summary>
    Private Function CostListJunction() As String
        Return CostListMaterial()
    End Function

    ''' <summary>
    ''' Builds the "|"-separated cost-per choices for a junction cost column. Recurring costs offer
    ''' only per time. Otherwise per item always comes first: pumps add per power and the Case Else
    ''' types add per diameter unless PerItemOnly is set, while the energy, mechanical and custom
    ''' junction types get per item alone. An omitted JctType is 0, which lands in Case Else unless
    ''' one of the named types equals 0.
    ''' </summary>
    Private Function CostPerListJunction(ByRef RecurringCost As Boolean, Optional ByRef JctType As Integer = Nothing, Optional ByRef PerItemOnly As Boolean = False) As String
        Dim LocList As String
        Dim SepStr As String
        SepStr = "|"
        If RecurringCost Then
            LocList = GetCostPerText(costperEnum.costperTime)
        Else
            Select Case JctType
                Case objtypeEnum.jcttypeEnergyPower, objtypeEnum.jcttypeMechEnergyPower, objtypeEnum.jcttypeMechEnergyStation, objtypeEnum.jcttypeCustomJct
                    LocList = GetCostPerText(costperEnum.costperItem)
                Case objtypeEnum.jcttypePump
                    LocList = GetCostPerText(costperEnum.costperItem)
                    If Not PerItemOnly Then LocList = LocList & SepStr & GetCostPerText(costperEnum.costperPower)
                Case Else   'do everything else
                    LocList = GetCostPerText(costperEnum.costperItem)
                    If Not PerItemOnly Then LocList = LocList & SepStr & GetCostPerText(costperEnum.costperDiameter)
            End Select
        End If
        CostPerListJunction = LocList
    End Function

    ''' <summary>
    ''' Returns True when InString names a junction, additional-loss or minor-loss objective cost
    ''' type. For any other name WriteLog is called and the result is the default False.
    ''' </summary>
    Private Function SizeCostItem(ByRef InString As String) As Boolean

        Dim Objective As GlobalDeclarations.optobjCostTypeEnum

        Objective = GetObjectiveCostTypeFromName(InString, True)

        Select Case Objective
            Case optobjCostTypeEnum.objCostJnct, optobjCostTypeEnum.objCostAddLoss, optobjCostTypeEnum.objCostMinorLoss
                SizeCostItem = True
            Case Else
                WriteLog()
        End Select

    End Function

    ''' <summary>
    ''' Applies the same rewrite as UpdateJunctionCosts to ActiveAddLossRefersTo and
    ''' GRD_AddLossCosts, with the same row layout, column filtering and error codes.
    ''' </summary>
    Private Sub UpdateAddLossCosts()

        Dim tableUsage As Integer
        Dim firstRow As Integer
        Dim JctName As String
        Dim JctIndex As Integer
        Dim ColJctIndex As Integer
        Dim CostperIndex As Optimization_Mod.costperEnum
        Dim ObjType As GlobalDeclarations.optobjCostTypeEnum
        Dim Tag As Integer
        Dim Unit As String
        Dim Currency As String
        Dim MultUsageGrp As String, SizeScaleGrp As String, FlwScaleGrp As String
        Dim AddItem As Boolean
        Dim colPos As Integer
        Dim col_tag As String
        Dim Msg As String
        Dim uid As Integer
        Dim Mult As Single
        Dim RetVal As Integer
        Dim Mat As String, Size As String, Type As String

        If String.IsNullOrEmpty(ActiveAddLossRefersTo) Then Exit Sub

        'default values
        JctName = "None"
        MultUsageGrp = "None"
        SizeScaleGrp = "None"
        FlwScaleGrp = "None"

        JctIndex = CostDB.FindCostGroupIndex(ActiveAddLossRefersTo, ComponentData.objtypesEnum.objtypeBoth)

        If JctIndex > 0 Then CostDB.RemoveAllCostItemsFromGroup(JctIndex)

        With GRD_AddLossCosts
            For colPos = 1 To .Cols - 1
                col_tag = CStr(.get_ColData(colPos))
                uid = col_tag.IndexOf("-id")
                ColJctIndex = 0
                If uid >= 0 Then
                    Dim tempStr As String = col_tag.Substring(1, uid - 1)
                    ColJctIndex = CInteger(tempStr, False)
                End If
                If ColJctIndex = 0 Or ColJctIndex = JctIndex Then
                    AddItem = True
                    'Jct Name
                    If String.IsNullOrEmpty(.get_TextMatrix(1, colPos)) Then JctName = "" Else JctName = .get_TextMatrix(1, colPos).Trim
                    'objective cost type
                    ObjType = GetObjectiveCostTypeFromName(.get_TextMatrix(2, colPos), True)
                    If ObjType = 0 Then AddItem = False
                    tableUsage = GetTableUsageFromText(.get_TextMatrix(6, colPos))
                    Select Case tableUsage
                        Case tableUsageEnum.tableUsageNone, tableUsageEnum.tableUsageMultiplier, tableUsageEnum.tableUsageSizeScale
                            firstRow = 7
                        Case tableUsageEnum.tableUsageFlowScale
                            firstRow = 11
                    End Select
                    If IsNumeric(.get_TextMatrix(firstRow, colPos)) Then
                        Mult = CSingle(.get_TextMatrix(firstRow, colPos), False, False)
                    Else
                        AddItem = False
                    End If
                    Mat = .get_TextMatrix(3, colPos)
                    Size = .get_TextMatrix(4, colPos)
                    Type = .get_TextMatrix(5, colPos)
                    If EmptyString(Mat) Then Mat = "None"
                    If EmptyString(Size) Then Size = "None"
                    If EmptyString(Type) Then Type = "None"
                    CostperIndex = GetCostPerFromText(.get_TextMatrix(8, colPos))
                    If CostperIndex = 0 Then AddItem = False
                    Currency = .get_TextMatrix(9, colPos).Trim
                    If String.IsNullOrEmpty(Currency) Then AddItem = False
                    Unit = CMB_MonetaryUnit.Text.Trim
                    MultUsageGrp = .get_TextMatrix(12, colPos).Trim
                    If EmptyString(MultUsageGrp) Then MultUsageGrp = "None"
                    SizeScaleGrp = .get_TextMatrix(13, colPos).Trim
                    If EmptyString(SizeScaleGrp) Then SizeScaleGrp = "None"
                    If AddItem Then
                        Msg = "10"
                        Msg = Msg & Format(CInt(ObjType), "0#")
                        Msg = Msg & Format(CInt(CostperIndex), "0#")
                        ' This tag differs from the junction tag only in its last two digits: for
                        ' ObjType 3 and CostperIndex 5 the text is "10030501", giving 10030501.
                        Msg = Msg & "01"    'Cost item applies to either fitting or minor loss item
                        Tag = CInt(Msg)
                        ' Items are stored on the PageAddLoss cost page through AddAddLossCost,
                        ' and its 0, -1 and -2 results are read the same way as in the junction
                        ' update.
                        RetVal = CostDB.AddAddLossCost(CostDBFilename, CostPageTypeEnum.PageAddLoss, _
                            ActiveAddLossRefersTo, JctName, Tag, _
                            Mat, Size, Type, Unit, Currency, FlwScaleGrp, tableUsage, Mult, _
                            MultUsageGrp, SizeScaleGrp)
                    Else
                        RetVal = -999
                    End If
                    If RetVal <> 0 Then
                        Select Case RetVal
                            Case -999
                                Msg = "the data for the cost item was either invalid or incomplete."
                            Case -2
                                Msg = "the material, size or type designation was invalid."
                            Case -1
                                Msg = "it was a duplicate cost item."
                            Case Else
                                Msg = "of an unknown error adding cost item."
                        End Select
                        Msg = "A cost item for the previous fitting/loss was not added because " & Msg
                        Msg = Msg & vbNewLine & vbNewLine & "Please reselect the previous fitting/loss item and reenter the data as needed."
                        Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                    End If
                End If
            Next colPos
        End With

        ' As in the junction update, the database is marked changed and AddLossGridChanged is
        ' cleared once all columns have been processed.
        CostDBSaved = False
        AddLossGridChanged = False

    End Sub

    ''' <summary>
    ''' Returns the index of the fitting/loss item selected in TVW_AddLoss, read from its Tag;
    ''' SelectedNode must be set.
    ''' </summary>
    Private Function GetAddLossIndex() As Integer

        Dim Tag As String
        Dim SubStr As String
        Dim IDPos As Integer

        Tag = CStr(TVW_AddLoss.SelectedNode.Tag)
        ' IndexOf returns -1 when the Tag has no "I", so IDPos becomes 0 and the method returns
        ' -1. Otherwise IDPos is the 1-based position of the first "I", which RightX uses to take
        ' the text parsed as the index.
        IDPos = Tag.IndexOf("I") + 1
        If IDPos = 0 Then Return -1
        SubStr = RightX(Tag, IDPos)
        Return CInteger(SubStr, False)

    End Function

    ''' <summary>
    ''' Fittings and losses share the material cost list.
    ''' </summary>
    Private Function CostListAddLoss() As String

        CostListAddLoss = CostListMaterial()

    End Function

    ''' <summary>
    ''' Resets Grid1 to 14 rows with only the label column 0, writes the row labels, and hides rows
    ''' by GridType. Pipes hide rows 3 to 6, 11 and 12; junctions hide rows 3 to 5 and 10;
    ''' fittings/losses hide only row 10. These row numbers are the ones UpdateJunctionCosts and
    ''' UpdateAddLossCosts read back.
    ''' </summary>
    Private Sub SetupGrid(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridType As GridTypeEnum)

        With Grid1
            ' Setting Cols to 1 before Clear leaves only column 0, so the loops over columns 1 to
            ' Cols - 1 below run no times here.
            .Rows = 14
            .Cols = 1
            .Clear()
            For i = 1 To .Cols - 1
                .set_TextMatrix(0, i, ToSTR(i))
            Next i
            Dim j As Integer = 0
            .set_TextMatrix(0, j, "")
            .set_TextMatrix(1, j, "Description")
            .set_TextMatrix(2, j, "Cost Type")
            .set_TextMatrix(3, j, "Material")
            .set_TextMatrix(4, j, "Material Size")
            .set_TextMatrix(5, j, "Material Type")
            .set_TextMatrix(6, j, "Use Size Table")
            .set_TextMatrix(7, j, "Cost (" & CMB_MonetaryUnit.Text & ")")
            .set_TextMatrix(8, j, "Cost Per")
            .set_TextMatrix(9, j, "Cost Per Units")
            .set_TextMatrix(10, j, "Cost Per Units #2")
            .set_TextMatrix(11, j, "Multiplier")
            .set_TextMatrix(12, j, "Size Scaling Table")
            .set_TextMatrix(13, j, "Time Scaling Table")
            Select Case GridType
                Case GridTypeEnum.gridTypePipe
                    .set_RowHidden(3, True)
                    .set_RowHidden(4, True)
                    .set_RowHidden(5, True)
                    .set_RowHidden(6, True)
                    .set_RowHidden(11, True)
                    .set_RowHidden(12, True)
                Case GridTypeEnum.gridTypeJct
                    .set_RowHidden(10, True)
                    .set_RowHidden(3, True)
                    .set_RowHidden(4, True)
                    .set_RowHidden(5, True)
                Case GridTypeEnum.gridTypeAddLoss
                    .set_RowHidden(10, True)
            End Select
            ' Only column 0 is auto-sized, to fit the label text.
            .AutoSizeCols(0, 0, .Rows - 1, 0, 2, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            .set_ColAlignment(0, AlignmentSettings.flexAlignLeftCenter)
            For i = 1 To .Cols - 1
                .set_ColAlignment(i, AlignmentSettings.flexAlignLeftCenter)
            Next i
        End With

    End Sub

    ''' <summary>
    ''' Joins the Name of PipeMaterialList entries 1 to NumberOfPipeMaterials with "|", e.g.
    ''' "Steel|PVC", and puts "All Materials" first when IncludeAllMatText is set. With no materials
    ''' LocList is never assigned, so the result is Nothing even when IncludeAllMatText is True.
    ''' </summary>
    Private Function CostListMaterialNames(ByRef IncludeAllMatText As Boolean) As String

        Dim SepStr As String
        Dim LocList As String

        SepStr = "|"
        If (NumberOfPipeMaterials > 0) Then
            LocList = PipeMaterialList(1).Name
            For i = 2 To NumberOfPipeMaterials
                LocList = LocList & SepStr & PipeMaterialList(i).Name
            Next i
        End If

        If IncludeAllMatText And NumberOfPipeMaterials > 0 Then LocList = ("All Materials" & SepStr & LocList)

        Return LocList

    End Function

    ''' <summary>
    ''' Lists the sizes of material mIndex after a leading "All Sizes", e.g. "All Sizes|2 in|4 in";
    ''' a material with no sizes gives just "All Sizes". mIndex must be a valid PipeMaterialList
    ''' index.
    ''' </summary>
    Private Function CostListMaterialSizes(ByRef mIndex As Integer) As String

        Dim SepStr As String
        Dim LocList As String
        Dim i As Integer

        SepStr = "|"
        LocList = "All Sizes"

        With PipeMaterialList(mIndex)
            For i = 1 To .NumSizes
                LocList = LocList & SepStr & .PipeSize(i).Name
            Next
        End With

        Return LocList

    End Function

    ''' <summary>
    ''' Lists types after a leading "All Types". A positive sIndex lists that size's types, each
    ''' passed through MSTTrimSTD. A zero or negative sIndex asks GetAllMaterialTypes for the types
    ''' of the whole material and appends entries 1 to NumTypes of typeArray.
    ''' </summary>
    Private Function CostListMaterialTypes(ByRef mIndex As Integer, ByRef sIndex As Integer) As String

        Dim AllTypes As String
        Dim SepStr As String
        Dim i As Integer, NumTypes As Integer

        Dim typeArray(1) As String
        SepStr = "|"
        AllTypes = "All Types"
        If sIndex > 0 Then
            With PipeMaterialList(mIndex).PipeSize(sIndex)
                For i = 1 To .NumTypes
                    AllTypes = AllTypes & SepStr & MSTTrimSTD(.PipeType(i).Name)
                Next i
            End With
        Else
            GetAllMaterialTypes(PipeMaterialList(mIndex), typeArray, NumTypes, True)
            For i = 1 To NumTypes
                AllTypes = AllTypes & SepStr & typeArray(i)
            Next i
        End If

        Return AllTypes

    End Function

    ''' <summary>
    ''' Builds the "|"-separated table usage choices, always starting with the no-table text. The
    ''' energy-power and mechanical energy types get only that entry. Every other JctType, including
    ''' an omitted 0 unless it matches a listed type, also gets each enum value from
    ''' tableUsageMultiplier through tableUsageFlowScale.
    ''' </summary>
    Private Function TableUsageList(Optional ByRef JctType As Integer = Nothing) As String

        Dim Usage As tableUsageEnum
        Dim LocList As String
        Dim SepStr As String
        SepStr = "|"
        LocList = GetTableUsageText(tableUsageEnum.tableUsageNone)

        Select Case JctType
            Case objtypeEnum.jcttypeEnergyPower, objtypeEnum.jcttypeMechEnergyPower, objtypeEnum.jcttypeMechEnergyStation
                'no table for these junction types
            Case Else   'do everything else
                ' The loop steps the enum's numeric value by 1, so every value between Multiplier
                ' and FlowScale is listed, in numeric order.
                For Usage = tableUsageEnum.tableUsageMultiplier To tableUsageEnum.tableUsageFlowScale
                    LocList = LocList & SepStr & GetTableUsageText(Usage)
                Next Usage
        End Select
        Return LocList

    End Function

    ''' <summary>
    ''' Per time per item gives -1, per time per length gives 0, and per time per mass gives 28. Any
    ''' other cost-per value is not matched and returns the default 0, the same as per time per
    ''' length.
    ''' </summary>
    Private Function Unit2TypeForCost(ByRef InString As String) As Integer

        'Convert the string appearing in row 8 to an integer value
        'expected by the cost class
        Dim cpIndex As costperEnum

        cpIndex = GetCostPerFromText(InString)
        Select Case cpIndex
            Case costperEnum.costperTimeperItem
                Unit2TypeForCost = -1
            Case costperEnum.costperTimeperLength
                Unit2TypeForCost = 0
            Case costperEnum.costperTimeperMass
                Unit2TypeForCost = 28
        End Select

    End Function

    ''' <summary>
    ''' Rebuilds TempAddLossMgr from the engineering database file. The file is opened shared for
    ''' input and the section header taken from DatabaseObj(1) is located. The record count read
    ''' under "Number" then gives how many following lines are parsed, each one passed to
    ''' ParseDatabaseLineAndAdd.
    ''' </summary>
    Private Sub LoadAddLosses()

        Dim NumRecords As Integer
        Dim InputString As String
        Dim tmpFileNo As Integer
        Dim ErrorCode As Integer
        Dim RetVal As Integer
        Dim HeadingName As String
        Dim i As Integer

        ' In EXE_Mode, On Error Resume Next skips errors, so a failing open or read lets the
        ' method continue instead of throwing.
        If EXE_Mode Then On Error Resume Next
        ClearAddLossAndTree()
        TempAddLossMgr = New CAddLossMgr()
        ' The new manager is passed to itself as its category parent manager.
        TempAddLossMgr.SetCategoryParentMrg(TempAddLossMgr)
        tmpFileNo = FreeFile()
        FileOpen(tmpFileNo, EngineeringDBFilename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        HeadingName = ComponentData.DatabaseObj(1).GetDBSectionHeader(20, False)
        Call FindHeading(tmpFileNo, HeadingName, ErrorCode, False, False)

        ' A missing section, a failed count read or a count of 0 hides the Fittings and Losses tab
        ' and closes the file before leaving, so the file is closed on every path out.
        If ErrorCode <> 0 Then
            TAB_FittingsAndLosses.TabVisible = False
            FileClose(tmpFileNo)
            Exit Sub
        Else
            Call ReadNumberOfItems(tmpFileNo, "Number", NumRecords, ErrorCode, False)
            If ErrorCode <> 0 Or NumRecords = 0 Then
                TAB_FittingsAndLosses.TabVisible = False
                FileClose(tmpFileNo)
                Exit Sub
            End If
            ' Exactly NumRecords lines are read after the count.
            For i = 1 To NumRecords
                InputString = LineInput(tmpFileNo)
                RetVal = TempAddLossMgr.ParseDatabaseLineAndAdd(InputString, 1)
            Next i
        End If
        FileClose(tmpFileNo)

    End Sub

    ''' <summary>
    ''' Colors cells of Grid1 by content, from row 1 onward. An omitted or zero Col colors columns 1
    ''' to Cols - 1; any other value colors only that column. Cells reading exactly "NA" get black
    ''' back and fore colors, and all others get the window background and window text colors.
    ''' </summary>
    Private Sub SetGridCellColors(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByVal Col As Integer = Nothing)

        'This procedure sets the cell colors based on whether or not a particular cost can be used for the optimization.
        'For example, for an energy cost, capital costs would be forbidden.
        Dim FGCellValueCap As Color
        Dim FGCellBackColorCap As Color
        Dim FGCellValue As Color
        Dim FGCellBackColor As Color
        FGCellValueCap = Color.Black
        FGCellBackColorCap = SystemColors.Window
        FGCellValue = Color.Black
        FGCellBackColor = SystemColors.WindowText

        Dim colFROM As Integer
        Dim colTo As Integer
        Dim RowPos As Integer
        Dim colPos As Integer

        With Grid1
            ' Col = Nothing compares with 0, so passing column 0 also selects all data columns.
            If Col = Nothing Then
                colFROM = 1
                colTo = .Cols - 1
            Else
                colFROM = Col
                colTo = Col
            End If
            For colPos = colFROM To colTo
                For RowPos = 1 To .Rows - 1
                    If .get_TextMatrix(RowPos, colPos) = "NA" Then
                        .Cell(CellPropertySettings.flexcpBackColor, RowPos, colPos, RowPos, colPos) = FGCellValueCap
                        .Cell(CellPropertySettings.flexcpForeColor, RowPos, colPos, RowPos, colPos) = FGCellValue
                    Else
                        .Cell(CellPropertySettings.flexcpBackColor, RowPos, colPos, RowPos, colPos) = FGCellBackColorCap
                        .Cell(CellPropertySettings.flexcpForeColor, RowPos, colPos, RowPos, colPos) = System.Drawing.SystemColors.WindowText
                    End If
                Next RowPos
            Next colPos
        End With

    End Sub

    ''' <summary>
    ''' Reads Row and RowSel of Grid1 as the selected row span and calls SwapLongs on them when
    ''' RowSel is smaller, as for a selection made upward.
    ''' </summary>
    Private Sub FindRowRange(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef FirstRow As Integer, ByRef LastRow As Integer)

        With Grid1
            FirstRow = .Row
            LastRow = .RowSel
            If LastRow < FirstRow Then SwapLongs(FirstRow, LastRow)
        End With

    End Sub

    ''' <summary>
    ''' Follows the same pattern for columns, taking the bounds from Grid1.Selection.
    ''' </summary>
    Private Sub FindColRange(ByRef Grid1 As RENVEVIAGrid, ByRef FirstCol As Integer, ByRef LastCol As Integer)

        With Grid1
            FirstCol = .Selection.c1
            LastCol = .Selection.c2
            If LastCol < FirstCol Then SwapLongs(FirstCol, LastCol)
        End With

    End Sub

End Class
