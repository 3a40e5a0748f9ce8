' Restores a pipe's saved fitting-loss entries into this form's category grids, area-change list
' and extra-loss box, and keeps the loss totals and grid filters current as the user works.
' SetPreviousData reads mvarLossDataString one entry at a time through the loss manager's parser.
' It writes counts and K factors into the grid row whose RowData tag matches the entry's ID, adds
' area-change entries to LST_PipeLosses, then fills each category's K and count labels and the
' grand total from mvarTotalCatK and mvarCatTotalCount. Event handlers reload the summary page
' when the tab changes and recompute the grand total when the extra-loss text changes. They also
' refilter a category grid when one of its source checkboxes changes, unless LoadFlag is set.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports DorteTia.AFT
Imports DorteTia.AFT.Arrow

Partial Friend Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the loss pages from mvarLossDataString. A positive CatType sends an entry to that
    ''' category's grid; otherwise Index chooses an area-change list entry (1 to 4) or the extra
    ''' loss (800). This method only adds to mvarTotalCatK and never clears it, so the array must
    ''' already hold the starting values the caller wants.
    ''' </summary>
    Private Sub SetPreviousData()
        Dim IndexID As Integer
        Dim CatType As FittingLossItem.addlossCatEnum
        Dim Num As Integer
        Dim Index As Integer
        Dim XSect As Single
        Dim KValue As Single
        Dim NewLine As String
        Dim IDString As String
        Dim KString As String
        Dim NStart As Integer
        Dim FIndex As Integer
        Dim i As Integer
        Dim KFactor As Single

        ' NStart begins at 1 and nothing in this method changes it. It is passed to
        ' ParseLossString on every pass, so moving through the string rests on that call. The loop
        ' ends only when the call returns a negative Index.
        NStart = 1
        Do 
            ' Each call yields one entry: CatType, Index, the count Num, XSect, KValue and the
            ' item's IndexID. Grid items use only CatType, Num and IndexID. Area changes use XSect
            ' as the angle and KValue as the area ratio, and Index 800 carries the extra loss in
            ' XSect.
            ComponentData.AddLossMgr.ParseLossString(NStart, mvarLossDataString, CatType, Index, Num, XSect, KValue, IndexID)
            ' A negative Index means no entry was returned, so all handling is skipped and the
            ' check at the bottom of the loop exits.
            If Index > -1 Then
                If CatType > 0 Then
                    ' The seven category branches differ only in the grid they fill, so a change
                    ' to one branch has to be made in all seven.
                    Select Case CatType
                        Case FittingLossItem.addlossCatEnum.addlossCatChkValve
                            With GRD_AddLoss_CheckValves
                                ' Row 0 is the header and is never scanned, so an FIndex of 0
                                ' after the loop means no row matched.
                                FIndex = 0
                                ' Grid rows carry "i" plus the item ID in RowData; for example, ID
                                ' 42 is tagged "i42". Option Compare Text makes the match ignore
                                ' case.
                                IDString = "i" & ToSTR(IndexID)
                                ' The scan does not stop at the first match. Every row with the
                                ' same tag gets the count, and each computed row adds its K to the
                                ' category total again.
                                For i = 1 To .Rows - 1
                                    'UPGRADE_WARNING: Couldn't resolve default property of object .RowData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If .RowData(i) = IDString Then
                                        FIndex = i
                                        ' Column 1 takes the count and column 2 the displayed K.
                                        ' Column 2's cell Data holds the numeric value behind that
                                        ' formatted text.
                                        .set_TextMatrix(i, 1, ToSTR(Num))
                                        ' Dynamic-K items show the special output text in place of
                                        ' a number, store 0 in the cell's Data, and add nothing to
                                        ' mvarTotalCatK.
                                        If ComponentData.AddLossMgr.AddLossItem(IndexID).IsDynamicK Then
                                            .set_TextMatrix(i, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = 0
                                        ElseIf ComponentData.AddLossMgr.AddLossItem(IndexID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                                            'Do nothing
                                        Else
                                            ' K is the item's loss at this pipe's PipeDiameter
                                            ' times the count. For example, an item loss of 0.35
                                            ' with Num 4 gives 1.40, which is shown as "1.40",
                                            ' stored in Data and added to the total for this
                                            ' CatType.
                                            KFactor = ComponentData.AddLossMgr.AddLossItem(IndexID).CalcLossForItem(-1, PipeDiameter, 0) * Num
                                            .set_TextMatrix(i, 2, Format(KFactor, "###0.00"))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = KFactor
                                            ' mvarTotalCatK is indexed by CatType here, while the
                                            ' summary loop after parsing reads it by position 1 to
                                            ' 7, so category values and those positions must
                                            ' agree.
                                            mvarTotalCatK(CatType) = mvarTotalCatK(CatType) + KFactor
                                        End If
                                    End If
                                Next i
                                ' When no row carries the tag, WriteLog is called with no
                                ' arguments. The entry's count and K then appear nowhere, and
                                ' nothing is added to the total.
                                If FIndex = 0 Then WriteLog()
                            End With
                        Case FittingLossItem.addlossCatEnum.addlossCatElbow
                            ' Same steps as the check-valve branch, applied to the bends grid.
                            With GRD_AddLoss_Bends
                                FIndex = 0
                                IDString = "i" & ToSTR(IndexID)
                                For i = 1 To .Rows - 1
                                    'UPGRADE_WARNING: Couldn't resolve default property of object .RowData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If .RowData(i) = IDString Then
                                        FIndex = i
                                        .set_TextMatrix(i, 1, ToSTR(Num))
                                        If ComponentData.AddLossMgr.AddLossItem(IndexID).IsDynamicK Then
                                            .set_TextMatrix(i, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = 0
                                        ElseIf ComponentData.AddLossMgr.AddLossItem(IndexID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                                            'Do nothing
                                        Else
                                            KFactor = ComponentData.AddLossMgr.AddLossItem(IndexID).CalcLossForItem(-1, PipeDiameter, 0) * Num
                                            .set_TextMatrix(i, 2, Format(KFactor, "###0.00"))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = KFactor
                                            mvarTotalCatK(CatType) = mvarTotalCatK(CatType) + KFactor
                                        End If
                                    End If
                                Next i
                                If FIndex = 0 Then WriteLog()
                            End With
                        Case FittingLossItem.addlossCatEnum.addlossCatEntExit
                            ' Same steps as the check-valve branch, applied to the entrance/exit
                            ' grid.
                            With GRD_AddLoss_EntranceExits
                                FIndex = 0
                                IDString = "i" & ToSTR(IndexID)
                                For i = 1 To .Rows - 1
                                    'UPGRADE_WARNING: Couldn't resolve default property of object .RowData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If .RowData(i) = IDString Then
                                        FIndex = i
                                        .set_TextMatrix(i, 1, ToSTR(Num))
                                        If ComponentData.AddLossMgr.AddLossItem(IndexID).IsDynamicK Then
                                            .set_TextMatrix(i, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = 0
                                        ElseIf ComponentData.AddLossMgr.AddLossItem(IndexID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                                            'Do nothing
                                        Else
                                            KFactor = ComponentData.AddLossMgr.AddLossItem(IndexID).CalcLossForItem(-1, PipeDiameter, 0) * Num
                                            .set_TextMatrix(i, 2, Format(KFactor, "###0.00"))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = KFactor
                                            mvarTotalCatK(CatType) = mvarTotalCatK(CatType) + KFactor
                                        End If
                                    End If
                                Next i
                                If FIndex = 0 Then WriteLog()
                            End With
                        Case FittingLossItem.addlossCatEnum.addlossCatFlange
                            ' Same steps as the other branches, applied to the flanges grid.
                            With GRD_AddLoss_Flanges
                                FIndex = 0
                                IDString = "i" & ToSTR(IndexID)
                                For i = 1 To .Rows - 1
                                    'UPGRADE_WARNING: Couldn't resolve default property of object .RowData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If .RowData(i) = IDString Then
                                        FIndex = i
                                        .set_TextMatrix(i, 1, ToSTR(Num))
                                        ' Here the flange-category test applies to every matched
                                        ' item whose category is flange. Such items get only their
                                        ' count: column 2 and the category total are left as they
                                        ' were.
                                        If ComponentData.AddLossMgr.AddLossItem(IndexID).IsDynamicK Then
                                            .set_TextMatrix(i, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = 0
                                        ElseIf ComponentData.AddLossMgr.AddLossItem(IndexID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                                            'Do nothing
                                        Else
                                            KFactor = ComponentData.AddLossMgr.AddLossItem(IndexID).CalcLossForItem(-1, PipeDiameter, 0) * Num
                                            .set_TextMatrix(i, 2, Format(KFactor, "###0.00"))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = KFactor
                                            mvarTotalCatK(CatType) = mvarTotalCatK(CatType) + KFactor
                                        End If
                                    End If
                                Next i
                                If FIndex = 0 Then WriteLog()
                            End With
                        Case FittingLossItem.addlossCatEnum.addlossCatOrifice
                            ' Same steps as the check-valve branch, applied to the orifices grid.
                            With GRD_AddLoss_Orifices
                                FIndex = 0
                                IDString = "i" & ToSTR(IndexID)
                                For i = 1 To .Rows - 1
                                    'UPGRADE_WARNING: Couldn't resolve default property of object .RowData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If .RowData(i) = IDString Then
                                        FIndex = i
                                        .set_TextMatrix(i, 1, ToSTR(Num))
                                        If ComponentData.AddLossMgr.AddLossItem(IndexID).IsDynamicK Then
                                            .set_TextMatrix(i, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = 0
                                        ElseIf ComponentData.AddLossMgr.AddLossItem(IndexID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                                            'Do nothing
                                        Else
                                            KFactor = ComponentData.AddLossMgr.AddLossItem(IndexID).CalcLossForItem(-1, PipeDiameter, 0) * Num
                                            .set_TextMatrix(i, 2, Format(KFactor, "###0.00"))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = KFactor
                                            mvarTotalCatK(CatType) = mvarTotalCatK(CatType) + KFactor
                                        End If
                                    End If
                                Next i
                                If FIndex = 0 Then WriteLog()
                            End With
                        Case FittingLossItem.addlossCatEnum.addlossCatOther
                            ' Same steps as the check-valve branch, applied to the "other" losses
                            ' grid.
                            With GRD_AddLoss_Others
                                FIndex = 0
                                IDString = "i" & ToSTR(IndexID)
                                For i = 1 To .Rows - 1
                                    'UPGRADE_WARNING: Couldn't resolve default property of object .RowData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If .RowData(i) = IDString Then
                                        FIndex = i
                                        .set_TextMatrix(i, 1, ToSTR(Num))
                                        If ComponentData.AddLossMgr.AddLossItem(IndexID).IsDynamicK Then
                                            .set_TextMatrix(i, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = 0
                                        ElseIf ComponentData.AddLossMgr.AddLossItem(IndexID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                                            'Do nothing
                                        Else
                                            KFactor = ComponentData.AddLossMgr.AddLossItem(IndexID).CalcLossForItem(-1, PipeDiameter, 0) * Num
                                            .set_TextMatrix(i, 2, Format(KFactor, "###0.00"))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = KFactor
                                            mvarTotalCatK(CatType) = mvarTotalCatK(CatType) + KFactor
                                        End If
                                    End If
                                Next i
                                If FIndex = 0 Then WriteLog()
                            End With
                        Case FittingLossItem.addlossCatEnum.addlossCatValve
                            ' Same steps as the check-valve branch, applied to the valves grid.
                            With GRD_AddLoss_Valves
                                FIndex = 0
                                IDString = "i" & ToSTR(IndexID)
                                For i = 1 To .Rows - 1
                                    'UPGRADE_WARNING: Couldn't resolve default property of object .RowData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If .RowData(i) = IDString Then
                                        FIndex = i
                                        .set_TextMatrix(i, 1, ToSTR(Num))
                                        If ComponentData.AddLossMgr.AddLossItem(IndexID).IsDynamicK Then
                                            .set_TextMatrix(i, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = 0
                                        ElseIf ComponentData.AddLossMgr.AddLossItem(IndexID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
                                            'Do nothing
                                        Else
                                            KFactor = ComponentData.AddLossMgr.AddLossItem(IndexID).CalcLossForItem(-1, PipeDiameter, 0) * Num
                                            .set_TextMatrix(i, 2, Format(KFactor, "###0.00"))
                                            .Cell(CellPropertySettings.flexcpData, i, 2) = KFactor
                                            mvarTotalCatK(CatType) = mvarTotalCatK(CatType) + KFactor
                                        End If
                                    End If
                                Next i
                                If FIndex = 0 Then WriteLog()
                            End With
                    End Select
                Else
                    ' Entries without a category are handled by Index alone. Index 1 to 4 are pipe
                    ' area changes added to LST_PipeLosses, 800 is the extra loss, and any other
                    ' value is passed over without effect.
                    Select Case Index
                        Case 1 To 4 'Increaser and Decreaser Values
                            ' The angle test only chooses the label; the raw XSect still goes to
                            ' Calc_PipeAreaChange_K. For example, XSect 30 gives "Angle=30 deg.",
                            ' while 0 or 180 gives "Abrupt".
                            If XSect > 179 Or XSect < 1 Then
                                NewLine = "Abrupt"
                            Else
                                NewLine = "Angle=" & ToSTR(XSect) & " deg."
                            End If
                            Select Case Index
                                Case 1 'Contraction to smaller pipe area
                                    ' Cases 1 and 2 show the result of Calc_PipeAreaChange_K
                                    ' unchanged.
                                    KFactor = Calc_PipeAreaChange_K(Index, XSect, KValue)
                                    KString = Format(KFactor, "###0.00")
                                    ' Each list line is the description, a tab, the K text, a tab
                                    ' and the count, with Index passed in as well. Area-change K
                                    ' is not added to mvarTotalCatK here; that total is left to
                                    ' CalcTotalKInList, which receives this list after the loop.
                                    LST_PipeLosses.RENVEVIAListAdd("Contraction to Smaller Area, " & NewLine _
                                    & ", AR=" & ToSTR(KValue) & vbTab & KString & vbTab & ToSTR(Num), Index)
                                Case 2 'Expansion to Larger pipe area
                                    KFactor = Calc_PipeAreaChange_K(Index, XSect, KValue)
                                    KString = Format(KFactor, "###0.00")
                                    LST_PipeLosses.RENVEVIAListAdd("Expansion to Pipe Area, " & NewLine _
                                    & ", AR=" & ToSTR(KValue) & vbTab & KString & vbTab & ToSTR(Num), Index)
                                Case 3 'Contraction to Smaller Pipe
                                    ' Cases 3 and 4 divide the same result by the square of the
                                    ' area ratio. For example, a result of 0.60 with KValue 2
                                    ' gives 0.60 / 4 = 0.15, shown as "0.15".
                                    KFactor = Calc_PipeAreaChange_K(Index, XSect, KValue) / (KValue ^ 2)
                                    KString = Format(KFactor, "###0.00")
                                    LST_PipeLosses.RENVEVIAListAdd("Contraction to Pipe Area, " & NewLine _
                                    & ", AR=" & ToSTR(KValue) & vbTab & KString & vbTab & ToSTR(Num), Index)
                                Case 4 'Expansion to Larger Pipe
                                    KFactor = Calc_PipeAreaChange_K(Index, XSect, KValue) / (KValue ^ 2)
                                    KString = Format(KFactor, "###0.00")
                                    LST_PipeLosses.RENVEVIAListAdd("Expansion to Larger Area, " & NewLine _
                                    & ", AR=" & ToSTR(KValue) & vbTab & KString & vbTab & ToSTR(Num), Index)
                            End Select
                        Case 800
                            ' Assigning new text raises TXT_AdditionalLoss_TextChanged, which
                            ' recomputes the grand total. The grand total is set again at the end
                            ' of this method regardless.
                            TXT_AdditionalLoss.Text = Format(XSect, "###0.00")
                    End Select
                End If
            End If
            ' The exit check comes after the handling, so a parsed entry is always finished before
            ' the loop ends.
            If Index < 0 Then Exit Do
        Loop 
        ' Positions 1 to 7 are bends, valves, check valves, orifices, entrance/exits, others and
        ' flanges. Position 0 is left for the area-change total.
        For i = 1 To 7
            Select Case i
                Case 1
                    LBL_TotalK_Bends.Text = Format(mvarTotalCatK(i), "###0.00")
                    ' Both recount calls run on a grid before its "Total Applied" label reads
                    ' mvarCatTotalCount. Str puts a leading space before a positive number, so a
                    ' count of 5 reads "Total Applied: 5".
                    RecalcCount(GRD_AddLoss_Bends)
                    RecalcTotalCount(GRD_AddLoss_Bends)
                    LBL_TotalBends.Text = "Total Applied:" & Str(mvarCatTotalCount(i))
                Case 2
                    ' The valve, check-valve, orifice, entrance/exit, other and flange cases
                    ' follow the same order: K label, both recounts, then the count label.
                    LBL_TotalK_Valves.Text = Format(mvarTotalCatK(i), "###0.00")
                    RecalcCount(GRD_AddLoss_Valves)
                    RecalcTotalCount(GRD_AddLoss_Valves)
                    LBL_TotalValves.Text = "Total Applied:" & Str(mvarCatTotalCount(i))
                Case 3
                    LBL_TotalK_CheckValves.Text = Format(mvarTotalCatK(i), "###0.00")
                    RecalcCount(GRD_AddLoss_CheckValves)
                    RecalcTotalCount(GRD_AddLoss_CheckValves)
                    LBL_TotalCheckValves.Text = "Total Applied:" & Str(mvarCatTotalCount(i))
                Case 4
                    LBL_TotalK_Orifices.Text = Format(mvarTotalCatK(i), "###0.00")
                    RecalcCount(GRD_AddLoss_Orifices)
                    RecalcTotalCount(GRD_AddLoss_Orifices)
                    LBL_TotalOrifices.Text = "Total Applied:" & Str(mvarCatTotalCount(i))
                Case 5
                    LBL_TotalK_EntranceExits.Text = Format(mvarTotalCatK(i), "###0.00")
                    RecalcCount(GRD_AddLoss_EntranceExits)
                    RecalcTotalCount(GRD_AddLoss_EntranceExits)
                    LBL_TotalEntExit.Text = "Total Applied:" & Str(mvarCatTotalCount(i))
                Case 6
                    LBL_TotalK_Others.Text = Format(mvarTotalCatK(i), "###0.00")
                    RecalcCount(GRD_AddLoss_Others)
                    RecalcTotalCount(GRD_AddLoss_Others)
                    LBL_TotalOthers.Text = "Total Applied:" & Str(mvarCatTotalCount(i))
                Case 7
                    LBL_TotalK_Flanges.Text = Format(mvarTotalCatK(i), "###0.00")
                    RecalcCount(GRD_AddLoss_Flanges)
                    RecalcTotalCount(GRD_AddLoss_Flanges)
                    LBL_TotalFlanges.Text = "Total Applied:" & Str(mvarCatTotalCount(i))
            End Select
        Next i
        ' The area-change list is totalled last, into position 0 of the same K and count arrays
        ' used by the grid categories.
        CalcTotalKInList(LST_PipeLosses, LBL_TotalK_AreaChanges, mvarTotalCatK(0), mvarCatCount(0))

        ' This runs only after every category and the area-change total are in place, and KValue
        ' is reused as the grand total. "Fixed" gives two decimals with at least one leading
        ' digit; for example, 3.456 becomes "3.46".
        KValue = SumAllCategoryK() 'Total up all K Factors & set grand total
        LBL_TotalLossFactor.Text = Format(KValue, "Fixed")

    End Sub

    ''' <summary>
    ''' DisableTabs runs on every page change, before any error handling is set up. On Error Resume
    ''' Next applies only in EXE_Mode, so in other modes an error here reaches the caller.
    ''' LoadSummaryData runs only when page 0 becomes selected.
    ''' </summary>
    Private Sub TAB_Losses_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Losses.SelectedPageChanged
        DisableTabs(TAB_Losses)
        If EXE_Mode Then
            On Error Resume Next
        End If
        If TAB_Losses.SelectedIndex = 0 Then
            LoadSummaryData()
        End If
    End Sub

    ''' <summary>
    ''' Reloads summary data only while a page other than the summary is showing. This is the
    ''' reverse of the tab handler, which reloads only when the summary page is selected.
    ''' </summary>
    Private Sub TransferAddLoss()

        If TAB_Losses.SelectedIndex = 0 Then Exit Sub 'Don't recalc Loss Summary page

        Call LoadSummaryData()

    End Sub

    ''' <summary>
    ''' Recomputes the grand total on every text change, including each keystroke and the value that
    ''' SetPreviousData assigns. Errors are suppressed only in EXE_Mode.
    ''' </summary>
    Private Sub TXT_AdditionalLoss_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_AdditionalLoss.TextChanged
        Dim KFactor As Single

        If EXE_Mode Then
            On Error Resume Next
        End If
        KFactor = SumAllCategoryK() 'Total up all K Factors & set grand total
        LBL_TotalLossFactor.Text = Format(KFactor, "Fixed")

    End Sub


    ''' <summary>
    ''' The checkbox handlers below each refilter only the grid of their own category and do nothing
    ''' while LoadFlag is set. Some are wired to CheckStateChanged and some to CheckedChanged, but
    ''' each makes the same single FilterGrid call.
    ''' </summary>
    Private Sub CHK_Bend_Darby3K_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Bend_Darby3K.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Bends)
    End Sub

    Private Sub CHK_Bend_Crane_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Bend_Crane.CheckedChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Bends)
    End Sub

    Private Sub CHK_Bend_User_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Bend_User.CheckedChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Bends)
    End Sub

    ''' <summary>
    ''' All valve source boxes refilter GRD_AddLoss_Valves.
    ''' </summary>
    Private Sub CHK_Valve_Darby3K_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Valve_Darby3K.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Valves)
    End Sub

    Private Sub CHK_Valve_Crane_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Valve_Crane.CheckedChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Valves)
    End Sub

    Private Sub CHK_Valve_Idelchik_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Valve_Idelchik.CheckedChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Valves)
    End Sub

    Private Sub CHK_Valve_Miller_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Valve_Miller.CheckedChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Valves)
    End Sub

    Private Sub CHK_Valve_User_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Valve_User.CheckedChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Valves)
    End Sub

    ''' <summary>
    ''' All check-valve source boxes refilter GRD_AddLoss_CheckValves.
    ''' </summary>
    Private Sub CHK_CheckValve_Darby3K_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_CheckValve_Darby3K.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_CheckValves)
    End Sub

    Private Sub CHK_CheckValve_Crane_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_CheckValve_Crane.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_CheckValves)
    End Sub

    Private Sub CHK_CheckValve_Idelchik_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_CheckValve_Idelchik.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_CheckValves)
    End Sub
    Private Sub CHK_CheckValve_Miller_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_CheckValve_Miller.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_CheckValves)
    End Sub
    Private Sub CHK_CheckValve_User_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_CheckValve_User.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_CheckValves)
    End Sub

    ''' <summary>
    ''' All orifice source boxes refilter GRD_AddLoss_Orifices.
    ''' </summary>
    Private Sub CHK_Orifice_Crane_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Orifice_Crane.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Orifices)
    End Sub
    Private Sub CHK_Orifice_Idelchik_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Orifice_Idelchik.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Orifices)
    End Sub
    Private Sub CHK_Orifice_Miller_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Orifice_Miller.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Orifices)
    End Sub
    Private Sub CHK_Orifice_User_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Orifice_User.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Orifices)
    End Sub

    ''' <summary>
    ''' Both entrance source boxes refilter GRD_AddLoss_EntranceExits.
    ''' </summary>
    Private Sub CHK_Entrance_Crane_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Entrance_Crane.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_EntranceExits)
    End Sub
    Private Sub CHK_Entrance_User_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Entrance_User.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_EntranceExits)
    End Sub

    ''' <summary>
    ''' All "other" source boxes refilter GRD_AddLoss_Others.
    ''' </summary>
    Private Sub CHK_Other_Idelchik_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Other_Idelchik.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Others)
    End Sub
    Private Sub CHK_Other_Miller_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Other_Miller.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Others)
    End Sub
    Private Sub CHK_Other_User_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Other_User.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Others)
    End Sub

    ''' <summary>
    ''' The flanges grid has this single source box wired to a refilter.
    ''' </summary>
    Private Sub CHK_Flange_Other_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Flange_Other.CheckStateChanged
        If LoadFlag Then Exit Sub
        FilterGrid(GRD_AddLoss_Flanges)
    End Sub

End Class
